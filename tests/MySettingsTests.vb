Imports Xunit

' AppForm_Load hides a quick-access button whose setting is False; AppForm_Closing writes them back.
Public Class MySettingsTests
    <Fact>
    Public Sub QatButtonsShowAtFirstStartAndARemovedOneStaysHidden()
        ' The shared default instance is reset first so the test starts from the first-start
        ' values, whatever an earlier run saved.
        Dim settings As AppFactory.My.MySettings = AppFactory.My.MySettings.Default
        settings.Reset()
        Try
            Assert.True(settings.AppCmdNewQAT_Visible AndAlso settings.AppCmdOpenQAT_Visible AndAlso
                        settings.AppCmdSaveAsQAT_Visible AndAlso settings.AppCmdCloseQAT_Visible)
            settings.AppCmdSaveAsQAT_Visible = False
            ' Saving and then reloading makes the next assertion check the stored value, not only
            ' the one in memory.
            settings.Save()
            settings.Reload()
            Assert.False(settings.AppCmdSaveAsQAT_Visible)
        Finally
            ' The reset in Finally runs even when an assertion fails, so later tests again see
            ' every button visible.
            settings.Reset()
        End Try
    End Sub
End Class
