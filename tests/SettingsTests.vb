''' <summary>
''' Checks two default user settings, then changes two more, saves, and confirms a new settings
''' instance reads the saved values back.
''' </summary>
Public Class SettingsTests

    <Fact>
    Public Sub ChangedUserSettingIsSavedAndReadBack()
        Assert.Equal(Windows.Forms.BorderStyle.Fixed3D, My.Settings.BorderStyle)
        Assert.True(New My.MySettings().WarnDupFiles)
        My.Settings.Username = "tester"
        My.Settings.AskTargetDir = True
        My.Settings.Save()
        Dim fresh As New My.MySettings()
        Assert.Equal("tester", fresh.Username)
        Assert.True(fresh.AskTargetDir)
    End Sub
End Class
