' Lists message icon kinds, with Auto and None after four fixed icons.
Namespace UI
    Public Enum MsgIcon
        [Error]
        Warning
        Question
        Info
        Auto
        None
    End Enum
End Namespace
