Imports Teldelix.ComponentModel

Namespace UI
    ''' <summary>
    ''' Specifies conditions tied to booleans.
    ''' </summary>
    Public Enum BoolCondition
        ''' <summary>
        ''' The condition is true.
        ''' </summary>
        [Is]
        ''' <summary>
        ''' The condition is false.
        ''' </summary>
        <DisplayInfo("Is Not")>
        [IsNot]
    End Enum
End Namespace
