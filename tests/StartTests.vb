Imports System.Windows.Forms
Imports Xunit

Public Class StartTests
    <Fact>
    Public Sub AppKeepsItsMainWindowOpen()
        Dim exe = GetType(Global.My.MySettings).Assembly.Location
        Using app = Process.Start(New ProcessStartInfo("mono", """" & exe & """") With {.UseShellExecute = False})
            ' The app counts as healthy only if it is still running after five seconds, and it is
            ' killed so no process outlives the test.
            Dim exited = app.WaitForExit(5000)
            If Not exited Then app.Kill()
            Assert.False(exited, "App.exe ended at once with exit code " & If(exited, app.ExitCode.ToString(), ""))
        End Using
    End Sub

    <Fact>
    Public Sub SavesSettingsWhenMainFormCloses()
        Dim domain = AppDomain.CreateDomain("App", Nothing, AppDomain.CurrentDomain.SetupInformation)
        Try
            ' The callback runs first, in the new domain, so its timer exists before the app's
            ' Main starts the message loop that makes it tick.
            domain.DoCallBack(AddressOf ReadSettingsThenCloseMainForm)
            domain.ExecuteAssembly(GetType(Global.My.MySettings).Assembly.Location)
            ' The flag is read from the app's domain, where the saving handler stored it.
            Assert.Equal(True, domain.GetData("saved"))
        Finally
            ' Unloading in Finally removes the domain even when the app or the assertion throws.
            AppDomain.Unload(domain)
        End Try
    End Sub

    Private Shared Sub ReadSettingsThenCloseMainForm()
        Dim closer As New Timer With {.Interval = 500}
        AddHandler closer.Tick,
            Sub()
                closer.Stop()
                ' The handler is attached just before the close, so only the save triggered by
                ' closing the first open form sets the flag.
                AddHandler Global.My.MySettings.Default.SettingsSaving, Sub() AppDomain.CurrentDomain.SetData("saved", True)
                Application.OpenForms(0).Close()
            End Sub
        closer.Start()
    End Sub
End Class
