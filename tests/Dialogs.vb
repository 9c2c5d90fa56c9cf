<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Runs a call that shows a modal dialog and answers the dialog from a timer on the same thread.
''' </summary>
Module Dialogs
    Sub Answering(Of T As Form)(answer As Action(Of T), action As Action)
        Using tmr As New Timer With {.Interval = 100}
            AddHandler tmr.Tick, Sub()
                                     Dim shown = Application.OpenForms.OfType(Of T).FirstOrDefault()
                                     If shown IsNot Nothing Then
                                         tmr.Stop()
                                         answer(shown)
                                     End If
                                 End Sub
            tmr.Start()
            action()
        End Using
    End Sub

    Sub ClickButton(dialog As Form, text As String)
        dialog.Controls.OfType(Of Button).First(Function(b) b.Text.Replace("&", "") = text).PerformClick()
    End Sub
End Module
