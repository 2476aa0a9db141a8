' The tests share one registry and one display, so they run one at a time.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Closes the modal dialogs that an action shows, from a timer tick (Mono's MessageBox is a Form
''' in Application.OpenForms), and gives each as "caption: message".
''' </summary>
Module Dialogs
    Function Shown(ByVal action As Action) As List(Of String)
        Dim closed As New List(Of String)
        Using timer As New Timer With {.Interval = 50}
            AddHandler timer.Tick, Sub()
                                       For Each f As Form In Application.OpenForms.Cast(Of Form).ToList()
                                           If f.Modal Then
                                               ' Mono's MessageBoxForm keeps its message in this field.
                                               Dim message = f.GetType().GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(f)
                                               closed.Add(f.Text & ": " & message)
                                               f.Close()
                                           End If
                                       Next
                                   End Sub
            timer.Start()
            action()
        End Using
        Return closed
    End Function
End Module
