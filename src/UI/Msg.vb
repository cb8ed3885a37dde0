Namespace UI
    Public Class Msg
        ''' <summary>
        ''' Shows a modal message box with the text and the icon that the MsgIcon names.
        ''' </summary>
        Public Shared Sub Show(ByVal text As String, ByVal icon As MsgIcon)
            Dim i As MessageBoxIcon = MessageBoxIcon.None
            Select Case icon
                Case MsgIcon.Error : i = MessageBoxIcon.Error
                Case MsgIcon.Warning : i = MessageBoxIcon.Warning
                Case MsgIcon.Question : i = MessageBoxIcon.Question
                Case MsgIcon.Info : i = MessageBoxIcon.Information
            End Select
            MessageBox.Show(text, Application.ProductName, MessageBoxButtons.OK, i)
        End Sub
    End Class
End Namespace
