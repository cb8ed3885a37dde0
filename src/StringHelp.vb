Public Class StringHelp
    ''' <summary>
    ''' Returns the text with every line break, CR LF, LF or CR, made vbCrLf.
    ''' </summary>
    Public Shared Function FixBreak(ByVal text As String) As String
        Return text.Replace(vbCrLf, vbLf).Replace(vbCr, vbLf).Replace(vbLf, vbCrLf)
    End Function
End Class
