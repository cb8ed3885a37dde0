' Pairs a display text with a typed value so a ComboBox shows the text, through ToString, while
' code works with the value. Shared helpers select an item by value, read the selected value, and
' build one bag per enum member.
Namespace UI
'' <summary>
'' Used for data-bound controls, for such as ComboBox.
'' </summary>
Public Class ListBag(Of T)
#Region "Public Methods"
  Public Sub New(ByVal text As String, ByVal value As T)
    Me.Text = text
    Me.Value = value
  End Sub
#End Region

#Region " Public Properties "

  Public Property Text() As String
    Get
      Return TextValue
    End Get
    Set(ByVal value As String)
      TextValue = value
    End Set
  End Property
  Private TextValue As String

  Public Property Value() As T
    Get
      Return ValueValue
    End Get
    Set(ByVal value As T)
      ValueValue = value
    End Set
  End Property
  Private ValueValue As T

#End Region

#Region " Public Shared Methods "
  Public Shared Sub SelectItem(ByVal cb As ComboBox, ByVal value As T)
    Dim LB As ListBag(Of T) = Nothing
    For Each o As ListBag(Of T) In cb.Items
      ' The loop never stops early, so when several bags share a value the last one is selected.
      ' If none matches, the current selection stays. Every item must be a ListBag(Of T).
      If o.Value.Equals(value) Then
        LB = o
      End If
    Next
    If Not LB Is Nothing Then
      cb.SelectedItem = LB
    End If
  End Sub
  Public Shared Function GetValue(ByVal cb As ComboBox) As T
    Return CType(cb.SelectedItem, ListBag(Of T)).Value
  End Function
  Public Shared Function GetBagsForEnumType() As ListBag(Of T)()
    Dim list As New List(Of ListBag(Of T))
    ' T must be an enum type or GetValues throws. Each text comes from
    ' DisplayInfoAttribute.GetValueForEnum, in GetValues order.
    For Each e As T In [Enum].GetValues(GetType(T))
      list.Add(New ListBag(Of T)(Teldelix.ComponentModel.DisplayInfoAttribute.GetValueForEnum(Of T)(e), e))
    Next
    Return list.ToArray
  End Function
#End Region

#Region " Protected Property Overrides "
  Public Overrides Function ToString() As String
    Return Text
  End Function
#End Region

End Class
End Namespace
