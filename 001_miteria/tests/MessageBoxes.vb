Imports System.Reflection

''' <summary>
''' Closes each message box that an action shows, from a WinForms timer that ticks in the box's own
''' loop, and gives back their texts (read from Mono's message box form).
''' </summary>
Public Module MessageBoxes
    Public Function Answer(action As Action) As List(Of String)
        Dim texts As New List(Of String)
        Dim closed As New HashSet(Of Form)
        Using timer As New Timer With {.Interval = 50}
            AddHandler timer.Tick,
                Sub()
                    For Each box In Application.OpenForms.OfType(Of Form)().Where(Function(form) form.GetType().Name = "MessageBoxForm" AndAlso closed.Add(form)).ToList()
                        texts.Add(CStr(box.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(box)))
                        box.Close()
                    Next
                End Sub
            timer.Start()
            action()
        End Using
        Return texts
    End Function
End Module
