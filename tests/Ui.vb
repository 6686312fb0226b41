<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

Module Ui
    ' Calls a control's protected On... method, which raises its event as a user's key or mouse
    ' action does.
    Sub Raise(ByVal target As Control, ByVal method As String, ByVal e As EventArgs)
        GetType(Control).GetMethod(method, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(target, New Object() {e})
    End Sub

    Sub Press(ByVal target As Control, ByVal key As Keys)
        Raise(target, "OnKeyDown", New KeyEventArgs(key))
    End Sub

    Sub Click(ByVal target As Control, ByVal x As Integer, ByVal y As Integer)
        Raise(target, "OnMouseDown", New MouseEventArgs(MouseButtons.Left, 1, x, y, 0))
        Raise(target, "OnMouseUp", New MouseEventArgs(MouseButtons.Left, 1, x, y, 0))
        Application.DoEvents()
    End Sub

    ' frmTest reads Sale.mdb next to the running executable, which under dotnet test is the test host.
    Function DataFile() As String
        Return IO.Path.Combine(Application.StartupPath, "Sale.mdb")
    End Function

    Sub PlaceData()
        IO.File.Copy(IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Sale.mdb"), DataFile(), True)
    End Sub
End Module
