' Declares P/Invoke entry points into user32, shell32, kernel32 and wininet for managed callers.
' The class holds no state. Every member is an empty shared function whose call the runtime binds
' to the named native export. With CharSet.Auto, strings and StringBuilder buffers are marshalled
' as Unicode on current Windows.
Imports System.Runtime.InteropServices
Imports System.Text
Namespace Win32
Public Class NativeFunctions

  <DllImport("user32.dll", EntryPoint:="GetForegroundWindow")> _
  Public Shared Function GetForegroundWindow() As IntPtr
  End Function

  ''' <summary>
  ''' RegisterHotKey and UnregisterHotKey are matched by hWnd and id, so the same id must be passed
  ''' to unregister. The hotkey arrives as a message to that window.
  ''' </summary>
  <DllImport("user32.dll", EntryPoint:="RegisterHotKey")> _
  Public Shared Function RegisterHotKey(ByVal hWnd As IntPtr, ByVal id As Integer, ByVal fsModifiers As Integer, ByVal vk As Integer) As Boolean
  End Function
  <DllImport("user32.dll", EntryPoint:="UnregisterHotKey")> _
  Public Shared Function UnregisterHotKey(ByVal hWnd As IntPtr, ByVal id As Integer) As Boolean
  End Function

  <DllImport("user32.dll", EntryPoint:="SetWindowText", CharSet:=CharSet.Auto)> _
  Public Shared Function SetWindowText(ByVal hWnd As IntPtr, ByVal lpString As String) As Boolean
  End Function

  <DllImport("shell32.dll", CharSet:=CharSet.Auto)> _
  Public Shared Function SHGetFileInfo(ByVal pszPath As String, ByVal dwFileAttributes As Integer, _
    ByRef psfi As SHFILEINFO, ByVal cbSizeFileInfo As Integer, ByVal uFlags As Integer) As IntPtr
  End Function

  ''' <summary>
  ''' Both StringBuilder buffers must already have the capacities passed as nVolumeNameSize and
  ''' nFileSystemNameSize. The serial number and flags come back through the ByRef integers.
  ''' </summary>
  <DllImport("kernel32.dll", CharSet:=CharSet.Auto)> _
  Public Shared Function GetVolumeInformation(ByVal lpRootPathName As String, ByVal lpVolumeNameBuffer As StringBuilder, _
    ByVal nVolumeNameSize As Integer, ByRef lpVolumeSerialNumber As Integer, ByRef lpMaximumComponentLength As Integer, _
    ByRef lpFileSystemFlags As Integer, ByVal lpFileSystemNameBuffer As StringBuilder, ByVal nFileSystemNameSize As Integer) As Boolean
  End Function
  ''' <summary>
  ''' Returns nonzero on success, and the three byte counts come back through the ByRef Long values.
  ''' </summary>
  <DllImport("kernel32.dll", CharSet:=CharSet.Auto)> _
  Public Shared Function GetDiskFreeSpaceEx(ByVal lpDirectoryName As String, _
      ByRef lpFreeBytesAvailableToCaller As Long, ByRef lpTotalNumberOfBytes As Long, _
      ByRef lpTotalNumberOfFreeBytes As Long) As Integer
  End Function

  ''' <summary>
  ''' nMaxCount is the buffer capacity including the terminating null. The result is the number of
  ''' characters copied, which is zero on failure or for an empty title.
  ''' </summary>
  <DllImport("user32.dll", CharSet:=CharSet.Auto)> _
  Public Shared Function GetWindowText(ByVal hWnd As IntPtr, ByVal lpString As Text.StringBuilder, ByVal nMaxCount As Integer) As Integer
  End Function

  <DllImport("user32.dll", EntryPoint:="ShowWindow")> _
  Public Shared Function ShowWindow(ByVal handle As IntPtr, ByVal nCmdShow As Teldelix.Win32.SW) As Integer
  End Function

  <DllImport("user32.dll", EntryPoint:="SetForegroundWindow")> _
  Public Shared Function SetForegroundWindow(ByVal handle As IntPtr) As Boolean
  End Function

  <DllImport("user32.dll", EntryPoint:="EnumWindows")> _
  Public Shared Function EnumWindows(ByVal ewp As Teldelix.Win32.NativeCallbackHandler, ByVal lParam As IntPtr) As Boolean
  End Function

  <DllImport("user32.dll", EntryPoint:="EnumChildWindows")> _
  Public Shared Function EnumChildWindows(ByVal hwndParent As IntPtr, ByVal lpEnumProc As Teldelix.Win32.NativeCallbackHandler, ByVal parameter As IntPtr) As Boolean
  End Function

  ''' <summary>
  ''' SendMessage waits for the target window to process the message and returns its result.
  ''' PostMessage only queues the message and returns at once.
  ''' </summary>
  <DllImport("user32.dll", CharSet:=CharSet.Auto)> _
  Public Shared Function SendMessage(ByVal handle As IntPtr, ByVal message As Integer, ByVal wParam As IntPtr, ByVal lParam As IntPtr) As Integer
  End Function

  <DllImport("user32.dll", CharSet:=CharSet.Auto)> _
  Public Shared Function PostMessage(ByVal hwnd As IntPtr, ByVal wMsg As Integer, ByVal wParam As IntPtr, ByVal lParam As IntPtr) As Integer
  End Function

  <DllImport("wininet.dll")> _
  Public Shared Function InternetGetConnectedState(ByRef description As Integer, ByVal reservedValue As Integer) As Boolean
  End Function
End Class
End Namespace
