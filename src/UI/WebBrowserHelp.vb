' Calls ExecWB with fixed arguments on a WebBrowser's underlying ActiveX control through
' Reflector.
Imports Teldelix.ComponentModel
Namespace UI
  Public Class WebBrowserHelp

    Public Shared Sub ResetTextSize(ByVal b As WebBrowser)
      Dim x As New Reflector(b.ActiveXInstance)
      x("ExecWB", 19, 0, 2).Call()
    End Sub

  End Class
End Namespace
