' Passes each pre-filtered message to a callback that may set a cancel flag. A set flag returns
' True and stops the message, and otherwise the function returns False.
Namespace UI
Public Class MessageFiler
  Implements IMessageFilter

  Public Sub New(ByVal callback As MessageDispatchCallback)
    DispatchCallback = callback
  End Sub

  Private Cancel As Boolean
  Private DispatchCallback As MessageDispatchCallback
  Public Function PreFilterMessage(ByRef m As Message) As Boolean Implements IMessageFilter.PreFilterMessage
    Cancel = False
    DispatchCallback(m, Cancel)
    If Cancel = True Then
      Return True
    End If
  End Function
End Class
End Namespace
