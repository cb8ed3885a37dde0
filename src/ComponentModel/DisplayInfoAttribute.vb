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
            Dim name As String = value.ToString
            Dim field = GetType(T).GetField(name)
            If Not field Is Nothing Then
                For Each a As DisplayInfoAttribute In field.GetCustomAttributes(GetType(DisplayInfoAttribute), False)
                    Return a.Text
                Next
            End If
            Return name
        End Function
    End Class
End Namespace
