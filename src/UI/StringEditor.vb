' Edits a string property in a modal StringEditorForm, and GetEditStyle's Modal result makes the
' grid open it as a dialog. The current value fills the form's tb box. OK returns the edited text
' passed through StringHelp.FixBreak, and cancelling returns the original value.
Imports System.Drawing.Design
Namespace UI
  Public Class StringEditor
    Inherits UITypeEditor

#Region "New Methods"

    Public Overrides Function EditValue(ByVal context As System.ComponentModel.ITypeDescriptorContext, ByVal provider As System.IServiceProvider, ByVal value As Object) As Object
      Using sef As New StringEditorForm
        sef.tb.Text = CType(value, String)
        If sef.ShowDialog = Windows.Forms.DialogResult.OK Then
          Return StringHelp.FixBreak(sef.tb.Text)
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
