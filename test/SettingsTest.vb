''' <summary>
''' Counts SettingsSaving events across two runs of the My application to show settings save on exit
''' only while SaveMySettingsOnExit is true.
''' </summary>
Public Class SettingsTest
    <Xunit.Fact>
    Public Sub SavesSettingsWhenTheProgramShutsDown()
        Dim saves = 0
        AddHandler Global.My.Settings.SettingsSaving, Sub(sender, e) saves += 1
        Xunit.Assert.Same(Global.My.MySettings.Default, Global.My.Settings)
        ' Closing the open form once the message loop goes idle lets each Run return unattended.
        AddHandler System.Windows.Forms.Application.Idle,
            Sub(sender, e)
                If System.Windows.Forms.Application.OpenForms.Count > 0 Then System.Windows.Forms.Application.OpenForms(0).Close()
            End Sub
        Dim app = Global.My.MyProject.Application
        app.Run(New String() {})
        Xunit.Assert.Equal(1, saves)
        app.SaveMySettingsOnExit = False
        app.Run(New String() {})
        ' Still 1, so the second run saved nothing.
        Xunit.Assert.Equal(1, saves)
    End Sub
End Class
