' Declares interop layouts for Win32 calls: a rectangle, the shell file-info record that
' SHGetFileInfo fills for Win32Help's icon getters, and notification structures nested so one
' message pointer can be read at each level; plus callback delegates.
Imports System.Runtime.InteropServices

Namespace Win32

#Region "RECT structure"

    <StructLayout(LayoutKind.Sequential)> _
    Public Structure RECT

        Public left As Integer
        Public top As Integer
        Public right As Integer
        Public bottom As Integer

    End Structure

#End Region

#Region "SHFILEINFO structure"

    ''' <summary>
    ''' Filled by SHGetFileInfo. The strings follow the DllImport's CharSet, so both use Auto.
    ''' </summary>
    <StructLayout(LayoutKind.Sequential, CharSet:=CharSet.Auto)> _
    Public Structure SHFILEINFO
        Public hIcon As IntPtr
        Public iIcon As Integer
        Public dwAttributes As Integer
        ''' <summary>
        ''' ByValTStr keeps a fixed inline buffer of 260 characters; longer text is cut to fit.
        ''' </summary>
        <MarshalAs(UnmanagedType.ByValTStr, SizeConst:=260)> _
        Public szDisplayName As String
        <MarshalAs(UnmanagedType.ByValTStr, SizeConst:=80)> _
        Public szTypeName As String
    End Structure

#End Region

#Region "Delegate NativeCallbackHandler"

    Public Delegate Function NativeCallbackHandler(ByVal handle As IntPtr, ByVal parameter As Integer) As Boolean

#End Region

    ''' <summary>
    ''' Leads NMCUSTOMDRAW, which in turn leads NMLVCUSTOMDRAW, so code read here picks the NM
    ''' value, e.g. NM.CUSTOMDRAW (-12).
    ''' </summary>
    Public Structure NMHDR
        Public hwndFrom As IntPtr
        Public idFrom As IntPtr
        Public code As System.Int32
    End Structure

    Public Structure NMCUSTOMDRAW
        Public hdr As NMHDR
        Public dwDrawStage As IntPtr
        Public hdc As IntPtr
        Public rc As RECT
        Public dwItemSpec As IntPtr
        Public uItemState As UInt32
        Public lItemlParam As IntPtr
    End Structure

    Public Structure NMLVCUSTOMDRAW
        Public nmcd As NMCUSTOMDRAW
        Public clrText As System.Int32
        Public clrTextBk As System.Int32
        Public iSubItem As System.Int32
    End Structure
End Namespace

Namespace UI

#Region "Subclassing"

    ''' <summary>
    ''' Both parameters are ByRef, so a handler can change the message and set cancel for its
    ''' caller.
    ''' </summary>
    Public Delegate Sub MessageDispatchCallback(ByRef m As Message, ByRef cancel As Boolean)

#End Region

End Namespace
