Imports Teldelix.ComponentModel

Namespace UI
    ''' <summary>
    ''' Specifies how two integers should be compared.
    ''' </summary>
    Public Enum IntCondition
        ''' <summary>
        ''' Specifies that two integers should be equal.
        ''' </summary>
        [Is]
        ''' <summary>
        ''' Specifies that two integers should not be equal.
        ''' </summary>
        <DisplayInfo("Is Not")>
        [IsNot]
        ''' <summary>
        ''' Specifies that an integer should be higher than another.
        ''' </summary>
        <DisplayInfo("Is Higher Than")>
        IsHigherThan
        ''' <summary>
        ''' Specifies that an integer should be lower than another.
        ''' </summary>
        <DisplayInfo("Is Lower Than")>
        IsLowerThan
    End Enum
End Namespace
