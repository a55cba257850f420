''' <summary>
''' Checks that a freshly opened window sets its links from the registry: the driver links swap as
''' casat3\Enum Count goes from absent or 0 to 1, and the application's uninstall link turns on once
''' a service with Type 16 exists, even when its key is written in capitals.
''' </summary>
Public Class StartTests
    Inherits JobTest

    <Fact>
    Public Sub DriverLinksFollowTheDriversEnumCount()
        Dim window As InstallXL = OpenWindow()
        Assert.True(window.InstallAudioDriverLLbl.Enabled)
        Assert.False(window.UninstallAudioDriverLLbl.Enabled)

        For Each count As Integer In {0, 1}
            SetDriverDeviceCount(count)
            window = OpenWindow()
            Assert.Equal(count = 0, window.InstallAudioDriverLLbl.Enabled)
            Assert.Equal(count = 1, window.UninstallAudioDriverLLbl.Enabled)
        Next
    End Sub

    <Fact>
    Public Sub UninstallApplicationLinkFollowsTheLanraLorService()
        Assert.False(Support.HelperFunctions.CheckServiceInstalled())
        Assert.False(OpenWindow().UninstallLanraLorLLbl.Enabled)

        SetServiceType("LANRALORSVC", 16)
        Assert.True(Support.HelperFunctions.CheckServiceInstalled())
        Assert.True(OpenWindow().UninstallLanraLorLLbl.Enabled)
    End Sub

End Class
