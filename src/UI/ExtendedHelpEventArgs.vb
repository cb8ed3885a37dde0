' Carries a help request's mouse position to the base class and adds a title, text and topic that
' help handlers can set and read back. Only the title setter changes what it stores, trimming
' decoration from captions.
Namespace UI
Public Class ExtendedHelpEventArgs
  Inherits HelpEventArgs
#Region "New Methods"

  Public Sub New(ByVal mousePos As Point)
    MyBase.New(mousePos)
  End Sub

#End Region

#Region "New Properties"

  Public Property HelpTitle() As String
    Get
      Return HelpTitleValue
    End Get
    Set(ByVal value As String)
      HelpTitleValue = value
      ' Nothing is stored unchanged. The checks run in order, so "  Save as...:" becomes "Save
      ' as...": the leading spaces go, the dots test fails while the colon is last, and then the
      ' colon goes.
      If Not HelpTitleValue Is Nothing Then
        '' Get rid of leading and trailing garbage
        If HelpTitleValue.StartsWith(" ") Then
          HelpTitleValue = HelpTitleValue.TrimStart(" "c)
        End If
        If HelpTitleValue.EndsWith("...") Then
          HelpTitleValue = HelpTitleValue.TrimEnd("."c)
        End If
        If HelpTitleValue.EndsWith(":") Then
          HelpTitleValue = HelpTitleValue.TrimEnd(":"c)
        End If
      End If
    End Set
  End Property
  Private HelpTitleValue As String

  Public Property HelpText() As String
    Get
      Return HelpTextValue
    End Get
    Set(ByVal value As String)
      HelpTextValue = value
    End Set
  End Property
  Private HelpTextValue As String

  Public Property HelpTopic() As String
    Get
      Return HelpTopicValue
    End Get
    Set(ByVal value As String)
      HelpTopicValue = value
    End Set
  End Property
  Private HelpTopicValue As String

#End Region

End Class
End Namespace
