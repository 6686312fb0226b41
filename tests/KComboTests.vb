Imports MKCombo

''' <summary>
''' A new host form and a new KCombo are built for each test and disposed afterwards.
''' </summary>
Public Class KComboTests
    Implements IDisposable

    Private ReadOnly host As New Form
    Private ReadOnly combo As New KCombo

    Public Sub New()
        host.Controls.Add(combo)
        ' Showing the host gives the controls window handles before each test runs.
        host.Show()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        host.Dispose()
    End Sub

    ''' <summary>
    ''' Paris is added before Berlin, yet the tests below find Berlin at index 0 and Paris at 1, so
    ''' the list keeps its items sorted.
    ''' </summary>
    Private Sub AddCities()
        combo.cmbAddItem("Paris")
        combo.cmbAddItem("Berlin")
    End Sub

    <Fact>
    Public Sub ListAddsFindsAndClears()
        AddCities()
        Assert.Equal(2, combo.cmbItemsCount)
        ' "PARIS" matches "Paris" despite the case difference, but "Par" gives -1, so only the
        ' whole string matches, not a prefix.
        Assert.Equal(1, combo.cmbFindString("PARIS"))
        Assert.Equal(-1, combo.cmbFindString("Par"))
        combo.cmbSelectedIndex = 0
        ' Clearing the list also empties the text field, even though an item was selected.
        combo.cmbClear()
        Assert.Equal(0, combo.cmbItemsCount)
        Assert.Equal("", combo.ComboText.Text)
    End Sub

    <Fact>
    Public Sub SelectionShowsTheItemAndRaisesChangedFromTheControl()
        AddCities()
        Dim sender As Object = Nothing
        ' The event must come from the KCombo itself, not from the inner ComboBox.
        AddHandler combo.cmbSelectedChanged, Sub(s, e) sender = s
        combo.cmbSelectedIndex = 1
        Assert.Same(combo, sender)
        Assert.Equal("Paris", combo.cmbSelectedItem)
        Assert.Equal("Paris", combo.ComboText.Text)
        combo.cmbSelectedItem = "Berlin"
        Assert.Equal(0, combo.cmbSelectedIndex)
        Assert.Equal("Berlin", combo.cmbText)
    End Sub

    <Fact>
    Public Sub LayoutFollowsBorderAndDirection()
        ' At 112x24 with the default border, the text field is 93 wide and the button is 17x23 at
        ' x=94. The inner ComboBox ends at the control's bottom, 24. Fixed3D narrows these to 89
        ' and to 17x20 at x=91. Right-to-left moves the button to x=0 and starts the text at 18,
        ' one pixel past the button.
        combo.Size = New Size(112, 24)
        Assert.Equal(93, combo.ComboText.Width)
        Assert.Equal(New Rectangle(94, 0, 17, 23), combo.ComboButton.Bounds)
        Assert.Equal(24, combo.ComboCtrl.Bottom)
        combo.cmbBorderStyle = BorderStyle.Fixed3D
        Assert.Equal(89, combo.ComboText.Width)
        Assert.Equal(New Rectangle(91, 0, 17, 20), combo.ComboButton.Bounds)
        combo.RightToLeft = RightToLeft.Yes
        Assert.Equal(0, combo.ComboButton.Left)
        Assert.Equal(18, combo.ComboText.Left)
    End Sub

    <Fact>
    Public Sub HeightNeverEndsBelowTheTextField()
        ' A height below the text field's height is raised to it, and ComboHide takes the same
        ' height. A larger font grows the control, and a smaller font shrinks it from 80 back to
        ' the text height.
        combo.Height = 2
        Assert.Equal(combo.ComboText.Height, combo.Height)
        Assert.Equal(combo.Height, combo.ComboHide.Height)
        combo.Font = New Font("Arial", 24)
        Assert.True(combo.ComboText.Height > 20)
        Assert.Equal(combo.ComboText.Height, combo.Height)
        combo.Height = 80
        combo.Font = New Font("Arial", 8)
        Assert.Equal(combo.ComboText.Height, combo.Height)
    End Sub

    <Fact>
    Public Sub ButtonPicksTheFirstItemOrHandsOnTheTypedText()
        AddCities()
        ' With empty text the button puts the first item, Berlin, in the field, selects it and
        ' opens the list. Typed "paris" is matched without regard to case and replaced by the
        ' list's "Paris".
        combo.ComboButton.PerformClick()
        Assert.Equal("Berlin", combo.ComboText.SelectedText)
        Assert.True(combo.ComboCtrl.DroppedDown)
        combo.ComboCtrl.DroppedDown = False
        combo.ComboText.Text = "paris"
        combo.ComboButton.PerformClick()
        Assert.Equal("Paris", combo.ComboText.SelectedText)
        Assert.True(combo.ComboCtrl.DroppedDown)
    End Sub

    <Fact>
    Public Sub KeysInTheTextField()
        AddCities()
        combo.cmbSelectedIndex = 1
        combo.ComboText.Text = "typed"
        ' Escape leaves typed text as it is. Down opens the list and brings back the selected
        ' item's text. Enter closes the list and also restores that text. Up opens the list again.
        Press(combo.ComboText, Keys.Escape)
        Assert.Equal("typed", combo.ComboText.Text)
        Press(combo.ComboText, Keys.Down)
        Assert.True(combo.ComboCtrl.DroppedDown)
        Assert.Equal("Paris", combo.ComboText.Text)
        combo.ComboText.Text = "typed"
        Press(combo.ComboText, Keys.Enter)
        Assert.False(combo.ComboCtrl.DroppedDown)
        Assert.Equal("Paris", combo.ComboText.Text)
        Press(combo.ComboText, Keys.Up)
        Assert.True(combo.ComboCtrl.DroppedDown)
    End Sub

    <Fact>
    Public Sub KeysInTheList()
        AddCities()
        combo.cmbSelectedIndex = 0
        combo.ComboText.Text = "typed"
        ' In the list, Up opens it and copies cmbText into the field, Escape closes it, Down opens
        ' it, and Enter closes it and overwrites the typed text with cmbText.
        Press(combo.ComboCtrl, Keys.Up)
        Assert.True(combo.ComboCtrl.DroppedDown)
        Assert.Equal(combo.cmbText, combo.ComboText.Text)
        Press(combo.ComboCtrl, Keys.Escape)
        Assert.False(combo.ComboCtrl.DroppedDown)
        Press(combo.ComboCtrl, Keys.Down)
        Assert.True(combo.ComboCtrl.DroppedDown)
        combo.ComboText.Text = "typed"
        Press(combo.ComboCtrl, Keys.Enter)
        Assert.False(combo.ComboCtrl.DroppedDown)
        Assert.Equal(combo.cmbText, combo.ComboText.Text)
    End Sub

    <Fact>
    Public Sub ColoursReachTheInnerParts()
        ' Colours set on the KCombo reach ComboHide, ComboText and ComboCtrl.
        combo.BackColor = Color.Yellow
        combo.ForeColor = Color.Blue
        Assert.Equal(Color.Yellow, combo.ComboHide.BackColor)
        Assert.Equal(Color.Yellow, combo.ComboText.BackColor)
        Assert.Equal(Color.Blue, combo.ComboText.ForeColor)
        Assert.Equal(Color.Blue, combo.ComboCtrl.ForeColor)
    End Sub

    <Fact>
    Public Sub BindDataReplacesTheItemsAndSelectsTheFirst()
        ' OleDbConnection here is the class in stubs/OleDb. It uses only the Data Source setting
        ' and hands the SQL to SQLite, so the Jet provider named in the string is ignored.
        Dim cn As New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Sale.mdb"))
        combo.cmbAddItem("Old")
        Dim raised As Integer
        AddHandler combo.cmbSelectedChanged, Sub(s, e) raised += 1
        cn.Open()
        combo.cmbBindData("SELECT CityID, CityName FROM Cities", cn, "CityName")
        Assert.Equal({"Berlin", "London", "Madrid", "Paris", "Rome", "Vienna"}, combo.ComboCtrl.Items.Cast(Of String))
        Assert.Equal(0, combo.cmbSelectedIndex)
        ' Binding drops "Old", loads the cities and selects index 0, which raises
        ' cmbSelectedChanged once.
        Assert.Equal(1, raised)
        ' The connection was opened before the call and is Closed afterwards, so cmbBindData
        ' closes it. It stays closed after a query that lacks CityName fails.
        Assert.Equal(ConnectionState.Closed, cn.State)
        Assert.ThrowsAny(Of Exception)(Sub() combo.cmbBindData("SELECT CityID FROM Cities", cn, "CityName"))
        Assert.Equal(ConnectionState.Closed, cn.State)
        ' A query that returns no rows leaves the list empty and the index at -1.
        combo.cmbBindData("SELECT CityName FROM Cities WHERE CityID < 0", cn, "CityName")
        Assert.Equal(0, combo.cmbItemsCount)
        Assert.Equal(-1, combo.cmbSelectedIndex)
    End Sub
End Class
