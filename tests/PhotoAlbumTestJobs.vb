Imports PhotoAlbum

' Jobs 1 to 8: the real 001 Form1 with its PhotoAlbum, driven through its controls.
Public Class PhotoAlbumTestJobs
    Implements IDisposable

    ''' <summary>
    ''' xUnit builds a new instance of this class for each test and disposes it after, so every test
    ''' starts from a fresh Form1.
    ''' </summary>
    Private ReadOnly form As New PhotoAlbum_Test.Form1()
    Private ReadOnly album As PhotoAlbum.PhotoAlbum
    Private ReadOnly boxes As Control.ControlCollection
    ''' <summary>
    ''' Full paths copied beside the exe, removed again in Dispose.
    ''' </summary>
    Private ReadOnly placed As New List(Of String)

    Public Sub New()
        form.Show()
        ' DoEvents lets the shown form finish its startup work before the album and its box panel
        ' are looked up.
        Application.DoEvents()
        album = Dialogs.Find(Of PhotoAlbum.PhotoAlbum)(form, "PhotoAlbum1")
        ' Holds the panel's own collection, so Box reads the controls it has at the time of the
        ' call.
        boxes = Dialogs.Find(Of Panel)(album, "PanelPicBoxes").Controls
    End Sub

    ''' <summary>
    ''' PerformClick runs the handler; DoEvents then handles what it queued before the asserts run.
    ''' </summary>
    Private Sub Click(name As String)
        Dialogs.Find(Of Button)(form, name).PerformClick()
        Application.DoEvents()
    End Sub

    Private Function PageInfo() As String
        Return Dialogs.Find(Of Label)(album, "LblSelisInfo").Text
    End Function

    Private Function Box(index As Integer) As PictureBoxCaption.PictureBoxCaption
        Return CType(boxes(index), PictureBoxCaption.PictureBoxCaption)
    End Function

    ''' <summary>
    ''' Adds photos captioned p1 upward with no image path, then redraws page one so the boxes show
    ''' them.
    ''' </summary>
    Private Sub Fill(count As Integer)
        For i As Integer = 1 To count
            album.Photos.Add(New PhotoItem("", "p" & i))
        Next
        album.RefreshPhotosInPage(1)
    End Sub

    ' The program reads Images and myAlbum1.alb beside its exe. Under the test host that is the
    ' host's folder, so the copies the build puts beside the tests go there for the test.
    Private Sub PlaceBesideExe(name As String)
        ' name is relative to the working folder where the build puts it; the target is recorded
        ' before copying so Dispose removes even a partly made copy.
        Dim target As String = IO.Path.Combine(Application.StartupPath, name)
        placed.Add(target)
        ' A folder is copied file by file, one level deep.
        If IO.Directory.Exists(name) Then
            IO.Directory.CreateDirectory(target)
            For Each file As String In IO.Directory.GetFiles(name)
                IO.File.Copy(file, IO.Path.Combine(target, IO.Path.GetFileName(file)))
            Next
        Else
            IO.File.Copy(name, target)
        End If
    End Sub

    <Fact>
    Public Sub StartShowsSixBoxesPageOneAndFiveButtons()
        ' Two rows of three boxes, the page label of an empty album, and five buttons placed
        ' straight on the form.
        Assert.Equal(6, boxes.Count)
        Assert.Equal("1 / 1", PageInfo())
        Assert.Equal(5, form.Controls.OfType(Of Button).Count())
    End Sub

    <Fact>
    Public Sub LoadPhotosFromCodeTakesEveryJpegOfTheImagesFolder()
        PlaceBesideExe("Images")
        ' Seven photos on page 2 beforehand show that the load replaces them and goes back to page
        ' one.
        Fill(7)
        album.RefreshPhotosInPage(2)
        Click("btnLoadPhotos")
        ' Three photos for the three JPEGs in the copied folder; each caption is the file name and
        ' each tooltip the full path.
        Assert.Equal(3, album.NbrOfPhotosInAlbum)
        Dim photo As PhotoItem = album.Photos(0)
        Assert.Equal(IO.Path.GetFileName(photo.ImagePath), photo.Caption)
        Assert.Equal(IO.Path.GetFullPath(photo.ImagePath), photo.ToolTip)
        Assert.Equal("1 / 1", PageInfo())
        Assert.NotNull(Box(0).Image)
    End Sub

    <Fact>
    Public Sub LoadPhotosFromAlbumFileReadsMyAlbum1OrSaysItIsMissing()
        PlaceBesideExe("myAlbum1.alb")
        Click("btnLoadAlbum")
        ' The copied album file lists three photos whose captions are their file names.
        Assert.Equal({"photo1.jpg", "photo2.jpg", "photo3.jpg"}, album.Photos.Cast(Of PhotoItem).Select(Function(p) p.Caption))
        Assert.NotNull(Box(0).Image)
        ' With the copy deleted the same button shows the missing-file message, and the three
        ' photos stay.
        IO.File.Delete(placed(0))
        Using answers As New Dialogs("OK")
            Click("btnLoadAlbum")
            Assert.StartsWith("Φόρτωση album: Δεν μπορώ να βρω", answers.Seen.Single())
        End Using
        Assert.Equal(3, album.NbrOfPhotosInAlbum)
    End Sub

    <Fact>
    Public Sub SaveWritesAFileThatLoadsBackOrRefusesAnEmptyAlbum()
        ' With no answers queued, Dialogs cancels the empty album's message box after recording
        ' it.
        Using answers As New Dialogs()
            Click("btnSave")
            Assert.Equal("Αποθήκευση album: Δεν υπάρχουν φωτογραφίες για αποθήκευση", answers.Seen.Single())
        End Using
        album.Photos.Add(New PhotoItem("a.jpg", "A", "tip A"))
        album.Photos.Add(New PhotoItem("b.jpg", "B", "tip B"))
        Dim path As String = IO.Path.Combine(IO.Path.GetTempPath(), "saved.alb")
        ' A file left by an earlier run is removed first, so what loads back is this run's save.
        IO.File.Delete(path)
        ' Save names the file in the save dialog; OK closes the message box that follows.
        Using New Dialogs("Save|" & path, "OK")
            Click("btnSave")
        End Using
        album.Photos.Clear()
        ' Loading back must give each photo's path, caption and tooltip unchanged and in order.
        Assert.True(album.LoadPhotos(path))
        Assert.Equal({"a.jpg|A|tip A", "b.jpg|B|tip B"}, album.Photos.Cast(Of PhotoItem).Select(Function(p) p.ImagePath & "|" & p.Caption & "|" & p.ToolTip))
    End Sub

    <Fact>
    Public Sub AddPutsTheChosenImageInWithCaptionNewUnlessCancelled()
        ' Cancelling the open dialog adds nothing.
        Using New Dialogs("Cancel")
            Click("btnAddPhoto")
        End Using
        Assert.Equal(0, album.NbrOfPhotosInAlbum)
        Using New Dialogs("Open|" & Dialogs.Jpeg("added.jpg", 40, 20))
            Click("btnAddPhoto")
        End Using
        ' The added photo's caption is New, both in the list and on the first box's label.
        Assert.Equal("New", album.Photos(0).Caption)
        Assert.Equal("New", Dialogs.Find(Of Label)(Box(0), "Caption").Text)
        Assert.NotNull(Box(0).Image)
    End Sub

    <Fact>
    Public Sub DeleteRemovesTheNumberedPhotoAndStepsBackFromAnEmptyPage()
        ' Seven photos put p7 alone on page 2, where the deletes start.
        Fill(7)
        Click("btnNext")
        ' The InputBox gets seven, not a number, and the test expects no deletion.
        Using New Dialogs("OK|seven")
            Click("btnDeletePhoto")
        End Using
        Assert.Equal(7, album.NbrOfPhotosInAlbum)
        ' 8 is beyond the seven photos: a message box closed by OK, then the InputBox again for 7,
        ' three dialogs in all.
        Using answers As New Dialogs("OK|8", "OK", "OK|7")
            Click("btnDeletePhoto")
            Assert.Equal(3, answers.Seen.Count)
        End Using
        ' Deleting p7 empties page 2, so the album steps back to page one.
        Assert.Equal(6, album.NbrOfPhotosInAlbum)
        Assert.Equal("p6", album.Photos(5).Caption)
        Assert.Equal("1 / 1", PageInfo())
        ' Numbers count from one: deleting 2 removes p2, moving p3 to index 1.
        Using New Dialogs("OK|2")
            Click("btnDeletePhoto")
        End Using
        Assert.Equal("p3", album.Photos(1).Caption)
    End Sub

    <Fact>
    Public Sub ClickingAPhotoShowsItsCaptionAndHoveringShowsTheHand()
        Fill(1)
        ' The click shows a message box titled with the form's title and holding the photo's
        ' caption.
        Dim picBox As Control = Dialogs.Find(Of PictureBox)(Box(0), "picBox")
        Using answers As New Dialogs("OK")
            Dialogs.Raise(picBox, "OnClick", EventArgs.Empty)
            Assert.Equal("PhotoAlbumTest: p1", answers.Seen.Single())
        End Using
        ' The cursor is reset first so the hand can come only from the mouse-move handler.
        Cursor.Current = Cursors.Default
        Dialogs.Raise(picBox, "OnMouseMove", New MouseEventArgs(MouseButtons.None, 0, 5, 5, 0))
        Assert.Same(Cursors.Hand, Cursor.Current)
    End Sub

    <Fact>
    Public Sub NavigatorButtonsPageThroughTheAlbum()
        ' Thirteen photos give three pages; a page's first box holds photo 6 × (page − 1) + 1, so
        ' p7 on page 2 and p13 on page 3.
        Fill(13)
        Click("btnNext")
        Assert.Equal("2 / 3", PageInfo())
        Assert.Equal("p7", Box(0).CaptionText)
        Click("btnLast")
        Assert.Equal("3 / 3", PageInfo())
        Assert.Equal("p13", Box(0).CaptionText)
        ' Boxes past p13 on the last page are blank.
        Assert.Equal("", Box(1).CaptionText)
        ' Next on the last page stays there.
        Click("btnNext")
        Assert.Equal("3 / 3", PageInfo())
        Click("btnPrevious")
        Assert.Equal("2 / 3", PageInfo())
        Click("btnFirst")
        Assert.Equal("1 / 3", PageInfo())
        Assert.Equal("p1", Box(0).CaptionText)
    End Sub

    ''' <summary>
    ''' A folder is deleted with its files; File.Delete then finds no file at that path, which it
    ''' allows without error.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        form.Dispose()
        For Each target As String In placed
            If IO.Directory.Exists(target) Then IO.Directory.Delete(target, True)
            IO.File.Delete(target)
        Next
    End Sub
End Class
