''' <summary>
''' Runs the application framework's message loop until the main form appears, closes that form,
''' then checks that settings were saved during shutdown.
''' </summary>
Public Class ApplicationTest

    <Fact>
    Public Sub RunShowsMainFormAndSavesSettingsOnExit()
        Dim saved = False
        AddHandler Global.My.MySettings.Default.SettingsSaving, Sub() saved = True
        Dim app = Global.My.MyProject.Application
        ' Idle fires only once the message loop runs, so closing the visible main form here lets
        ' Run return without user input.
        AddHandler Application.Idle, Sub() If app.ApplicationContext.MainForm IsNot Nothing AndAlso app.ApplicationContext.MainForm.Visible Then app.ApplicationContext.MainForm.Close()
        app.Run(New String() {})
        Assert.True(saved)
    End Sub
End Class
