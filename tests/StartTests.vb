Imports System.Windows.Forms
Imports Xunit

Public Class StartTests
    <Fact>
    Public Sub AppKeepsItsMainWindowOpen()
        Dim exe = GetType(Global.My.MySettings).Assembly.Location
        Using app = Process.Start(New ProcessStartInfo("mono", """" & exe & """") With {.UseShellExecute = False})
            Dim exited = app.WaitForExit(5000)
            If Not exited Then app.Kill()
            Assert.False(exited, "App.exe ended at once with exit code " & If(exited, app.ExitCode.ToString(), ""))
        End Using
    End Sub

    <Fact>
    Public Sub SavesSettingsWhenMainFormCloses()
        Dim saved = False
        AddHandler Global.My.MySettings.Default.SettingsSaving, Sub() saved = True
        Using closer As New Timer With {.Interval = 500}
            AddHandler closer.Tick, Sub() If Application.OpenForms.Count > 0 Then Application.OpenForms(0).Close()
            closer.Start()
            Global.My.MyProject.Application.Run(New String() {})
        End Using
        Assert.True(saved)
    End Sub
End Class
