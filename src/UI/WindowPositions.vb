' Remembers form placement in three dictionaries keyed by form name plus type full name. Save and
' Restore take a Mode bit set that chooses among position, size and window state, and the
' one-argument overloads handle all three. Position and size are recorded only while the form is
' in the normal state, so a maximized form keeps its last normal bounds.
Namespace UI
<Serializable()> _
Public Class WindowPositions

  Public Sub New()

  End Sub

  ' Dictionaries and key to store values by type and name.
  Private Sizes As New Generic.Dictionary(Of String, Size)
  Private Positions As New Generic.Dictionary(Of String, Point)
  Private WindowStates As New Generic.Dictionary(Of String, FormWindowState)

  ''' <summary>
  ''' Flags combine with Or. For example, Position Or Size is 1 + 4 = 5, which handles both and
  ''' leaves window state untouched.
  ''' </summary>
  Public Enum Mode As Integer
    Position = 1 << 0
    WindowState = 1 << 1
    Size = 1 << 2
  End Enum

  ''' <summary>
  ''' Saves Properties
  ''' </summary>
  Public Sub Save(ByVal f As Form, ByVal m As Mode)
    If (m And Mode.Position) = Mode.Position Then
      SavePosition(f)
    End If
    If (m And Mode.Size) = Mode.Size Then
      SaveSize(f)
    End If
    If (m And Mode.WindowState) = Mode.WindowState Then
      SaveWindowState(f)
    End If
  End Sub
  Public Sub Save(ByVal f As Form)
    Save(f, Mode.Position Or Mode.Size Or Mode.WindowState)
  End Sub

  Private Sub SavePosition(ByVal f As Form)
    If f.WindowState = FormWindowState.Normal Then
        ' Save Standard Properties
        Positions(GetKey(f)) = f.Location
    End If
  End Sub
  Private Sub SaveSize(ByVal f As Form)
    If f.WindowState = FormWindowState.Normal Then
        ' Save Standard Properties
        Sizes(GetKey(f)) = f.Size
    End If
  End Sub
  Private Sub SaveWindowState(ByVal f As Form)
    WindowStates(GetKey(f)) = f.WindowState
  End Sub

  ''' <summary>
  ''' The start position is always switched to manual, so a form with no saved entry still opens at
  ''' 150,100 rather than where Windows would place it.
  ''' </summary>
  Private Sub RestorePosition(ByVal f As Form)
      ' Restore Standard Properties
      f.StartPosition = FormStartPosition.Manual

      If Positions.ContainsKey(GetKey(f)) Then
          ' A saved coordinate more than 100 pixels past the working area's far edge minus 100 is
          ' reset. For example, on a 1920-wide area the limit is 1820, so X = 1850 becomes 150. Y
          ' is checked against the height the same way.
          Dim setTo As Point = Positions(GetKey(f))
          ' Work around MDI form alignment
          If setTo.X > SystemInformation.WorkingArea.Width - 100 Then
              setTo.X = 150
          End If
          If setTo.Y > SystemInformation.WorkingArea.Height - 100 Then
              setTo.Y = 100
          End If
          f.Location = setTo
      Else
          ' Doesn't exist. Use default
          f.Left = 150
          f.Top = 100
      End If
  End Sub
  Private Sub RestoreSize(ByVal f As Form)
    If Sizes.ContainsKey(GetKey(f)) Then
      f.Size = Sizes(GetKey(f))
    End If
  End Sub
  Private Sub RestoreWindowState(ByVal f As Form)
    If WindowStates.ContainsKey(GetKey(f)) Then
      f.WindowState = WindowStates(GetKey(f))
    End If
  End Sub

  Public Sub Restore(ByVal f As Form, ByVal m As Mode)
    If (m And Mode.Position) = Mode.Position Then
      RestorePosition(f)
    End If
    If (m And Mode.Size) = Mode.Size Then
      RestoreSize(f)
    End If
    If (m And Mode.WindowState) = Mode.WindowState Then
      RestoreWindowState(f)
    End If
  End Sub
  Public Sub Restore(ByVal f As Form)
    Restore(f, Mode.Position Or Mode.Size Or Mode.WindowState)
  End Sub

  Private Function GetKey(ByVal f As Form) As String
    Return f.Name + f.GetType.FullName
  End Function
End Class
End Namespace
