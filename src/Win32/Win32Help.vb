Namespace Win32
    Public Class Win32Help
        ''' <summary>
        ''' Gets a volume's free space in megabytes.
        ''' </summary>
        ''' <param name="rootDir">The root directory of the volume to get free space from.</param>
        Public Shared Function GetFreeSpaceMB(ByVal rootDir As String) As Integer
            ' Only the first output of the call is used; the other two are discarded.
            Dim dummy As Long
            Dim returnvalue As Long
            NativeFunctions.GetDiskFreeSpaceEx(rootDir, returnvalue, 0L, dummy)
            ' Bytes are divided as Double and rounded to Integer, e.g. 5,368,709,120 / 1024 / 1024
            ' = 5120.
            GetFreeSpaceMB = returnvalue / 1024 / 1024
        End Function

        ''' <summary>
        ''' Gets a pointer to an extracted file's small icon.
        ''' </summary>
        ''' <param name="path">The path of the file.</param>
        ''' <returns>Returns a pointer you can encapsulate into a SysImageList.</returns>
        Public Shared Function GetSmallIconPtr(ByVal path As String) As IntPtr
            Dim Temp As New Win32.SHFILEINFO

            ' SHGFI.ICON makes the shell fill hIcon. The caller owns that icon handle and must
            ' destroy it when done.
            Win32.NativeFunctions.SHGetFileInfo(path, 0, Temp, Runtime.InteropServices.Marshal.SizeOf(Temp), Win32.SHGFI.ICON Or Win32.SHGFI.SMALLICON)

            GetSmallIconPtr = Temp.hIcon
        End Function

        ''' <summary>
        ''' Gets a pointer to an extracted file's large icon.
        ''' </summary>
        ''' <param name="path">The path of the file.</param>
        ''' <returns>Returns a pointer you can encapsulate into a SysImageList.</returns>
        Public Shared Function GetLargeIconPtr(ByVal path As String) As IntPtr
            Dim Temp As New Win32.SHFILEINFO

            Win32.NativeFunctions.SHGetFileInfo(path, 0, Temp, Runtime.InteropServices.Marshal.SizeOf(Temp), Win32.SHGFI.ICON Or Win32.SHGFI.LARGEICON)

            GetLargeIconPtr = Temp.hIcon
        End Function

        Public Shared Function IsConnectedToInternet() As Boolean
            Dim Description As Integer
            ' The second argument is reserved and must be 0. Description receives connection flags
            ' that are ignored here.
            Return Win32.NativeFunctions.InternetGetConnectedState(Description, 0)
        End Function

        ''' <summary>
        ''' Gets a volume's free space in gigabytes.
        ''' </summary>
        ''' <param name="rootDir">The root directory of the volume to get free space from.</param>
        Public Shared Function GetFreeSpaceGB(ByVal rootDir As String) As Integer
            ' This divides an already rounded MB value and rounds again to nearest even, e.g. 1536
            ' MB gives 1.5, which becomes 2 GB.
            GetFreeSpaceGB = GetFreeSpaceMB(rootDir) / 1024
        End Function

        Public Shared Function GetVolumeName(ByVal rootDirectory As String) As String
            ' Each buffer's Capacity is passed as its length, bounding what the native call may
            ' write.
            Dim VolumeName As New Text.StringBuilder(256)
            Dim FileSystemName As New Text.StringBuilder(256)
            Win32.NativeFunctions.GetVolumeInformation(rootDirectory, VolumeName, VolumeName.Capacity, Nothing, Nothing, Nothing, FileSystemName, FileSystemName.Capacity)
            Return VolumeName.ToString
        End Function

    End Class
End Namespace
