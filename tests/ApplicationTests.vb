Imports System.IO

Public Class ApplicationTests
    Inherits JobTest

    Private Const SetupObject As String = "lanralor-public/applications/release4/setup.exe"
    ''' <summary>
    ''' The setup file kept in the test program's storage folder; InstallDownloadsAndRunsTheSetup
    ''' copies it into the temporary storage, and UninstallRunsUninstallCmdAndDisablesItsLink runs
    ''' it directly to install the application.
    ''' </summary>
    Private Shared ReadOnly SetupStandIn As String = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "storage", SetupObject)
    ''' <summary>
    ''' Read while the test object is built, before New replaces the setting, so Dispose can put
    ''' back the caller's value.
    ''' </summary>
    Private ReadOnly savedSetting As String = Environment.GetEnvironmentVariable("CLOUD_STORAGE_URL")
    Private ReadOnly storage As String = Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())

    Public Sub New()
        Directory.CreateDirectory(storage)
        Environment.SetEnvironmentVariable("CLOUD_STORAGE_URL", New Uri(storage & "/").AbsoluteUri)
    End Sub

    Public Overrides Sub Dispose()
        Environment.SetEnvironmentVariable("CLOUD_STORAGE_URL", savedSetting)
        Directory.Delete(storage, True)
        MyBase.Dispose()
    End Sub

    <Fact>
    Public Sub InstallDownloadsAndRunsTheSetup()
        Dim setup As String = Path.Combine(storage, SetupObject)
        Directory.CreateDirectory(Path.GetDirectoryName(setup))
        File.Copy(SetupStandIn, setup)
        Dim window As InstallXL = OpenWindow()
        Dim progress As DownloadFileDialog = Global.InstallCD.My.MyProject.Forms.DownloadFileDialog
        Dim shownText As String = Nothing
        Dim closedAt As Integer = -1
        ' Keeps only the text seen on the first visibility change, when the dialog appears, and
        ' not the change when it hides.
        AddHandler progress.VisibleChanged, Sub() If shownText Is Nothing Then shownText = progress.DownloadLbl.Text
        AddHandler progress.FormClosed, Sub() closedAt = progress.DownloadPB.Value

        ClickLink(window, window.InstallLanraLorLLbl)

        ' The downloaded setup must land byte for byte in Temp\LanraLorSetup.exe.
        Assert.Equal(File.ReadAllBytes(setup), File.ReadAllBytes(Path.Combine(Path.GetTempPath(), "LanraLorSetup.exe")))
        Assert.Equal("Downloading: LanraLor4 Installation Program", shownText)
        Assert.Equal(100, closedAt)
        Assert.True(KeyExists("LanraLorSvc"))
        Assert.True(window.UninstallLanraLorLLbl.Enabled)
    End Sub

    <Fact>
    Public Sub AMissingSetupIsADownloadErrorAndRunsNothing()
        Dim window As InstallXL = OpenWindow()

        ' Storage is left empty here, so the download fails; the error box must appear and the
        ' window must end up disposed.
        Assert.True(ClosesMessageBox("Download Error", Sub() ClickLink(window, window.InstallLanraLorLLbl)))
        Assert.True(window.IsDisposed)
        Assert.False(KeyExists("LanraLorSvc"))
    End Sub

    <Fact>
    Public Sub UninstallRunsUninstallCmdAndDisablesItsLink()
        ' Installs first and waits for it to finish, so the window's load already sees the service
        ' and Uninstall.cmd.
        Process.Start(SetupStandIn).WaitForExit()
        Dim window As InstallXL = OpenWindow()
        Assert.True(window.UninstallLanraLorLLbl.Enabled)

        ClickLink(window, window.UninstallLanraLorLLbl)

        Assert.False(KeyExists("LanraLorSvc"))
        Assert.False(Directory.Exists(ApplicationFolder))
        Assert.False(window.UninstallLanraLorLLbl.Enabled)
    End Sub

    <Fact>
    Public Sub AMissingUninstallCmdIsReported()
        Dim window As InstallXL = OpenWindow()

        Assert.True(ClosesMessageBox("Unable to uninstall LanraLor", Sub() ClickLink(window, window.UninstallLanraLorLLbl)))
    End Sub

End Class
