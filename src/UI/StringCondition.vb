Imports Teldelix.ComponentModel

Namespace UI
    ''' <summary>
    ''' Specifies how to compare string.
    ''' </summary>
    Public Enum StringCondition
        ''' <summary>
        ''' Specifies that two strings should be equal.
        ''' </summary>
        [Is]
        ''' <summary>
        ''' Specifies that two strings should not be equal.
        ''' </summary>
        <DisplayInfo("Is Not")>
        [IsNot]
        ''' <summary>
        ''' Specifies that a string should contain another.
        ''' </summary>
        Contains
        ''' <summary>
        ''' Specifies that a string should not contain another.
        ''' </summary>
        <DisplayInfo("Contains Not")>
        DoesntContain
    End Enum
End Namespace
