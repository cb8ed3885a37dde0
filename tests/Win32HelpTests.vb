Imports System.Net.NetworkInformation
Imports System.Runtime.InteropServices
Imports Teldelix.Win32

''' <summary>
''' Win32Help under Mono runs on the stand-in in stubs/win32, mapped in by Teldelix.dll.config.
''' </summary>
Public Class Win32HelpTests
    <Fact>
    Public Sub GetFreeSpace_AgreesWithDriveInfo()
        Dim mb = Win32Help.GetFreeSpaceMB("/")
        ' A margin of 5 MB on each side allows free space to change between the calls.
        Assert.InRange(mb, New DriveInfo("/").AvailableFreeSpace / 1024 / 1024 - 5, New DriveInfo("/").AvailableFreeSpace / 1024 / 1024 + 5)
        ' The GB value equals the MB value divided by 1024 and rounded by CInt, so 5120 MB gives
        ' 5.
        Assert.Equal(CInt(Win32Help.GetFreeSpaceMB("/") / 1024), Win32Help.GetFreeSpaceGB("/"))
    End Sub

    <Fact>
    Public Sub GetVolumeName_NamesTheMountOfThePath()
        ' A line of /proc/mounts starts with the device and then the mount point. The last mount
        ' on "/" is the one in effect, and its device is the expected name.
        Dim root = File.ReadAllLines("/proc/mounts").Select(Function(l) l.Split(" "c)).Last(Function(f) f(1) = "/")
        Assert.Equal(root(0), Win32Help.GetVolumeName("/"))
    End Sub

    <Fact>
    Public Sub GetIconPtr_GivesSmallAndLargeIconsForAnExistingFileOnly()
        Dim existing = Path.GetTempFileName
        Assert.NotEqual(IntPtr.Zero, Win32Help.GetSmallIconPtr(existing))
        ' The small and large icon handles must differ.
        Assert.NotEqual(Win32Help.GetSmallIconPtr(existing), Win32Help.GetLargeIconPtr(existing))
        ' A path that does not exist gives IntPtr.Zero.
        Assert.Equal(IntPtr.Zero, Win32Help.GetLargeIconPtr(existing & ".missing"))
    End Sub

    <Fact>
    Public Sub IsConnectedToInternet_FollowsTheNetworkInterfaces()
        ' Connected means that at least one non-loopback interface is up.
        Dim up = NetworkInterface.GetAllNetworkInterfaces.Any(Function(n) n.NetworkInterfaceType <> NetworkInterfaceType.Loopback AndAlso n.OperationalStatus = OperationalStatus.Up)
        Assert.Equal(up, Win32Help.IsConnectedToInternet)
    End Sub
    <Fact>
    Public Sub NMLVCUSTOMDRAW_ReadsTheDrawStageAndDcOfANativeNotification()
        ' Natively NMHDR holds two pointer-sized fields and the code, so the draw stage follows at
        ' three pointers and the device context at four.
        Dim size = Marshal.SizeOf(GetType(NMLVCUSTOMDRAW))
        Dim native = Marshal.AllocHGlobal(size)
        ' Zeroing the whole buffer leaves every field not written below reading as 0.
        Marshal.Copy(New Byte(size - 1) {}, 0, native, size)
        Marshal.WriteInt32(native, 3 * IntPtr.Size, 1)
        Marshal.WriteIntPtr(native, 4 * IntPtr.Size, New IntPtr(&H1234))
        Dim cd = CType(Marshal.PtrToStructure(native, GetType(NMLVCUSTOMDRAW)), NMLVCUSTOMDRAW)
        ' The buffer can be freed here because the values were already copied into cd.
        Marshal.FreeHGlobal(native)
        Assert.Equal(New IntPtr(1), cd.nmcd.dwDrawStage)
        Assert.Equal(New IntPtr(&H1234), cd.nmcd.hdc)
    End Sub
End Class
