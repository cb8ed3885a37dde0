''' <summary>
''' What language to use for wrapped script snippets inside scripts.
''' </summary>
Public Enum WindowsScriptLanguage
    ''' <summary>
    ''' VBScript has value 0, so it is the default when unset.
    ''' </summary>
    VBScript
    JScript
End Enum
