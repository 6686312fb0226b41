' Wraps a combo box in a user control and lays a text box and a button over it, so the visible
' edit area is ComboText while ComboCtrl holds the items and the drop-down list. InitCombo places
' the parts and is rerun when the size, border style or reading direction changes. Each change of
' selection in ComboCtrl is copied into ComboText before cmbSelectedChanged is raised. Items come
' from cmbAddItem or from an OleDb query through cmbBindData. The key handlers and the button open
' or close the list.
Imports System.Data.OleDb

''' <summary>
''' Same shape as EventHandler, so handlers written for EventHandler fit it.
''' </summary>
Public Delegate Sub ComboSelectedChanged(ByVal sender As Object, ByVal e As System.EventArgs)

Public Class KCombo

    Public Event cmbSelectedChanged As ComboSelectedChanged

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Runs after InitializeComponent because it sizes the child controls that
        ' InitializeComponent creates.
        InitCombo()
    End Sub

    ''' <summary>
    ''' Example with Width 120 and a Fixed3D border: button 17, ComboHide 120, ComboCtrl 118,
    ''' ComboText 120-17-6 = 97, and the button's Left is 120-17-4 = 99. Without a 3D border the
    ''' allowances drop from 6 and 4 to 2 and 1.
    ''' </summary>
    Private Sub InitCombo()
        Me.ComboButton.Width = 17
        Me.ComboHide.Width = Me.Width
        Me.ComboCtrl.Width = Me.Width - 2
        If Me.ComboHide.BorderStyle = BorderStyle.Fixed3D Then
            Me.ComboText.Width = Me.ComboHide.Width - Me.ComboButton.Width - 6
        Else
            Me.ComboText.Width = Me.ComboHide.Width - Me.ComboButton.Width - 2
        End If

        ' The control may grow to fit the text box but is never shrunk here.
        If Me.ComboText.Height > Me.Height Then Me.Height = Me.ComboText.Height
        Me.ComboHide.Height = Me.Height

        If Me.ComboHide.BorderStyle = BorderStyle.Fixed3D Then
            Me.ComboButton.Height = Me.ComboHide.Height - 4
        Else
            Me.ComboButton.Height = Me.ComboHide.Height - 1
        End If

        Me.ComboHide.Left = 0
        Me.ComboCtrl.Left = 0

        ' For right-to-left text the button moves to the left edge and the text box starts just
        ' after it.
        If Me.ComboText.RightToLeft = RightToLeft.Yes Then
            Me.ComboButton.Left = 0
            Me.ComboText.Left = Me.ComboButton.Width + 1
        Else
            Me.ComboText.Left = 1
            If Me.ComboHide.BorderStyle = BorderStyle.Fixed3D Then
                Me.ComboButton.Left = Me.ComboHide.Width - Me.ComboButton.Width - 4
            Else
                Me.ComboButton.Left = Me.ComboHide.Width - Me.ComboButton.Width - 1
            End If
        End If

        Me.ComboHide.Top = 1
        Me.ComboButton.Top = 0
        ' Aligns ComboCtrl's bottom edge with ComboHide's bottom edge.
        Me.ComboCtrl.Top = Me.ComboHide.Height - Me.ComboCtrl.Height
        ' "/" is floating division and the result is rounded into the integer Top, for example
        ' (30-20-4)/2 = 3.
        Me.ComboText.Top = (Me.ComboHide.Height - Me.ComboText.Height - 4) / 2
        ' The z-order keeps the text box and its frame in front of ComboCtrl, which stays behind
        ' them and shows only its drop-down list.
        Me.ComboText.BringToFront()
        Me.ComboCtrl.SendToBack()
    End Sub

    Public Property cmbBorderStyle() As BorderStyle
        Get
            Return Me.ComboHide.BorderStyle
        End Get
        Set(ByVal Value As BorderStyle)
            Me.ComboHide.BorderStyle = Value
            ' The border width changes the size allowances, so the layout is recomputed.
            InitCombo()
        End Set
    End Property

    Public Property cmbSelectedIndex() As Integer
        Get
            Return Me.ComboCtrl.SelectedIndex
        End Get
        Set(ByVal Value As Integer)
            Me.ComboCtrl.SelectedIndex = Value
        End Set
    End Property

    Public Property cmbSelectedItem() As Object
        Get
            Return Me.ComboCtrl.SelectedItem
        End Get
        Set(ByVal Value As Object)
            Me.ComboCtrl.SelectedItem = Value
        End Set
    End Property

    Public Property cmbText() As String
        Get
            Return Me.ComboCtrl.Text
        End Get
        Set(ByVal Value As String)
            Me.ComboCtrl.Text = Value
        End Set
    End Property

    Public Property cmbItemsCount() As Integer
        Get
            Return Me.ComboCtrl.Items.Count
        End Get
        Set(ByVal Value As Integer)
        End Set
    End Property


    ''' <summary>
    ''' Returns -1 when no item matches exactly.
    ''' </summary>
    Public Function cmbFindString(ByVal s As String) As Integer
        Return Me.ComboCtrl.FindStringExact(s)
    End Function

    Public Sub cmbAddItem(ByVal Item As String)
        Me.ComboCtrl.Items.Add(Item)
    End Sub


    Public Sub cmbClear()
        Me.ComboCtrl.Items.Clear()
        ' The items list and ComboText are separate, so the visible text is blanked on its own.
        Me.ComboText.Text = ""
    End Sub


    Public Sub cmbBindData(ByVal cmbSql As String, ByVal cmbCnn As OleDbConnection, ByVal cmbField As String)

        ' Closing first lets Open succeed whatever state the caller left the connection in. The
        ' connection ends closed either way.
        If cmbCnn.State = ConnectionState.Open Then cmbCnn.Close()

        cmbCnn.Open()

        Dim cmbCmd As New OleDbCommand(cmbSql, cmbCnn)

        Dim cmbReader As OleDbDataReader = cmbCmd.ExecuteReader()

        ' Rows from the query replace all existing items, and each item is the value of column
        ' cmbField. The reader, command and connection are closed even when a row fails.
        Try
            Me.ComboCtrl.Items.Clear()

            While cmbReader.Read()
                Me.ComboCtrl.Items.Add(cmbReader.Item(cmbField))
            End While
        Finally
            cmbReader.Close()
            cmbCmd.Dispose()
            cmbCnn.Close()
        End Try


        ' After the Clear the index is -1, so choosing row 0 passes through
        ' ComboCtrl_SelectedIndexChanged and raises cmbSelectedChanged. An empty result leaves
        ' nothing selected.
        If Me.ComboCtrl.Items.Count > 0 Then Me.ComboCtrl.SelectedIndex = 0

    End Sub

    Private Sub KCombo_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        InitCombo()
    End Sub

    ''' <summary>
    ''' Every selection change, whether from code, the keyboard or the list, ends up here, and this
    ''' keeps ComboText in step with ComboCtrl.
    ''' </summary>
    Private Sub ComboCtrl_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboCtrl.SelectedIndexChanged
        Me.ComboText.Text = Me.ComboCtrl.Text
        RaiseEvent cmbSelectedChanged(Me, New System.EventArgs)
    End Sub

    Private Sub ComboText_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles ComboText.KeyDown

        Dim oldTxt As String = Me.ComboText.Text

        Select Case e.KeyCode
            Case System.Windows.Forms.Keys.Enter
                Me.ComboText.Text = Me.ComboCtrl.Text
                Me.ComboCtrl.DroppedDown = False
            Case System.Windows.Forms.Keys.Escape
                Me.ComboText.Text = oldTxt
                Me.ComboCtrl.DroppedDown = False
            ' Focus moves to ComboCtrl so that later arrow keys reach the combo box itself and go
            ' through ComboCtrl_KeyDown.
            Case System.Windows.Forms.Keys.Up
                Me.ComboCtrl.DroppedDown = True
                Me.ComboCtrl.Focus()
                Me.ComboText.Text = Me.ComboCtrl.Text
            Case System.Windows.Forms.Keys.Down
                Me.ComboCtrl.Focus()
                Me.ComboCtrl.DroppedDown = True
                Me.ComboText.Text = Me.ComboCtrl.Text
            Case Else
        End Select
    End Sub

    Private Sub ComboCtrl_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles ComboCtrl.KeyDown

        Dim oldTxt As String = Me.ComboText.Text

        Select Case e.KeyCode
            Case System.Windows.Forms.Keys.Enter
                Me.ComboText.Text = Me.ComboCtrl.Text
                Me.ComboCtrl.DroppedDown = False
            Case System.Windows.Forms.Keys.Escape
                Me.ComboText.Text = oldTxt
                Me.ComboCtrl.DroppedDown = False
            Case System.Windows.Forms.Keys.Up
                Me.ComboCtrl.DroppedDown = True
                Me.ComboText.Text = Me.ComboCtrl.Text
            Case System.Windows.Forms.Keys.Down
                Me.ComboCtrl.DroppedDown = True
                Me.ComboText.Text = Me.ComboCtrl.Text
            Case Else
        End Select
    End Sub

    Private Sub KCombo_BackColorChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.BackColorChanged
        Me.ComboHide.BackColor = Me.BackColor
        Me.ComboText.BackColor = Me.BackColor
    End Sub

    ''' <summary>
    ''' Changing the direction also moves the button, so the layout is rerun.
    ''' </summary>
    Private Sub KCombo_RightToLeftChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.RightToLeftChanged
        Me.ComboText.RightToLeft = Me.RightToLeft
        Me.ComboCtrl.RightToLeft = Me.RightToLeft
        InitCombo()
    End Sub

    Private Sub KCombo_FontChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.FontChanged
        Me.ComboText.Font = Me.Font
        Me.ComboCtrl.Font = Me.Font
        ' When the height changes, setting it raises Resize, and InitCombo lays the control out
        ' again before the next two lines run.
        Me.Height = Me.ComboText.Height
        Me.ComboHide.Height = Me.Height
        Me.ComboButton.Height = Me.ComboHide.Height
    End Sub

    Private Sub KCombo_ForeColorChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.ForeColorChanged
        Me.ComboText.ForeColor = Me.ForeColor
        Me.ComboCtrl.ForeColor = Me.ForeColor
    End Sub

    Private Sub ComboText_FontChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboText.FontChanged
        ' Only grows the control, so a smaller font leaves the height as it is.
        If Me.ComboText.Height > Me.Height Then Me.Height = Me.ComboText.Height
    End Sub

    Private Sub ComboButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboButton.Click
        ' An empty text box selects and highlights the first item. Otherwise the typed text is put
        ' into ComboCtrl, which selects a matching item when there is one, and the result is
        ' copied back and highlighted.
        Dim cSrch As String = Me.ComboText.Text
        If cSrch = "" Then
            If Me.ComboCtrl.Items.Count > 0 Then
                Me.ComboCtrl.SelectedIndex = 0
                ' The Count check above ensures SelectedItem is not Nothing here.
                Me.ComboText.Text = Me.ComboCtrl.SelectedItem.ToString
                Me.ComboText.SelectionStart = 0
                Me.ComboText.SelectionLength = Me.ComboText.Text.Length
            End If
        Else
            Me.ComboCtrl.Text = cSrch
            Me.ComboText.Text = Me.ComboCtrl.Text
            Me.ComboText.Focus()
            Me.ComboText.SelectionStart = 0
            Me.ComboText.SelectionLength = Me.ComboText.Text.Length
        End If
        ' The list opens in both branches, even when there are no items.
        Me.ComboCtrl.DroppedDown = True
    End Sub

End Class
