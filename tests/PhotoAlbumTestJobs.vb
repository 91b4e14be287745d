' Jobs 1 to 8: the real 001 Form1 with its PhotoAlbum, driven through its controls.
Public Class PhotoAlbumTestJobs
    Implements IDisposable

    Private ReadOnly form As New PhotoAlbum_Test.Form1()
    Private ReadOnly album As PhotoAlbum.PhotoAlbum

    Public Sub New()
        form.Show()
        Application.DoEvents()
        album = Dialogs.Find(Of PhotoAlbum.PhotoAlbum)(form, "PhotoAlbum1")
    End Sub

    <Fact>
    Public Sub StartShowsSixBoxesPageOneAndFiveButtons()
        Assert.Equal(6, Dialogs.Find(Of Panel)(album, "PanelPicBoxes").Controls.Count)
        Assert.Equal("1 / 1", Dialogs.Find(Of Label)(album, "LblSelisInfo").Text)
        Assert.Equal(5, form.Controls.OfType(Of Button).Count())
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        form.Dispose()
    End Sub
End Class
