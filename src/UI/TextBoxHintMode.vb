Namespace UI
    ''' <summary>
    ''' Specifies how hints should be shown.
    ''' </summary>
    Public Enum TextBoxHintMode
        ''' <summary>
        ''' Specifies that the hint should always be shown if the text is empty, even when the control is focused.
        ''' </summary>
        None
        ''' <summary>
        ''' Specifies that the hint should be shown when the control is not focused and the text is empty.
        ''' </summary>
        Normal
        ''' <summary>
        ''' Specifies that the hint should be shown when the control is not focused and the mouse is hovering and the text is empty.
        ''' </summary>
        Hover
    End Enum
End Namespace
