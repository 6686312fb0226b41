' A test form for the KCombo control, used in two ways: the designer-placed KCombo1 is filled with
' letter items and inspected through buttons, and the code-created cboControl works as an in-place
' editor over the City column of a DataGrid. Clicking Load runs LoadData, which fills the
' Customers and Cities tables from an Access file, then InitGrid builds the grid's table style and
' places the combo over the City column. A mouse-up on that column shows the combo and selects the
' row's city, and a new selection writes the combo text back into the current row. InitGrid reads
' ds, so it must run only after a successful LoadData.
Imports System.Data.OleDb
Imports MKCombo

Public Class frmTest

    <STAThread()> _
    Public Shared Sub Main()

        Application.Run(New frmTest)

    End Sub

    Dim hitTestGrid As DataGrid.HitTestInfo
    Dim cboControl As KCombo
    Private tableStyle As DataGridTableStyle
    Private CityColumn As DataGridTextBoxColumn
    Private ds As DataSet
    Dim cn As OleDbConnection
    Dim daCustomers As OleDbDataAdapter
    Dim daCities As OleDbDataAdapter

    Public Sub New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        cboControl = New KCombo
        ' The handler is attached once here, so cboControl exists and is wired before any data
        ' bind or grid click can reach it.
        AddHandler cboControl.cmbSelectedChanged, AddressOf Combo_SelectedIndexChanged
        'Add any initialization after the InitializeComponent() call

    End Sub

    Private Sub LoadData()
        Dim strAccess As String
        Dim strMDB, strSQL As String
        Try
            ' The database is expected in the application's startup folder, beside the executable.
            strAccess = Application.StartupPath & "\Sale.mdb"
            strMDB = "Provider = Microsoft.Jet.OLEDB.4.0; Data Source=" & strAccess
            cn = New OleDbConnection(strMDB)
            ds = New DataSet
            strSQL = "SELECT CustomerID, CustomerName, City, InvoiceDate, InvoiceAmount  " & _
                    "FROM Customers ORDER BY CustomerID"
            daCustomers = New OleDbDataAdapter(strSQL, cn)
            daCustomers.Fill(ds, "Customers")

            'rebind the data grid
            dataGrid.DataSource = ds.Tables("Customers")

            strSQL = "SELECT CityID, CityName FROM Cities ORDER BY CityID"
            daCities = New OleDbDataAdapter(strSQL, cn)
            daCities.Fill(ds, "Cities")
            ' The combo gets the same Cities query and connection and shows CityName; the Cities
            ' table filled into ds is not read anywhere else in this form.
            cboControl.cmbBindData(strSQL, cn, "CityName")
        Catch Exc As Exception
            MessageBox.Show(Exc.Message, "Unable to retrieve data.", MessageBoxButtons.OK, MessageBoxIcon.Error)
            ' Closing disposes the form, which btnLoad_Click checks before calling InitGrid.
            Me.Close()
        End Try
    End Sub

    Private Sub InitGrid()

        tableStyle = New DataGridTableStyle
        CityColumn = New DataGridTextBoxColumn

        Dim tbl As DataTable
        Dim lngCols As Integer
        tbl = ds.Tables("Customers")

        With tableStyle
            .MappingName = "Customers"
            .RowHeadersVisible = True
            .RowHeaderWidth = 20
        End With

        ' With the five selected columns the loop visits 0 to 5, and 5 matches no Case, so exactly
        ' five column styles are added.
        For lngCols = 0 To tbl.Columns.Count
            ' Styles are added in Case order, so grid column 2 is City, the index that
            ' dataGrid_MouseUp and Combo_SelectedIndexChanged rely on.
            Select Case lngCols
                Case 0
                    Dim txtID As New DataGridTextBoxColumn
                    With txtID
                        .MappingName = "CustomerID"
                        .HeaderText = "Customer ID"
                        .Width = 70
                    End With
                    tableStyle.GridColumnStyles.Add(txtID)

                Case 1
                    Dim txtName As New DataGridTextBoxColumn
                    With txtName
                        .MappingName = "CustomerName"
                        .HeaderText = "Customer Name"
                        .Width = 120
                    End With
                    tableStyle.GridColumnStyles.Add(txtName)
                Case 2
                    CityColumn = New DataGridTextBoxColumn
                    With CityColumn
                        .MappingName = "City"
                        .HeaderText = "City Name"
                        .Width = 100
                    End With

                    Dim paneLocat As Point

                    ' The combo takes the column's width and the preferred row height, sits one
                    ' pixel up and left of the column's editing text box, and shares that text
                    ' box's parent.
                    cboControl.Width = CityColumn.Width
                    cboControl.Height = tableStyle.PreferredRowHeight
                    paneLocat = CityColumn.TextBox.Location
                    paneLocat.X -= 1
                    paneLocat.Y -= 1
                    cboControl.Location = paneLocat
                    cboControl.Parent = CityColumn.TextBox.Parent

                    tableStyle.GridColumnStyles.Add(CityColumn)
                Case 3
                    Dim txtDate As New DataGridTextBoxColumn
                    With txtDate
                        .MappingName = "InvoiceDate"
                        .HeaderText = "Invoice Date"
                        .Width = 70
                    End With
                    tableStyle.GridColumnStyles.Add(txtDate)
                Case 4
                    Dim txtAmount As New DataGridTextBoxColumn
                    With txtAmount
                        .MappingName = "InvoiceAmount"
                        .HeaderText = "Invoice Amount"
                        .Width = 70
                    End With
                    tableStyle.GridColumnStyles.Add(txtAmount)
            End Select
        Next
        ' Clearing first leaves only the new style, so loading again replaces rather than stacks
        ' styles.
        dataGrid.TableStyles.Clear()
        dataGrid.TableStyles.Add(tableStyle)
    End Sub

    Private Sub frmTest_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim strText As String = " - New ComboBox"
        Dim idx1 As Integer

        ' Chr(65) to Chr(70) are A to F, giving six items from "A - New ComboBox" to "F - New
        ' ComboBox".
        For idx1 = 65 To 70
            Me.KCombo1.cmbAddItem(Chr(idx1) & strText)
        Next idx1

        ' Index 0 selects the first item, the A entry.
        Me.KCombo1.cmbSelectedIndex = 0

    End Sub

    Private Sub dataGrid_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles dataGrid.MouseUp

        ' HitTest reports Column as -1 when the point is not over a cell, so only a click inside
        ' the City column passes the check below.
        hitTestGrid = dataGrid.HitTest(e.X, e.Y)

        If Not hitTestGrid Is Nothing Then
            If hitTestGrid.Column = 2 Then

                cboControl.Width = CityColumn.Width
                cboControl.Height = CityColumn.TextBox.Height

                ' Each click puts the combo inside the City text box, resized to that box, so it
                ' covers the cell being edited.
                CityColumn.TextBox.Controls.Add(cboControl)
                cboControl.Visible = True

                Dim strCityName As String = dataGrid.Item(dataGrid.CurrentRowIndex, 2).ToString
                ' The current row's city text is looked up in the combo's list, and the found
                ' index becomes the selection.
                cboControl.cmbSelectedIndex = cboControl.cmbFindString(strCityName)
            End If

        End If
    End Sub

    Private Sub Combo_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs)

        ' The chosen text is written into column 2 of whichever row is current, the same cell read
        ' in dataGrid_MouseUp.
        Me.dataGrid.Item(Me.dataGrid.CurrentRowIndex, 2) = cboControl.cmbText

    End Sub

    Private Sub btnLoad_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnLoad.Click
        LoadData()
        ' A failed load has told the user and closed the form.
        If Not Me.IsDisposed Then InitGrid()
    End Sub

    Private Sub btnItemsCount_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnItemsCount.Click
        ' These buttons report the state of KCombo1, not the grid's cboControl.
        MessageBox.Show("Number of Items: " & KCombo1.cmbItemsCount.ToString)
    End Sub

    Private Sub btnSelectedIndex_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnSelectedIndex.Click
        MessageBox.Show("Selected Index: " & KCombo1.cmbSelectedIndex.ToString)
    End Sub

    Private Sub btnSelectItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnSelectItem.Click
        MessageBox.Show("Selected Item: " & KCombo1.cmbText)
    End Sub

    Private Sub LeftToRightOp_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles LeftToRightOp.Click
        ' Only the designer combo's reading direction changes; the grid combo keeps its own
        ' setting.
        KCombo1.RightToLeft = RightToLeft.No

    End Sub

    Private Sub RightToLeftOp_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles RightToLeftOp.Click
        KCombo1.RightToLeft = RightToLeft.Yes

    End Sub

    Private Sub btnClose_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnClose.Click
        Me.Close()
    End Sub
End Class
