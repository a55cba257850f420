' Stand-in for the LanraLor XL Audio Driver's installer (LanraLorXLDriverInstallation.exe): a
' device's driver is not rebuilt. It records the driver where Windows does and InstallCD reads
' it: HKLM\SYSTEM\CurrentControlSet\Services\casat3 with Type 1 (a kernel driver), and its Enum
' with Count 1. With /removedrv among its arguments, it removes that record.
Imports Microsoft.Win32

Module DriverInstaller

    Private Const DriverKey As String = "SYSTEM\CurrentControlSet\Services\casat3"

    Sub Main(ByVal args As String())
        If Array.IndexOf(args, "/removedrv") >= 0 Then
            Registry.LocalMachine.DeleteSubKeyTree(DriverKey, False)
        Else
            Using driver As RegistryKey = Registry.LocalMachine.CreateSubKey(DriverKey)
                driver.SetValue("Type", 1)
                Using devices As RegistryKey = driver.CreateSubKey("Enum")
                    devices.SetValue("Count", 1)
                End Using
            End Using
        End If
    End Sub

End Module
