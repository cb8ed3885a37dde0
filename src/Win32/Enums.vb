' Groups Win32 constants into enums named after their API prefixes: window styles, show and system
' commands, shell icon flags, drive kinds, hotkey modifiers, and notification and custom-draw
' codes. Many members are bits meant to be combined with Or and tested with And. Several enums
' hold duplicate values, so ToString of such a value may return either name.
Namespace Win32

#Region "Window Styles enumeration"

    ''' <summary>
    ''' Holds both normal and EX_ extended styles, whose bits overlap (EX_DLGMODALFRAME and
    ''' ACTIVECAPTION are both &amp;H1), so a value only makes sense with the style field it came
    ''' from.
    ''' </summary>
    Public Enum WS As UInteger
        ACTIVECAPTION = &H1
        BORDER = &H800000
        CAPTION = &HC00000
        CHILD = &H40000000
        CHILDWINDOW = &H40000000
        CLIPCHILDREN = &H2000000
        CLIPSIBLINGS = &H4000000
        DISABLED = &H8000000
        DLGFRAME = &H400000
        EX_ACCEPTFILES = &H10
        EX_APPWINDOW = &H40000
        EX_CLIENTEDGE = &H200
        EX_CONTEXTHELP = &H400
        EX_CONTROLPARENT = &H10000
        EX_DLGMODALFRAME = &H1
        EX_LAYERED = &H80000
        EX_LAYOUTRTL = &H400000
        ''' <summary>
        ''' Zero members such as EX_LEFT are defaults: And against them is always 0, so test for the
        ''' opposite bit instead.
        ''' </summary>
        EX_LEFT = &H0
        EX_LEFTSCROLLBAR = &H4000
        EX_LTRREADING = &H0
        EX_MDICHILD = &H40
        EX_NOACTIVATE = &H8000000
        EX_NOINHERITLAYOUT = &H100000
        EX_NOPARENTNOTIFY = &H4
        EX_OVERLAPPEDWINDOW = &H300
        EX_PALETTEWINDOW = &H188
        EX_RIGHT = &H1000
        EX_RIGHTSCROLLBAR = &H0
        EX_RTLREADING = &H2000
        EX_STATICEDGE = &H20000
        EX_TOOLWINDOW = &H80
        EX_TOPMOST = &H8
        EX_TRANSPARENT = &H20
        EX_WINDOWEDGE = &H100
        GROUP = &H20000
        ''' <summary>
        ''' GT is GROUP &amp;H20000 Or TABSTOP &amp;H10000; those two share values with MINIMIZEBOX
        ''' and MAXIMIZEBOX.
        ''' </summary>
        GT = &H30000
        HSCROLL = &H100000
        ICONIC = &H20000000
        MAXIMIZE = &H1000000
        MAXIMIZEBOX = &H10000
        MINIMIZE = &H20000000
        MINIMIZEBOX = &H20000
        OVERLAPPED = &H0
        ''' <summary>
        ''' CAPTION, SYSMENU, THICKFRAME, MINIMIZEBOX and MAXIMIZEBOX combined: &amp;HC00000 +
        ''' &amp;H80000 + &amp;H40000 + &amp;H20000 + &amp;H10000 = &amp;HCF0000.
        ''' </summary>
        OVERLAPPEDWINDOW = &HCF0000
        SIZEBOX = &H40000
        SYSMENU = &H80000
        TABSTOP = &H10000
        THICKFRAME = &H40000
        TILED = &H0
        TILEDWINDOW = &HCF0000
        VISIBLE = &H10000000
        VSCROLL = &H200000
    End Enum

#End Region

#Region "SW enumeration"

    Public Enum SW
        HIDE = 0
        SHOW = 5
        SHOWNA = 8
        RESTORE = 9
    End Enum

#End Region

#Region "SC enumeration"

    ''' <summary>
    ''' System-command ids sit in the &amp;HF000 range; the DLG_ and MANAGER_ members are small
    ''' unrelated flags sharing values, e.g. DLG_MINIMAL_UI and MANAGER_CONNECT are both 1.
    ''' </summary>
    Public Enum SC
        ARRANGE = &HF110
        CLOSE = &HF060
        CONTEXTHELP = &HF180
        [DEFAULT] = &HF160
        DLG_FORCE_UI = &H4
        DLG_MINIMAL_UI = &H1
        DLG_NO_UI = &H2
        FLAGS = &H400
        HOTKEY = &HF150
        HSCROLL = &HF080
        ICON = &HF020
        KEYMENU = &HF100
        MANAGER_CONNECT = &H1
        MANAGER_CREATE_SERVICE = &H2
        MANAGER_ENUMERATE_SERVICE = &H4
        MANAGER_LOCK = &H8
        MANAGER_MODIFY_BOOT_CONFIG = &H20
        MANAGER_QUERY_LOCK_STATUS = &H10
        MAXIMIZE = &HF030
        MINIMIZE = &HF020
        MONITORPOWER = &HF170
        MOUSEMENU = &HF090
        MOVE = &HF010
        NEXTWINDOW = &HF040
        PREVWINDOW = &HF050
        RESTORE = &HF120
        SCREENSAVE = &HF140
        SEPARATOR = &HF00F
        [SIZE] = &HF000
        TASKLIST = &HF130
        VSCROLL = &HF070
        ZOOM = &HF030
    End Enum

#End Region

#Region "SHGFI enumeration"
    ''' <summary>
    ''' LARGEICON is 0, so ICON alone asks for the large icon; Win32Help passes ICON Or SMALLICON
    ''' (&amp;H101) for the small one.
    ''' </summary>
    Public Enum SHGFI
        ICON = &H100
        LARGEICON = &H0
        SMALLICON = &H1
    End Enum
#End Region

#Region "Drive enumeration"

    ''' <summary>
    ''' Declared out of numeric order; a default Drive value is UNKNOWN (0).
    ''' </summary>
    Public Enum Drive
        CDROM = 5
        FIXED = 3
        NO_ROOT_DIR = 1
        RAMDISK = 6
        REMOTE = 4
        REMOVABLE = 2
        UNKNOWN = 0
    End Enum

#End Region

#Region "Mod enumeration"

    Public Enum [Mod]
        CONTROL = &H2
        ALT = &H1
        WIN = &H8
    End Enum

#End Region

#Region "NM enumeration"

    ''' <summary>
    ''' Codes count down from FIRST, so CLICK is -2 and CUSTOMDRAW is -12; they are matched against
    ''' NMHDR.code.
    ''' </summary>
    Public Enum NM
        FIRST = 0               ' (-0)
        LAST = -99              ' (-99U)
        OUTOFMEMORY = FIRST - 1 ' (-1)
        CLICK = FIRST - 2
        DBLCLK = FIRST - 3
        [RETURN] = FIRST - 4
        RCLICK = FIRST - 5
        RDBLCLK = FIRST - 6
        SETFOCUS = FIRST - 7
        KILLFOCUS = FIRST - 8
        CUSTOMDRAW = FIRST - 12
        HOVER = FIRST - 13
    End Enum

#End Region

#Region "CDRF Enumeration"

    Public Enum CDRF
        DODEFAULT = &H0
        NEWFONT = &H2
        SKIPDEFAULT = &H4
        NOTIFYPOSTPAINT = &H10
        NOTIFYITEMDRAW = &H20
        NOTIFYSUBITEMDRAW = &H20
        NOTIFYPOSTERASE = &H40
    End Enum

#End Region

#Region "CDDS Enumeration"

    ''' <summary>
    ''' A draw stage is ITEM Or a paint step, e.g. ITEMPREPAINT = &amp;H10001; sub-item stages also
    ''' carry SUBITEM, giving &amp;H30001.
    ''' </summary>
    Public Enum CDDS
        PREPAINT = &H1
        POSTPAINT = &H2
        PREERASE = &H3
        POSTERASE = &H4
        ITEM = &H10000
        ITEMPREPAINT = (ITEM Or PREPAINT)
        ITEMPOSTPAINT = (ITEM Or POSTPAINT)
        ITEMPREERASE = (ITEM Or PREERASE)
        ITEMPOSTERASE = (ITEM Or POSTERASE)
        SUBITEM = &H20000
    End Enum

#End Region

#Region "CDIS Enumeration"

    ''' <summary>
    ''' Bits of NMCUSTOMDRAW.uItemState, tested with And.
    ''' </summary>
    Public Enum CDIS
        SELECTED = &H1
        FOCUS = &H10
    End Enum

#End Region

End Namespace
