Namespace UI
  Public Class ListViewHelp

    Public Shared Sub AutoSize(ByVal lv As ListView)
      For Each c As ColumnHeader In lv.Columns
        ' Measures each header's text in the list's own font.
        Dim g As Graphics = lv.CreateGraphics
        Dim size As SizeF = g.MeasureString(c.Text, lv.Font)
        g.Dispose()
        c.AutoResize(ColumnHeaderAutoResizeStyle.ColumnContent)
        ' Content can be narrower than the header. The 10 pixels of padding keep the header text
        ' from being cut off.
        If c.Width < (size.Width + 10) Then
          ' Resize to at least the width of the header text.
          c.Width = size.Width + 10
        End If
      Next
    End Sub

  End Class
End Namespace
