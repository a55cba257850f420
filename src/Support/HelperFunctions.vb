' Installer helpers that read and write values under HKEY_LOCAL_MACHINE, find and stop the
' LanraLorSvc service, and report driver, assembly, folder, component and OS version details. The
' registry reader and writer split a full path on backslashes and walk the segments after the
' second beneath an already opened root, closing each parent as they descend. Most functions catch
' exceptions, write the message to Trace and return False or Nothing instead of throwing.
Imports System.ServiceProcess
Imports System.IO

Imports Microsoft.Win32
Imports System.Reflection
Imports ICSharpCode.SharpZipLib.Zip
Imports System.Runtime.InteropServices
Imports System.Diagnostics
Imports System.Security.Permissions
Imports System.Security.Principal
Imports System.Web
Imports System.Web.HttpUtility

Namespace Support

Module HelperFunctions

    ''' <summary>
    ''' A Count above zero under the casat3 Enum key means the driver has recorded devices. A
    ''' missing key or value converts to 0 and gives False; non-numeric text throws on conversion
    ''' and is caught, also giving False.
    ''' </summary>
    Public Function IsLanraLorDriverInstalled() As Boolean

        ' The path splits into HKEY_LOCAL_MACHINE, SYSTEM, CurrentControlSet, Services, casat3 and
        ' Enum; the reader opens SYSTEM as its root and walks only the last four segments.
        Try

            ' Check to see if any devices have been installed in the past.
            Dim value As Integer = GetRegistryKeyValue("SYSTEM", "HKEY_LOCAL_MACHINE\SYSTEM\CurrentControlSet\Services\casat3\Enum", "Count")
            If value > 0 Then
                ' If devices have been installed, the driver is installed
                Return True
            Else
                Return False
            End If

        Catch ex As Exception
            Trace.WriteLine("LanraLor XL Driver Check exception: " + ex.Message)
        End Try

        Return False

    End Function

    ''' <summary>
    ''' Service names are compared without regard to case, and the scan ends at the first match.
    ''' </summary>
    Public Function CheckServiceInstalled() As Boolean

        Dim found As Boolean = False

        ' Obtain list of available services
        Dim srvs As ServiceController() = ServiceController.GetServices
        Dim srvc As ServiceController
        For Each srvc In srvs
            If String.Compare(srvc.ServiceName, "LanraLorSvc", True) = 0 Then
                found = True
                Exit For
            End If
        Next

        Return found

    End Function

    ''' <summary>
    ''' Waits up to one minute (TimeSpan of 0 hours, 1 minute, 0 seconds) for Stopped. True means
    ''' the service is absent, was not running, or stopped; False means its status after the wait
    ''' was not Stopped.
    ''' </summary>
    Public Function StopServices() As Boolean

        ' Make sure that the services are stopped before shutting another program
        ' Obtain list of available services
        Dim srvs As ServiceController() = ServiceController.GetServices
        Dim srvc As ServiceController
        For Each srvc In srvs

            If String.Compare(srvc.ServiceName, "LanraLorSvc", True) = 0 Then
                If srvc.Status = ServiceProcess.ServiceControllerStatus.Running Then
                    ' Send stop command
                    srvc.Stop()
                    srvc.WaitForStatus(ServiceProcess.ServiceControllerStatus.Stopped, New System.TimeSpan(0, 1, 0))

                    If srvc.Status <> ServiceProcess.ServiceControllerStatus.Stopped Then
                        Return False
                    End If
                End If

                Exit For
            End If
        Next

        Return True

    End Function

    ''' <summary>
    ''' Roots the write at SOFTWARE, but the path must still start with the hive and SOFTWARE
    ''' because the walk skips two segments.
    ''' </summary>
    Public Function SaveRegistryKeyValue(ByVal path As String, ByVal key As String, ByVal value As Object) As Boolean

        Return SaveRegistryKeyValue("SOFTWARE", path, key, value)

    End Function

    Public Function SaveRegistryKeyValue(ByVal subKey As String, ByVal path As String, ByVal key As String, ByVal value As Object) As Boolean

        Dim regkey As RegistryKey = Nothing

        Try

            ' A Nothing value writes nothing yet still returns True.
            If Not value Is Nothing Then

                ' Open the given path (create it if not exists in write mode)
                regkey = Registry.LocalMachine.CreateSubKey(subKey, RegistryKeyPermissionCheck.ReadWriteSubTree)

                ' Now create the path if it does not exist
                Dim names As String() = path.Split("\".ToCharArray)

                Dim i As Integer
                ' Index 2 skips the hive and the already opened root: for
                ' HKEY_LOCAL_MACHINE\SOFTWARE\Foo\Bar this opens or creates Foo, then Bar. With
                ' two or fewer segments the value lands on the root itself.
                For i = 2 To names.Length - 1
                    Dim parentKey As RegistryKey = regkey
                    regkey = regkey.CreateSubKey(names(i), RegistryKeyPermissionCheck.ReadWriteSubTree)
                    ' Closing the parent right after descending keeps one key open; the Finally
                    ' block closes the last one, even on the early False return.
                    parentKey.Close()

                    If Not regkey Is Nothing Then
                        ' Value was found. Get new key.
                    Else
                        ' Value was not found. Abort
                        Return False
                    End If
                Next

                ' Set the value
                regkey.SetValue(key, value)

            End If

            Return True

        Catch ex As Exception
            Trace.WriteLine("Error Writing Registry Information: " + ex.Message)
        Finally
            If Not regkey Is Nothing Then regkey.Close()
        End Try

        Return False

    End Function

    Public Function GetRegistryKeyValue(ByVal path As String, ByVal key As String) As Object

        Return GetRegistryKeyValue("SOFTWARE", path, key)

    End Function

    Public Function GetRegistryKeyValue(ByVal subKey As String, ByVal path As String, ByVal key As String) As Object

        Dim value As String = Nothing
        Dim regkey As RegistryKey = Nothing

        Try
            ' Open the given path (read only)
            regkey = Registry.LocalMachine.OpenSubKey(subKey, False)

            ' Now open the path
            Dim names As String() = path.Split("\".ToCharArray)

            Dim i As Integer
            ' Same skip-two walk as the writer but read-only; a missing segment makes OpenSubKey
            ' return Nothing and the read ends with Nothing.
            For i = 2 To names.Length - 1
                Dim parentKey As RegistryKey = regkey
                regkey = regkey.OpenSubKey(names(i), False)
                parentKey.Close()

                If Not regkey Is Nothing Then
                    ' Value was found. Get new key.
                Else
                    ' Value was not found. Abort
                    Return Nothing
                End If
            Next

            ' CStr turns a DWORD into decimal text, so numeric values come back as strings.
            value = CStr(regkey.GetValue(key))

        Catch ex As Exception
            Trace.WriteLine("Error Reading Registry Information: " + ex.Message)
        Finally
            If Not regkey Is Nothing Then regkey.Close()
        End Try

        Return value

    End Function

    Public Function GetAssemblyVersion(ByVal assemblyName As String) As String

        Try
            ' LoadWithPartialName resolves an assembly from a short name; when none is found,
            ' Nothing is returned.
            Dim assembly As System.Reflection.Assembly = System.Reflection.Assembly.LoadWithPartialName(assemblyName)
            If Not assembly Is Nothing Then
                Dim name As AssemblyName = assembly.GetName
                Return name.Version.ToString
            End If
        Catch ex As Exception
            Trace.WriteLine("Error Getting Assembly Information: " + ex.Message)
        End Try
        Return Nothing

    End Function

    Public Function GetProgramFilesPath() As String

        Try
            Return My.Computer.FileSystem.SpecialDirectories.ProgramFiles

        Catch ex As Exception
            Trace.WriteLine("Unexpected Program Files Directory Name: " + My.Computer.FileSystem.SpecialDirectories.ProgramFiles)
        End Try
        Return Nothing

    End Function

    Public Function GetWindowsPath() As String

        Try
            ' Keeps everything before the last backslash: C:\Windows\system32 has it at index 10,
            ' giving C:\Windows.
            Return Environment.SystemDirectory.Substring(0, Environment.SystemDirectory.LastIndexOf("\"))

        Catch ex As Exception
            Trace.WriteLine("Unexpected System Directory Name: " + Environment.SystemDirectory)
        End Try
        Return Nothing

    End Function

    Public Function GetVersionOfInstalledComponent(ByVal id As String) As String
        Dim regVersion As String = Nothing
        Dim key As RegistryKey = Nothing
        Try
            ' Walks SOFTWARE\Microsoft\Windows\CurrentVersion\Uninstall and then the id key; a
            ' missing intermediate level makes the next call throw, which is caught and leaves the
            ' result Nothing.
            key = Registry.LocalMachine.OpenSubKey("SOFTWARE", True)
            key = key.OpenSubKey("Microsoft")
            key = key.OpenSubKey("Windows")
            key = key.OpenSubKey("CurrentVersion")
            key = key.OpenSubKey("Uninstall")
            key = key.OpenSubKey(id)
            If Not key Is Nothing Then
                ' The value is converted implicitly to String, so a numeric Version arrives as
                ' decimal text.
                regVersion = key.GetValue("Version")
            End If
        Catch ex As Exception
            Trace.WriteLine("Error reading registry: " + ex.Message)
        Finally
            If Not key Is Nothing Then key.Close()
        End Try
        Return regVersion
    End Function

    Public Function IsWindowsVista() As Boolean

        ' locals
        Dim mjr As Integer                  ' OS major version

        ' are we under Windows Vista or greater?
        mjr = System.Environment.OSVersion.Version.Major
        ' Vista is major version 6; later releases report 6 or higher and also return True.
        If mjr >= 6 Then

            ' looks like Vista
            Return True

        End If

        ' looks like XP or lower
        Return False

    End Function

End Module

End Namespace
