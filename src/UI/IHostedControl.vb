Namespace UI
    Public Interface IHostedControl
        ''' <summary>
        ''' Declared without ReadOnly, so each implementer must supply both Get and Set.
        ''' </summary>
        Property HelpID As String
        Sub ShowHelp()
    End Interface
End Namespace
