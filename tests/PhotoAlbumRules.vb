Imports PhotoAlbum

' The rules behind jobs 3, 6, 7 and 8: the album file reader, the page counts and the
' box-to-photo mapping.
Public Class PhotoAlbumRules
    ''' <summary>
    ''' Every call overwrites the same temporary file, so each test here reuses rules.alb.
    ''' </summary>
    Private Shared Function AlbumFile(ParamArray lines As String()) As String
        Dim path As String = IO.Path.Combine(IO.Path.GetTempPath(), "rules.alb")
        IO.File.WriteAllLines(path, lines)
        Return path
    End Function

    <Fact>
    Public Sub LoadPhotosRefusesAMissingOrEmptyFileAndKeepsTheAlbum()
        ' One OK for each refusal's message box; the photo added first shows that a failed load
        ' leaves Photos as it was.
        Using album As New PhotoAlbum.PhotoAlbum, answers As New Dialogs("OK", "OK")
            album.Photos.Add(New PhotoItem("kept.jpg"))
            ' none.alb is never written, so this is the missing-file case; AlbumFile() with no
            ' lines gives the empty-file case.
            Assert.False(album.LoadPhotos(IO.Path.Combine(IO.Path.GetTempPath(), "none.alb")))
            Assert.False(album.LoadPhotos(AlbumFile()))
            Assert.Equal("kept.jpg", album.Photos(0).ImagePath)
            Assert.StartsWith("Φόρτωση album: Δεν μπορώ να βρω", answers.Seen(0))
            Assert.Equal("Φόρτωση album: Το αρχείο album είναι κενό", answers.Seen(1))
        End Using
    End Sub

    <Fact>
    Public Sub LoadPhotosReadsClosedRecordsUpToABlankLine()
        Using album As New PhotoAlbum.PhotoAlbum
            ' The test expects one photo: the fields before the lone apostrophe line form the only
            ' closed record, the value after the first = is kept whole (a=b) or empty (ToolTip=),
            ' and the trailing unclosed record is dropped.
            Assert.True(album.LoadPhotos(AlbumFile("'header", "ImagePath=a.jpg", "Caption=a=b", "ToolTip=", "'", "Caption=unclosed")))
            Assert.Equal(1, album.NbrOfPhotosInAlbum)
            Assert.Equal("a.jpg|a=b|", album.Photos(0).ImagePath & "|" & album.Photos(0).Caption & "|" & album.Photos(0).ToolTip)
            ' The blank line stops reading, so the record after it never counts although closed;
            ' the earlier a.jpg is gone too, so a load replaces rather than appends.
            Assert.True(album.LoadPhotos(AlbumFile("Caption=one", "'", "", "Caption=two", "'")))
            Assert.Equal("one", album.Photos.Cast(Of PhotoItem).Single().Caption)
        End Using
    End Sub

    <Fact>
    Public Sub PageCountsAtTwoRowsOfThree()
        Using album As New PhotoAlbum.PhotoAlbum
            ' Adds count empty photos; the counts grow across the asserts below.
            Dim add = Sub(count As Integer)
                          For i As Integer = 1 To count
                              album.Photos.Add(New PhotoItem())
                          Next
                      End Sub
            ' An empty album still reports one page, with nothing on it.
            Assert.Equal(1, album.NbrOfPages)
            Assert.Equal(0, album.NbrOfPhotosInPage(1))
            ' Six photos fill exactly two rows of three, so still one page and nothing on page 2.
            add(6)
            Assert.Equal(1, album.NbrOfPages)
            Assert.Equal(6, album.NbrOfPhotosInPage(1))
            Assert.Equal(0, album.NbrOfPhotosInPage(2))
            ' Seven exceeds six, so a second page holds the one left over.
            add(1)
            Assert.Equal(2, album.NbrOfPages)
            Assert.Equal(1, album.NbrOfPhotosInPage(2))
            ' Thirteen photos make pages of 6, 6 and 1; page 0 lies outside and counts zero.
            add(6)
            Assert.Equal(3, album.NbrOfPages)
            Assert.Equal(6, album.NbrOfPhotosInPage(2))
            Assert.Equal(1, album.NbrOfPhotosInPage(3))
            Assert.Equal(0, album.NbrOfPhotosInPage(0))
        End Using
    End Sub

    <Fact>
    Public Sub AClickedBoxGivesThePhotoOfItsPlaceOnThePage()
        ' The album sits on a shown form so its boxes exist and handle clicks.
        Using host As New Form, album As New PhotoAlbum.PhotoAlbum
            host.Controls.Add(album)
            host.Show()
            For i As Integer = 1 To 13
                album.Photos.Add(New PhotoItem("", "p" & i))
            Next
            Dim clicked As New List(Of PhotoItem)
            ' The third handler argument is the photo of the clicked box, or Nothing for an empty
            ' one.
            AddHandler album.OnImageClick, Sub(sender, e, photo) clicked.Add(photo)
            ' The box keeps its place while pages change; what it reports is the photo at that
            ' place on the current page.
            Dim secondBox As Control = Dialogs.Find(Of Panel)(album, "PanelPicBoxes").Controls(1)
            ' Page 2 starts at the seventh photo, so its second box is p8; page 3 holds only p13,
            ' so the second box reports Nothing.
            album.RefreshPhotosInPage(2)
            Dialogs.Raise(Dialogs.Find(Of PictureBox)(secondBox, "picBox"), "OnClick", EventArgs.Empty)
            album.RefreshPhotosInPage(3)
            Dialogs.Raise(Dialogs.Find(Of PictureBox)(secondBox, "picBox"), "OnClick", EventArgs.Empty)
            Assert.Equal("p8", clicked(0).Caption)
            Assert.Null(clicked(1))
            ' A new number of rows rebuilds the boxes, and they still report their clicks.
            album.RowsPerPage = 1
            ' One row makes pages of three; the test expects page 3 to stay current, which now
            ' starts at the seventh photo, so the first box reports p7.
            Dim firstBox As Control = Dialogs.Find(Of Panel)(album, "PanelPicBoxes").Controls(0)
            Dialogs.Raise(Dialogs.Find(Of PictureBox)(firstBox, "picBox"), "OnClick", EventArgs.Empty)
            Assert.Equal(3, clicked.Count)
            Assert.Equal("p7", clicked(2).Caption)
        End Using
    End Sub
End Class
