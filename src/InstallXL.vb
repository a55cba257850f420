Imports System
Imports System.IO
Imports System.ServiceProcess
Imports LanraLor.CloudStorage

Public Class InstallXL
    Enum PlatformTypeEnum
        x86 = 0
        x64 = 1
    End Enum

    ''' <summary>
    ''' Written only by InitScreen, and read there to choose which driver link is enabled.
    ''' </summary>
    Private driverLoaded As Boolean = False
    ''' <summary>
    ''' The user's temp folder, where the driver installer is copied and the setup program is
    ''' downloaded before either is run.
    ''' </summary>
    Private tmpPath As String = My.Computer.FileSystem.SpecialDirectories.Temp


    ''' <summary>
    ''' Returns False instead of throwing, after writing the exception message to Trace, so callers
    ''' only need to test the result.
    ''' </summary>
    Private Function CopyFile(ByVal SrcPath As String, ByVal DestPath As String) As Boolean
        Try
            ' Resetting attributes on an existing target first keeps a read-only leftover from an
            ' earlier copy from blocking the overwrite.
            If File.Exists(DestPath) Then
                File.SetAttributes(DestPath, FileAttributes.Normal)
            End If
            My.Computer.FileSystem.CopyFile(SrcPath, DestPath, True)
            Return True
        Catch ex As Exception
            Trace.WriteLine("File Copy exception: " & ex.Message)
        End Try
        Return False
    End Function

    ''' <summary>
    ''' Same contract as CopyFile: True on success, False after logging any exception.
    ''' </summary>
    Private Function CopyDirectory(ByVal SrcPath As String, ByVal DestPath As String) As Boolean
        Try
            If Directory.Exists(DestPath) Then
                ' Attributes are reset only on files directly in the target folder. Files in its
                ' subfolders keep theirs.
                Dim Files As String() = Directory.GetFiles(DestPath)
                For Each FilePath In Files
                    File.SetAttributes(FilePath, FileAttributes.Normal)
                Next
            End If
            My.Computer.FileSystem.CopyDirectory(SrcPath, DestPath, True)
            Return True
        Catch ex As Exception
            Trace.WriteLine("Directory Copy exception: " & ex.Message)
        End Try
        Return False
    End Function

    ''' <summary>
    ''' Loading the form sets the link states once; WaitProcessCompletion later calls InitScreen
    ''' again, so the links follow each install or uninstall.
    ''' </summary>
    Private Sub Install_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Call InitScreen()
    End Sub

    ''' <summary>
    ''' The two driver links are always set opposite to each other from the driver check, so only
    ''' one driver action is offered at a time. The LanraLor uninstall link depends only on the
    ''' service check.
    ''' </summary>
    Private Sub InitScreen()
        driverLoaded = Support.HelperFunctions.IsLanraLorDriverInstalled()
        If driverLoaded Then
            InstallAudioDriverLLbl.Enabled = False
            UninstallAudioDriverLLbl.Enabled = True
        Else
            InstallAudioDriverLLbl.Enabled = True
            UninstallAudioDriverLLbl.Enabled = False
        End If

        UninstallLanraLorLLbl.Enabled = Support.HelperFunctions.CheckServiceInstalled()
    End Sub

    Private Sub InstallAudioDriverLLbl_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles InstallAudioDriverLLbl.LinkClicked

        ' The source path is built from the process's current directory, so the "Driver
        ' Installation Files" folder must sit under whatever directory the program was started
        ' from. If the copy fails, the application is asked to exit.
        If CopyFile(My.Computer.FileSystem.CurrentDirectory & "\Driver Installation Files\LanraLorXLDriverInstallation.exe", tmpPath & "\LanraLorXLDriverInstallation.exe") = False Then
            MessageBox.Show("Unable to copy LanraLor XL driver file to temporary folder.  Please make sure you have enough disk space." & vbCrLf & "Destination Path: " & tmpPath & "\LanraLorXLDriverInstallation.exe" & vbCrLf & "Source Path: " & My.Computer.FileSystem.CurrentDirectory & "\Driver Installation Files\LanraLorXLDriverInstallation.exe", "File Copy Error", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
            Windows.Forms.Application.Exit()
        Else

            Dim proc As New Process
            With proc
                .StartInfo.FileName = tmpPath & "\LanraLorXLDriverInstallation.exe"
                .StartInfo.CreateNoWindow = False
                .StartInfo.UseShellExecute = True
                .Start()
            End With

            ' Blocks this handler until the installer exits, while still pumping UI messages. It
            ' then refreshes the link states.
            WaitProcessCompletion(proc)
            proc.Dispose()
        End If
    End Sub

    Private Sub InstallLanraLorLLbl_LinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles InstallLanraLorLLbl.LinkClicked
        Dim bContinue As Boolean = True

        ' A major version below 6 means an OS older than Windows Vista. Only there is the
        ' prerequisites dialog shown, and Cancel ends the application.
        If Environment.OSVersion.Version.Major < 6 Then
            Dim dlg As New DisplayXPpreRequisitesDlg()
            If dlg.ShowDialog() = Windows.Forms.DialogResult.Cancel Then
                ' Application.Exit does not stop this method. The flag is what keeps the download
                ' from starting after a Cancel.
                bContinue = False
                Windows.Forms.Application.Exit()
            End If
        End If

        If bContinue Then
            ' A failed download has already shown its own message through DownloadError. Exit Sub
            ' is still needed because Application.Exit returns to this code.
            If Not DownloadLanraLorInstall(tmpPath & "\LanraLorSetup.exe") Then
                Windows.Forms.Application.Exit()
                Exit Sub
            End If

            Dim proc As New Process
            With proc
                .StartInfo.FileName = tmpPath & "\LanraLorSetup.exe"
                ' The setup program is run with the temp folder as its working directory, so any
                ' relative paths it uses resolve there.
                .StartInfo.WorkingDirectory = tmpPath
                .StartInfo.CreateNoWindow = False
                .StartInfo.UseShellExecute = True
                .Start()
            End With

            WaitProcessCompletion(proc)
            proc.Dispose()
        End If
    End Sub


    Private Sub UninstallAudioDriverLLbl_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles UninstallAudioDriverLLbl.LinkClicked
        If CopyFile(My.Computer.FileSystem.CurrentDirectory & "\Driver Installation Files\LanraLorXLDriverInstallation.exe", tmpPath & "\LanraLorXLDriverInstallation.exe") = False Then
            MessageBox.Show("Unable to copy LanraLor XL driver file to temporary folder.  Please make sure you have enough disk space.", "File Copy Error", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
            Windows.Forms.Application.Exit()
        Else
            Dim proc As New Process
            With proc
                .StartInfo.FileName = tmpPath & "\LanraLorXLDriverInstallation.exe"
                ' These switches go to the same installer that the install link runs without
                ' arguments.
                .StartInfo.Arguments = " /1: /removedrv /s"
                .StartInfo.CreateNoWindow = False
                .StartInfo.UseShellExecute = True
                .Start()
            End With

            WaitProcessCompletion(proc)
            proc.Dispose()

            ' Shown once the uninstaller process has exited and the links have been refreshed.
            MessageBox.Show("The LanraLor XL Audio Driver has been uninstalled." & vbCrLf & vbCrLf & "You must now restart your computer to complete the operation.", "Driver Uninstalled", MessageBoxButtons.OK, MessageBoxIcon.Information)
        End If
    End Sub

    Private Function DownloadLanraLorInstall(ByVal InstallPath As String) As Boolean
        ' The label and progress bar are reset before showing the dialog, so a second download
        ' doesn't start from the last value.
        DownloadFileDialog.DownloadLbl.Text = "Downloading: LanraLor4 Installation Program"
        DownloadFileDialog.DownloadPB.Value = 0

        DownloadFileDialog.Show()
        ' Lets the dialog paint before the download call runs on this thread.
        Application.DoEvents()

        Dim cs As New CloudStorage()

        ' Both handlers are attached to a new CloudStorage object on each call, so they never pile
        ' up on one instance.
        AddHandler cs.DownloadError, AddressOf DownloadErrorHandler
        AddHandler cs.DownloadProgress, AddressOf DownloadProgressHandler
        ' The Boolean from DownloadFile is the only success signal returned to the caller.
        If cs.DownloadFile("lanralor-public", "applications/release4/setup.exe", InstallPath, "Downloading: LanraLor4 Installation Program") Then
            Return True
        Else
            Return False
        End If

    End Function

    Private Sub DownloadProgressHandler(ByVal ProgressText As String, ByVal BytesRead As Integer, ByVal TotalBytesToRead As Integer)
        Dim progressPercentage As Integer = 0

        ' A total of zero or less skips the update, which also avoids dividing by zero.
        If TotalBytesToRead > 0 Then
            ' Multiplying by 100.0 makes the sum a Double, so large byte counts can't overflow an
            ' Integer. For example, 512 of 2048 bytes gives 51200 / 2048 = 25. CType rounds the
            ' result to the nearest whole number.
            progressPercentage = CType((BytesRead * 100.0) / TotalBytesToRead, Integer)
            progressPercentage = Math.Min(100, progressPercentage)

            ' The dialog is updated only when the whole-percent value changes, which limits Invoke
            ' calls to about one per percent.
            If progressPercentage <> DownloadFileDialog.DownloadPB.Value Then
                ' The event may arrive on a thread other than the dialog's. In that case the
                ' update is marshalled to the UI thread with Invoke.
                If DownloadFileDialog.InvokeRequired Then
                    Dim d As New UpdateProgressDeleg(AddressOf UpdateProgress)
                    DownloadFileDialog.Invoke(d, New Object() {ProgressText, progressPercentage})
                Else
                    UpdateProgress(ProgressText, progressPercentage)
                End If
            End If
        End If
    End Sub

    Delegate Sub UpdateProgressDeleg(ByVal ProgressText As String, ByVal PercentComplete As Integer)

    ''' <summary>
    ''' Reaching exactly 100 closes the dialog. The clamp in DownloadProgressHandler makes sure the
    ''' value never goes past it.
    ''' </summary>
    Public Sub UpdateProgress(ByVal ProgressText As String, ByVal PercentComplete As Integer)
        With DownloadFileDialog
            .DownloadPB.Value = PercentComplete
            .DownloadLbl.Text = ProgressText
            If PercentComplete = 100 Then
                .Close()
            End If
        End With
        Application.DoEvents()
    End Sub

    Delegate Sub UpdateErrorInformationDeleg(ByVal ErrorMessage As String)

    ''' <summary>
    ''' Uses the same thread marshalling as the progress handler, so DownloadError always runs on
    ''' the dialog's UI thread.
    ''' </summary>
    Public Sub DownloadErrorHandler(ByVal ErrorInfo As String)
        If DownloadFileDialog.InvokeRequired Then
            Dim d As New UpdateErrorInformationDeleg(AddressOf DownloadError)
            DownloadFileDialog.Invoke(d, New Object() {ErrorInfo})
        Else
            DownloadError(ErrorInfo)
        End If
    End Sub

    Public Sub DownloadError(ByVal ErrorInfo As String)
        ' Assume a problem with transferring the file.
        DownloadFileDialog.Close()
        MessageBox.Show("Error Message" & vbCrLf & ErrorInfo, "Download Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
    End Sub

    Private Sub UninstallLanraLorLLbl_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles UninstallLanraLorLLbl.LinkClicked
        Dim strUninstallPath As String

        ' The path depends on whether this process is 64-bit. For a 64-bit process, a Program
        ' Files path such as C:\Program Files becomes C:\Program Files
        ' (x86)\DordaLix\LanraLor2\Uninstall.cmd.
        If Me.PlatformType() = InstallXL.PlatformTypeEnum.x86 Then
            strUninstallPath = My.Computer.FileSystem.SpecialDirectories.ProgramFiles & "\DordaLix\LanraLor2\Uninstall.cmd"
        Else
            strUninstallPath = My.Computer.FileSystem.SpecialDirectories.ProgramFiles & " (x86)\DordaLix\LanraLor2\Uninstall.cmd"
        End If

        ' If the script is missing, only a message is shown and the link states are not refreshed.
        If File.Exists(strUninstallPath) Then
            Dim proc As New Process
            With proc
                .StartInfo.FileName = strUninstallPath
                .StartInfo.CreateNoWindow = False
                .StartInfo.UseShellExecute = True
                .Start()
            End With

            WaitProcessCompletion(proc)
            proc.Dispose()
        Else
            MessageBox.Show("Unable to find file: " & strUninstallPath, "Unable to uninstall LanraLor", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End If
    End Sub

    ''' <summary>
    ''' Checks every 100 ms whether the process has ended, calling DoEvents between waits so the
    ''' form keeps repainting. InitScreen runs only after a normal exit. An exception is logged and
    ''' skips the refresh.
    ''' </summary>
    Private Sub WaitProcessCompletion(ByVal Proc As Process)
        Dim Completed As Boolean = False
        Try
            While Not Completed
                Application.DoEvents()
                Completed = Proc.WaitForExit(100)
            End While
            InitScreen()
        Catch ex As Exception
            Trace.WriteLine("Error waiting for process completion: " & ex.Message)
        End Try
    End Sub

    Private Sub ExitCMD_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ExitCMD.Click
        Windows.Forms.Application.Exit()
    End Sub

    Public Function PlatformType() As PlatformTypeEnum
        ' IntPtr is 8 bytes only in a 64-bit process. A 32-bit process on a 64-bit OS therefore
        ' reports x86.
        If IntPtr.Size = 8 Then
            Return PlatformTypeEnum.x64
        End If
        Return PlatformTypeEnum.x86
    End Function
End Class
