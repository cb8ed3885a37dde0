''' <summary>
''' Thrown by ProcessWrapper.Start after KillAndThrow aborted the program it runs.
''' </summary>
Public Class AbortException
    Inherits Exception
End Class
