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
    ''' Reads a non-public field of Mono's message box form, such as its text or alert type.
    ''' </summary>
    Public Function Field(ByVal f As Form, ByVal name As String) As String
        Return f.GetType.GetField(name, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(f).ToString
    End Function

    Public Function Find(Of T As Control)(ByVal parent As Control, ByVal text As String) As T
        Return parent.Controls.OfType(Of T).First(Function(c) c.Text = text)
    End Function
End Module
