Namespace UI
''' <summary>
''' Builds file dialog filter entries as "label|pattern" strings, either a catch-all entry or one
''' listing the given extensions.
''' </summary>
Public Class FileDialogFilter
  Public Shared Function GetAllFiles() As String
    Return "All Files" + "|*.*"
  End Function
  ''' <summary>
  ''' Extensions are passed without dots; with none given, the result is "text ()|*.".
  ''' </summary>
  Public Shared Function GetLine(ByVal text As String, ByVal ParamArray extensions As String()) As String
    ' Example: GetLine("Images", "png", "jpg") gives "Images (png, jpg)|*.png;*.jpg".
    Return text + " (" + String.Join(", ", extensions) + ")|*." + String.Join(";*.", extensions)
  End Function
End Class
End Namespace
