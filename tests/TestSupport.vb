Imports System.IO
Imports System.Reflection
Imports Microsoft.Win32

' The jobs share the registry, Temp and the current directory: one test at a time.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Base of the jobs' tests: runs each test from the program's folder, and afterwards puts back
''' the registry keys and the application's folder that the jobs change.
''' </summary>
Public MustInherit Class JobTest
    Implements IDisposable

    Protected Const ServicesKey As String = "SYSTEM\CurrentControlSet\Services\"
    Protected Shared ReadOnly ApplicationFolder As String = FileIO.SpecialDirectories.ProgramFiles & If(IntPtr.Size = 8, " (x86)", "") & "\DordaLix\LanraLor2"

    Private ReadOnly savedKeys As New Dictionary(Of String, KeyCopy)
    Private ReadOnly savedDirectory As String = Environment.CurrentDirectory
    Private ReadOnly hadApplicationFolder As Boolean = Directory.Exists(ApplicationFolder)
    Private ReadOnly windows As New List(Of Form)

    ' Application.Exit, which the program calls on its error paths, posts its quit to the thread
    ' that first used Windows Forms: a thread of its own, which then ends, keeps that quit from
    ' ending a later test's dialog.
    Shared Sub New()
        Dim first As New Threading.Thread(AddressOf Application.DoEvents)
        first.Start()
        first.Join()
    End Sub

    Protected Sub New()
        For Each name As String In {"casat3", "LanraLorSvc"}
            Using key As RegistryKey = Registry.LocalMachine.OpenSubKey(ServicesKey & name)
                savedKeys(name) = If(key Is Nothing, Nothing, KeyCopy.Save(key))
            End Using
            Registry.LocalMachine.DeleteSubKeyTree(ServicesKey & name, False)
        Next
        Environment.CurrentDirectory = AppDomain.CurrentDomain.BaseDirectory
    End Sub

    Public Overridable Sub Dispose() Implements IDisposable.Dispose
        For Each window As Form In windows
            window.Dispose()
        Next
        For Each saved As KeyValuePair(Of String, KeyCopy) In savedKeys
            Registry.LocalMachine.DeleteSubKeyTree(ServicesKey & saved.Key, False)
            If saved.Value IsNot Nothing Then saved.Value.Restore(ServicesKey & saved.Key)
        Next
        If Not hadApplicationFolder AndAlso Directory.Exists(ApplicationFolder) Then Directory.Delete(ApplicationFolder, True)
        Environment.CurrentDirectory = savedDirectory
    End Sub

    ''' <summary>Opens the InstallXL window as the program does: its Load runs InitScreen.</summary>
    Protected Function OpenWindow() As InstallXL
        Dim window As New InstallXL()
        windows.Add(window)
        window.Show()
        Application.DoEvents()
        Return window
    End Function

    ''' <summary>Calls the window's handler of a click on the link.</summary>
    Protected Shared Sub ClickLink(ByVal window As InstallXL, ByVal link As LinkLabel)
        Dim handler As MethodInfo = GetType(InstallXL).GetMethod(link.Name & "_LinkClicked", BindingFlags.Instance Or BindingFlags.NonPublic)
        handler.Invoke(window, New Object() {link, New LinkLabelLinkClickedEventArgs(link.Links(0))})
    End Sub

    ''' <summary>
    ''' Runs the action while a timer closes any message box with the caption; tells whether one
    ''' was shown.
    ''' </summary>
    Protected Shared Function ClosesMessageBox(ByVal caption As String, ByVal action As Action) As Boolean
        Dim shown As Boolean = False
        Using timer As New Timer With {.Interval = 100}
            AddHandler timer.Tick, Sub()
                                       Dim box As Form = Application.OpenForms.Cast(Of Form)().FirstOrDefault(Function(f) f.Text = caption)
                                       If box IsNot Nothing Then
                                           shown = True
                                           box.Close()
                                       End If
                                   End Sub
            timer.Start()
            action()
        End Using
        Return shown
    End Function

    Protected Shared Sub SetServiceType(ByVal name As String, ByVal type As Integer)
        Using key As RegistryKey = Registry.LocalMachine.CreateSubKey(ServicesKey & name)
            key.SetValue("Type", type)
        End Using
    End Sub

    ''' <summary>Records the driver's devices where IsLanraLorDriverInstalled reads them.</summary>
    Protected Shared Sub SetDriverDeviceCount(ByVal count As Integer)
        Using devices As RegistryKey = Registry.LocalMachine.CreateSubKey(ServicesKey & "casat3\Enum")
            devices.SetValue("Count", count)
        End Using
    End Sub

    Protected Shared Function KeyExists(ByVal name As String) As Boolean
        Using key As RegistryKey = Registry.LocalMachine.OpenSubKey(ServicesKey & name)
            Return key IsNot Nothing
        End Using
    End Function

    ''' <summary>A registry key's values and subkeys, kept in memory.</summary>
    Private Class KeyCopy
        Private ReadOnly values As New Dictionary(Of String, Tuple(Of Object, RegistryValueKind))
        Private ReadOnly subKeys As New Dictionary(Of String, KeyCopy)

        Public Shared Function Save(ByVal key As RegistryKey) As KeyCopy
            Dim copy As New KeyCopy()
            For Each name As String In key.GetValueNames()
                copy.values(name) = Tuple.Create(key.GetValue(name), key.GetValueKind(name))
            Next
            For Each name As String In key.GetSubKeyNames()
                Using subKey As RegistryKey = key.OpenSubKey(name)
                    copy.subKeys(name) = Save(subKey)
                End Using
            Next
            Return copy
        End Function

        Public Sub Restore(ByVal path As String)
            Using key As RegistryKey = Registry.LocalMachine.CreateSubKey(path)
                For Each value As KeyValuePair(Of String, Tuple(Of Object, RegistryValueKind)) In values
                    key.SetValue(value.Key, value.Value.Item1, value.Value.Item2)
                Next
            End Using
            For Each subKey As KeyValuePair(Of String, KeyCopy) In subKeys
                subKey.Value.Restore(path & "\" & subKey.Key)
            Next
        End Sub
    End Class

End Class
