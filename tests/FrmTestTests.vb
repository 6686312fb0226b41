Imports MKCombo
Imports SizableCombo

''' <summary>
''' Each test gets its own frmTest, because xUnit builds a new instance of the class for every test
''' and disposes it afterwards, so no window or selection carries over from one test to the next.
''' </summary>
Public Class FrmTestTests
    Implements IDisposable

    Private ReadOnly form As New frmTest

    Public Sub New()
        form.Show()
        ' Pumps the messages that Show queued, so the form's start-up work has run before any test
        ' reads its controls.
        Application.DoEvents()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        form.Dispose()
    End Sub

    <Fact>
    Public Sub StartHoldsSixEntriesWithTheFirstSelected()
        Assert.Equal("Test Sizable Combo", form.Text)
        ' The start state is six entries with the first one selected, and Items(5) is the sixth
        ' and last entry.
        Assert.Equal(6, form.KCombo1.cmbItemsCount)
        Assert.Equal("A - New ComboBox", form.KCombo1.cmbText)
        Assert.Equal("F - New ComboBox", form.KCombo1.ComboCtrl.Items(5))
    End Sub

    <Fact>
    Public Sub ExampleButtonsShowCountIndexAndText()
        ' The values that the message boxes of Items Count, Selected Index and Selected Item show.
        form.KCombo1.ComboCtrl.SelectedIndex = 3
        ' Setting the index on the inner ComboBox is enough: the count, index and text the wrapper
        ' reports all follow it, and index 3 gives the fourth entry, "D".
        Assert.Equal(6, form.KCombo1.cmbItemsCount)
        Assert.Equal(3, form.KCombo1.cmbSelectedIndex)
        Assert.Equal("D - New ComboBox", form.KCombo1.cmbText)
    End Sub

    <Fact>
    Public Sub DirectionOptionsMoveTheButton()
        ' The button sits at Left 0 in right-to-left layout and at Left 94 in left-to-right layout
        ' at this control's width.
        form.RightToLeftOp.PerformClick()
        Assert.Equal(RightToLeft.Yes, form.KCombo1.RightToLeft)
        Assert.Equal(0, form.KCombo1.ComboButton.Left)
        form.LeftToRightOp.PerformClick()
        Assert.Equal(RightToLeft.No, form.KCombo1.RightToLeft)
        Assert.Equal(94, form.KCombo1.ComboButton.Left)
    End Sub

    <Fact>
    Public Sub CloseEndsTheProgram()
        ' The timer ticks only once Application.Run is pumping messages. If clicking Close did not
        ' end that loop, Run would never return and the test would hang.
        Dim t As New Timer With {.Interval = 50, .Enabled = True}
        AddHandler t.Tick, Sub() form.btnClose.PerformClick()
        Application.Run(form)
        t.Dispose()
        Assert.True(form.IsDisposed)
    End Sub

    <Fact>
    Public Sub LoadDataFillsTheGridAndTheCityList()
        ' Puts Sale.mdb where frmTest looks for it.
        PlaceData()
        form.btnLoad.PerformClick()
        ' A second load must replace the data rather than add to it, so the grid still holds 8
        ' rows and exactly one table style.
        form.btnLoad.PerformClick()
        Assert.Equal(8, CType(form.dataGrid.DataSource, DataTable).Rows.Count)
        Dim style As DataGridTableStyle = Assert.Single(form.dataGrid.TableStyles.Cast(Of DataGridTableStyle))
        Assert.Equal({"Customer ID", "Customer Name", "City Name", "Invoice Date", "Invoice Amount"}, style.GridColumnStyles.Cast(Of DataGridColumnStyle).Select(Function(c) c.HeaderText))
        ' cboControl is not public, so reflection reads it; the expected city names must appear in
        ' exactly this order.
        Dim cities = CType(GetType(frmTest).GetField("cboControl", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(form), KCombo)
        Assert.Equal({"Berlin", "London", "Madrid", "Paris", "Rome", "Vienna"}, cities.ComboCtrl.Items.Cast(Of String))
    End Sub

    <Fact>
    Public Sub LoadWithoutTheDataFileTellsAndCloses()
        ' With the file gone, loading shows a modal message box that would block PerformClick. The
        ' timer finds the first open form other than frmTest, records its caption and closes it;
        ' after that the form itself must be disposed.
        IO.File.Delete(DataFile())
        Dim caption As String = Nothing
        Dim t As New Timer With {.Interval = 100, .Enabled = True}
        AddHandler t.Tick, Sub()
                               For Each box As Form In Application.OpenForms
                                   If box IsNot form Then caption = box.Text : box.Close() : Exit For
                               Next
                           End Sub
        form.btnLoad.PerformClick()
        t.Dispose()
        Assert.Equal("Unable to retrieve data.", caption)
        Assert.True(form.IsDisposed)
    End Sub

    <Fact>
    Public Sub ClickingACityCellEditsTheRowThroughTheCombo()
        PlaceData()
        form.btnLoad.PerformClick()
        ' Row 2, column 2 is the City Name column. The 5-pixel offset keeps the click inside the
        ' cell rather than on its border.
        Dim cell As Rectangle = form.dataGrid.GetCellBounds(2, 2)
        Click(form.dataGrid, cell.X + 5, cell.Y + 5)
        ' The combo lives as the only child of the column's edit TextBox.
        Dim edit As TextBox = CType(form.dataGrid.TableStyles(0).GridColumnStyles(2), DataGridTextBoxColumn).TextBox
        Dim combo = CType(Assert.Single(edit.Controls.Cast(Of Control)), KCombo)
        Assert.True(combo.Visible)
        Assert.Equal(New Size(100, edit.Height), combo.Size)
        Assert.Equal("Berlin", combo.cmbText)

        ' Dragging a row's lower edge in its header makes it taller.
        Dim header As Rectangle = form.dataGrid.GetCellBounds(4, 0)
        ' Column 0's X minus 5 falls in the row header, and Bottom - 1 is just above row 4's lower
        ' edge. Moving 20 pixels down and releasing there makes row 4 20 pixels taller, which is
        ' the lowHeight + 20 checked below.
        Raise(form.dataGrid, "OnMouseDown", New MouseEventArgs(MouseButtons.Left, 1, header.X - 5, header.Bottom - 1, 0))
        Raise(form.dataGrid, "OnMouseMove", New MouseEventArgs(MouseButtons.Left, 0, header.X - 5, header.Bottom + 19, 0))
        Raise(form.dataGrid, "OnMouseUp", New MouseEventArgs(MouseButtons.Left, 1, header.X - 5, header.Bottom + 19, 0))
        Dim lowHeight As Integer = combo.Height
        cell = form.dataGrid.GetCellBounds(4, 2)
        Click(form.dataGrid, cell.X + 5, cell.Y + 5)
        Assert.Equal(lowHeight + 20, combo.Height)
        Assert.Equal("Rome", combo.cmbText)

        ' Picking a city in the combo writes it back into the grid cell at row 4, column 2.
        combo.ComboCtrl.SelectedIndex = combo.cmbFindString("Madrid")
        Assert.Equal("Madrid", form.dataGrid(4, 2))
    End Sub
End Class
