Imports Xunit

Public Class SettingsTests
    <Fact>
    Public Sub GivesBothConnectionStrings()
        Dim settings = Global.My.MySettings.Default
        ' Both strings use the |DataDirectory| placeholder, which is resolved at runtime to the
        ' application's data folder, so the tests pin the exact text, not a resolved path.
        Assert.Equal("Provider=Microsoft.ACE.OLEDB.12.0;Data Source=|DataDirectory|\FreeDownloadManager.accdb;Persist Security Info=True", settings.FreeDownloadManagerConnectionString)
        Assert.Equal("Data Source=.\SQLEXPRESS;AttachDbFilename=|DataDirectory|\Database1.mdf;Integrated Security=True;User Instance=True", settings.Database1ConnectionString)
    End Sub
End Class
