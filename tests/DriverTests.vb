Imports System.IO

Public Class DriverTests
    Inherits JobTest

    <Fact>
    Public Sub InstallRunsTheInstallerAndSwapsTheDriverLinks()
        Dim window As InstallXL = OpenWindow()
        ' The installer is found in the program folder that JobTest made current, and it records
        ' casat3 with an Enum Count of 1.
        ClickLink(window, window.InstallAudioDriverLLbl)

        Assert.True(Support.HelperFunctions.IsLanraLorDriverInstalled())
        Assert.False(window.InstallAudioDriverLLbl.Enabled)
        Assert.True(window.UninstallAudioDriverLLbl.Enabled)
    End Sub

    <Fact>
    Public Sub UninstallRemovesTheDriverAndAsksForARestart()
        ' A Count of 1 makes the new window treat the driver as installed, so its uninstall link
        ' starts enabled.
        SetDriverDeviceCount(1)
        Dim window As InstallXL = OpenWindow()

        Assert.True(ClosesMessageBox("Driver Uninstalled", Sub() ClickLink(window, window.UninstallAudioDriverLLbl)))
        Assert.False(KeyExists("casat3"))
        Assert.True(window.InstallAudioDriverLLbl.Enabled)
        Assert.False(window.UninstallAudioDriverLLbl.Enabled)
    End Sub

    <Fact>
    Public Sub AMissingInstallerIsAFileCopyError()
        ' A new, empty folder as current directory leaves no installer to copy; JobTest's Dispose
        ' puts the old directory back.
        Environment.CurrentDirectory = Directory.CreateDirectory(Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())).FullName
        Dim window As InstallXL = OpenWindow()

        Assert.True(ClosesMessageBox("File Copy Error", Sub() ClickLink(window, window.InstallAudioDriverLLbl)))
        Assert.True(window.IsDisposed)
        Assert.False(KeyExists("casat3"))
    End Sub

End Class
