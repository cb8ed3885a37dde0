<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Answers the next modal dialog from outside, as a user would, while the code under test waits
''' in ShowDialog. A timer on the test's thread ticks inside the dialog's message loop.
''' </summary>
Public Module Dialogs
    Public Sub Answer(ByVal answer As Action(Of Form))
        Dim t As New Timer With {.Interval = 100}
        AddHandler t.Tick, Sub()
                               For Each f As Form In Application.OpenForms
                                   If f.Modal Then
                                       t.Dispose()
                                       Try
                                           answer(f)
                                       Finally
                                           f.Close()
                                       End Try
                                       Return
                                   End If
                               Next
                           End Sub
        t.Start()
    End Sub

    ''' <summary>
    ''' Answers the next message box with OK, and gives its text and alert type, read from Mono's
    ''' message box form, once it was shown.
    ''' </summary>
    Public Function AnswerMessageBox() As String()
        Dim shown(1) As String
        Answer(Sub(f)
                   Dim flags = Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance
                   shown(0) = f.GetType.GetField("msgbox_text", flags).GetValue(f).ToString
                   shown(1) = f.GetType.GetField("alert_type", flags).GetValue(f).ToString
               End Sub)
        Return shown
    End Function

    Public Function Find(Of T As Control)(ByVal parent As Control, ByVal text As String) As T
        Return parent.Controls.OfType(Of T).First(Function(c) c.Text = text)
    End Function
End Module
