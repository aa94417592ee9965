Imports System.Reflection

Module MessageBoxes
    ' Runs the action on this thread while a timer reads each message box it opens as
    ' "caption|text" and closes it.
    Function Read(action As Action) As List(Of String)
        Dim seen As New List(Of String)
        Dim timer As New Timer With {.Interval = 50}
        AddHandler timer.Tick,
            Sub()
                For Each box As Form In Application.OpenForms.Cast(Of Form).Where(Function(f) f.GetType().Name = "MessageBoxForm").ToList()
                    Dim text As PropertyInfo = box.GetType().GetProperty("UIAMessage", BindingFlags.Instance Or BindingFlags.NonPublic)
                    seen.Add(box.Text & "|" & text.GetValue(box))
                    box.Close()
                Next
            End Sub
        timer.Start()
        Try
            action()
        Finally
            timer.Dispose()
        End Try
        Return seen
    End Function
End Module
