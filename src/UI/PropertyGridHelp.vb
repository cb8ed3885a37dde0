' Moves a PropertyGrid's splitter to x by calling MoveSplitterTo on its internal gridView through
' Reflector.
Imports Teldelix.ComponentModel
Namespace UI
  Public Class PropertyGridHelp

    Public Shared Sub MoveSplitter(ByVal propertyGrid As PropertyGrid, ByVal x As Integer)
      Dim a As New Reflector(propertyGrid, GetType(PropertyGrid))
      a("gridView")("MoveSplitterTo", x).Call()
    End Sub

  End Class
End Namespace
