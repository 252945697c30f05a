Imports System.Drawing
Imports Xunit

Public Class ResourcesTests
    <Fact>
    Public Sub SixImagesLoadAsBitmaps()
        ' Gathers the six resource images; each is read through its generated property, so any
        ' that fails to load surfaces here or as null.
        Dim images As Bitmap() = {
            Global.My.Resources._1397051319_Clipboard,
            Global.My.Resources._1397145678_Folder_My_documents_icon,
            Global.My.Resources._1397219380_File_URL,
            Global.My.Resources._1397219687_url,
            Global.My.Resources._64url,
            Global.My.Resources.clip}
        For Each image In images
            Assert.NotNull(image)
            ' A positive width shows the resource decoded into a real bitmap rather than an empty
            ' one.
            Assert.True(image.Width > 0)
        Next
    End Sub
End Class
