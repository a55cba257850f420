' Stand-in for the LanraLor4 Application's setup (setup.exe) and for the Uninstall.cmd that it
' leaves: the installed application is not rebuilt. Run under any other name, it installs: it
' registers the service LanraLorSvc and creates the application's folder, holding a copy of
' itself as Uninstall.cmd. Run as Uninstall.cmd, it removes both.
Imports System.IO
Imports Microsoft.VisualBasic.FileIO
Imports Microsoft.Win32

Module Setup

    Private Const ServiceKey As String = "SYSTEM\CurrentControlSet\Services\LanraLorSvc"

    Sub Main()
        Dim self As String = Reflection.Assembly.GetEntryAssembly().Location
        ' The folder as InstallXL computes it, " (x86)" following Program Files in a 64-bit process.
        Dim folder As String = SpecialDirectories.ProgramFiles & If(IntPtr.Size = 8, " (x86)", "") & "\DordaLix\LanraLor2"

        If String.Compare(Path.GetFileName(self), "Uninstall.cmd", True) = 0 Then
            Registry.LocalMachine.DeleteSubKeyTree(ServiceKey, False)
            Directory.Delete(folder, True)
        Else
            Using service As RegistryKey = Registry.LocalMachine.CreateSubKey(ServiceKey)
                service.SetValue("Type", 16)
            End Using
            Directory.CreateDirectory(folder)
            File.Copy(self, folder & "\Uninstall.cmd", True)
        End If
    End Sub

End Module
