' Lists drop-down glyph placements: None, Center, Left or Right.
Namespace UI
    Public Enum DropDownGlyphMode
        None
        Center
        Left
        Right
    End Enum
End Namespace
