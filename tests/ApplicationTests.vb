''' <summary>
''' Runs the application end to end, closes its first form once idle, then checks that form's title
''' and that settings saving was raised.
''' </summary>
Public Class ApplicationTests
    
    <Fact>
    Public Sub MainWindowShowsAndSettingsAreSavedOnShutdown()
        Dim saved = False, title = ""
        AddHandler My.MySettings.Default.SettingsSaving, Sub() saved = True
        AddHandler Application.Idle, Sub()
                                         ' Idle can fire before any form is open, so the handler
                                         ' waits until one exists.
                                         If Application.OpenForms.Count = 0 Then Return
                                         title = Application.OpenForms(0).Text
                                         Application.OpenForms(0).Close()
                                     End Sub
        My.Application.Run(New String() {})
        Assert.Equal("Security", title)
        Assert.True(saved)
    End Sub
End Class
