Namespace UI
  ''' <summary>
  ''' Dialog that edits a string in the multiline text box tb; OK and Cancel close it.
  ''' </summary>
  Public Class StringEditorForm
    Inherits Form

    ''' <summary>
    ''' It is Friend and named "tb" so that code outside the form can find it through
    ''' Controls("tb").
    ''' </summary>
    Friend tb As New TextBox
    Private OkButton As New Button
    Private CancelButtonValue As New Button

    Public Sub New()
      Text = "Edit"
      ClientSize = New Size(400, 300)
      StartPosition = FormStartPosition.CenterParent
      tb.Name = "tb"
      tb.Multiline = True
      ' Enter inserts a line break in the box instead of being passed on to the form.
      tb.AcceptsReturn = True
      tb.ScrollBars = ScrollBars.Both
      tb.SetBounds(8, 8, 384, 248)
      tb.Anchor = AnchorStyles.Top Or AnchorStyles.Bottom Or AnchorStyles.Left Or AnchorStyles.Right
      OkButton.Text = "OK"
      ' A button's DialogResult closes the modal form with that result, so no click handler is
      ' needed.
      OkButton.DialogResult = Windows.Forms.DialogResult.OK
      OkButton.SetBounds(236, 264, 75, 25)
      CancelButtonValue.Text = "Cancel"
      CancelButtonValue.DialogResult = Windows.Forms.DialogResult.Cancel
      CancelButtonValue.SetBounds(317, 264, 75, 25)
      ' Anchoring keeps both buttons at the lower right when the dialog is resized.
      OkButton.Anchor = AnchorStyles.Bottom Or AnchorStyles.Right
      CancelButtonValue.Anchor = AnchorStyles.Bottom Or AnchorStyles.Right
      ' Escape then acts as Cancel.
      CancelButton = CancelButtonValue
      Controls.AddRange(New Control() {tb, OkButton, CancelButtonValue})
    End Sub

  End Class
End Namespace
