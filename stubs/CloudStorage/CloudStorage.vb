' Stand-in for the maker's cloud storage library and its server, which can't be had here.
' It reads <base URL><bucket>/<key> through WebRequest, the base URL being the setting
' CLOUD_STORAGE_URL (an environment variable pointing at this machine: an http:// server on
' 127.0.0.1, or a file:// folder).
Imports System.IO
Imports System.Net

Namespace LanraLor.CloudStorage

    Public Class CloudStorage

        Public Event DownloadError(ByVal ErrorInfo As String)
        Public Event DownloadProgress(ByVal ProgressText As String, ByVal BytesRead As Integer, ByVal TotalBytesToRead As Integer)

        Public Function DownloadFile(ByVal Bucket As String, ByVal Key As String, ByVal InstallPath As String, ByVal ProgressText As String) As Boolean
            Try
                Dim baseUrl As String = Environment.GetEnvironmentVariable("CLOUD_STORAGE_URL")
                If String.IsNullOrEmpty(baseUrl) Then
                    Throw New InvalidOperationException("The setting CLOUD_STORAGE_URL is not set.")
                End If

                Using response As WebResponse = WebRequest.Create(baseUrl & Bucket & "/" & Key).GetResponse()
                    Dim total As Integer = CInt(response.ContentLength)
                    Dim bytesRead As Integer = 0
                    Dim buffer(8191) As Byte
                    Using body As Stream = response.GetResponseStream(), target As New FileStream(InstallPath, FileMode.Create)
                        Dim count As Integer = body.Read(buffer, 0, buffer.Length)
                        While count > 0
                            target.Write(buffer, 0, count)
                            bytesRead += count
                            RaiseEvent DownloadProgress(ProgressText, bytesRead, total)
                            count = body.Read(buffer, 0, buffer.Length)
                        End While
                    End Using
                End Using
                Return True
            Catch ex As Exception
                RaiseEvent DownloadError(ex.Message)
            End Try
            Return False
        End Function

    End Class

End Namespace
