' Stand-in for the framework's System.ServiceProcess.ServiceController, for Mono: there
' GetServices is not implemented, and Windows' service control manager is not on this machine.
' Its service database is where Windows keeps its own: the subkeys of
' HKLM\SYSTEM\CurrentControlSet\Services whose Type marks a Win32 service (16 or 32).
' It is loaded from the program's folder ahead of Mono's copy; on Windows the real one wins.
Imports Microsoft.Win32

Namespace System.ServiceProcess

    Public Class ServiceController

        Private ReadOnly name As String

        Private Sub New(ByVal serviceName As String)
            name = serviceName
        End Sub

        Public ReadOnly Property ServiceName() As String
            Get
                Return name
            End Get
        End Property

        Public Shared Function GetServices() As ServiceController()
            Dim found As New List(Of ServiceController)
            Using services As RegistryKey = Registry.LocalMachine.OpenSubKey("SYSTEM\CurrentControlSet\Services")
                If services IsNot Nothing Then
                    For Each keyName As String In services.GetSubKeyNames()
                        Using service As RegistryKey = services.OpenSubKey(keyName)
                            Dim serviceType As Object = service.GetValue("Type")
                            If TypeOf serviceType Is Integer AndAlso (CInt(serviceType) = 16 OrElse CInt(serviceType) = 32) Then
                                found.Add(New ServiceController(keyName))
                            End If
                        End Using
                    Next
                End If
            End Using
            Return found.ToArray()
        End Function

    End Class

End Namespace
