' Lets a property grid edit a value through a modal Open File dialog. Choosing OK returns the
' picked file's full path, and cancelling returns the original value unchanged. The Using block
' disposes the dialog in both cases.
Imports System.Drawing.Design
Namespace UI
  Public Class OpenFileDialogEditor
    Inherits UITypeEditor

#Region "New Methods"

    Public Overrides Function EditValue(ByVal context As System.ComponentModel.ITypeDescriptorContext, ByVal provider As System.IServiceProvider, ByVal value As Object) As Object
      Using ofd As New OpenFileDialog()
        If ofd.ShowDialog() = Windows.Forms.DialogResult.OK Then
          Return ofd.FileName
        End If
      End Using
      Return value
    End Function

    Public Overrides Function GetEditStyle(ByVal context As System.ComponentModel.ITypeDescriptorContext) As System.Drawing.Design.UITypeEditorEditStyle
      Return UITypeEditorEditStyle.Modal
    End Function

#End Region

  End Class
End Namespace
