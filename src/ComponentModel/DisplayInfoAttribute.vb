Namespace ComponentModel
    ''' <summary>
    ''' Gives an enum member the text that is shown for it, such as "Is Not" for IsNot.
    ''' </summary>
    <AttributeUsage(AttributeTargets.Field)> _
    Public Class DisplayInfoAttribute
        Inherits Attribute

        Public Sub New(ByVal text As String)
            TextValue = text
        End Sub

        Private TextValue As String
        Public ReadOnly Property Text() As String
            Get
                Return TextValue
            End Get
        End Property

        ''' <summary>
        ''' Returns the DisplayInfo text of an enum value, or the member's own name where it has none.
        ''' </summary>
        Public Shared Function GetValueForEnum(Of T)(ByVal value As T) As String
            Dim info = CType(Attribute.GetCustomAttribute(GetType(T).GetField(value.ToString), GetType(DisplayInfoAttribute)), DisplayInfoAttribute)
            If info Is Nothing Then Return value.ToString
            Return info.Text
        End Function
    End Class
End Namespace
