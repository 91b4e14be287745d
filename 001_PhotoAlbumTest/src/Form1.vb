' Drives a PhotoAlbum control from buttons: it fills the album from the JPEG files in an Images
' folder next to the executable, loads and saves an album file, and adds or deletes single photos.
' It also reacts to clicks and mouse moves on pictures. Each change to the Photos collection is
' followed by a refresh call, because the control only redraws when one of those methods is
' called.
Imports PhotoAlbum

Partial Public Class Form1

    ''' <summary>
    ''' Scratch reference shared by the load, add and delete handlers, each of which clears it after
    ''' use; the click and mouse-move handlers' parameters of the same name shadow it.
    ''' </summary>
    Dim itemPhoto As PhotoItem

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub

    Private Sub btnLoadPhotos_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnLoadPhotos.Click
        Dim myPhotos As String()
        Dim i As Integer
        Dim numPhotos As Integer

        ' The Images folder beside the exe.
        myPhotos = System.IO.Directory.GetFiles(System.IO.Path.Combine(Application.StartupPath, "Images"), "*.jpg")
        ' An empty folder gives 0 here, so the loop body never runs.
        numPhotos = myPhotos.GetLength(0)
        ' Clearing first makes this replace the album contents rather than append to them.
        PhotoAlbum1.Photos.Clear()

        For i = 0 To numPhotos - 1
            itemPhoto = New PhotoItem(myPhotos(i))
            itemPhoto.Caption = System.IO.Path.GetFileName(myPhotos(i))
            itemPhoto.ToolTip = System.IO.Path.GetFullPath(myPhotos(i))
            PhotoAlbum1.Photos.Add(itemPhoto)
            itemPhoto = Nothing
        Next
        ' Starts again at page 1, because the previously shown page may no longer exist.
        PhotoAlbum1.RefreshPhotosInPage(1)
    End Sub

    Private Sub btnLoadAlbum_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnLoadAlbum.Click

        ' The "\..\" after the executable's file name climbs to its folder, so the album file is
        ' looked up beside the executable.
        PhotoAlbum1.LoadPhotos(Application.ExecutablePath & "\..\myAlbum1.alb")
        PhotoAlbum1.RefreshPhotosInPage(1)
    End Sub

    Private Sub btnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSave.Click
        PhotoAlbum1.Save()
    End Sub


    Private Sub AddPhoto_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAddPhoto.Click

        Dim fileDlg As New OpenFileDialog()
        fileDlg.InitialDirectory = "Images"
        fileDlg.Filter = "Bitmap *.bmp|*.bmp|JPEG *.jpg|*.jpg|GIF *.gif|*.gif|PNG *.png|*.png"
        fileDlg.FilterIndex = 2
        fileDlg.ShowDialog()

        ' Cancelling the dialog leaves FileName empty, so nothing is added.
        If fileDlg.FileName.Length > 0 Then
            itemPhoto = New PhotoItem(fileDlg.FileName, "New", "New Image")
            PhotoAlbum1.Photos.Add(itemPhoto)
            PhotoAlbum1.RefreshPhotosInCurrentPage()
            itemPhoto = Nothing
        End If

        fileDlg.Dispose()

    End Sub


    Private Sub DeletePhoto_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDeletePhoto.Click

        Dim i As Integer

        i = 0

        Try
DeleteAgain:
            ' The reply is converted implicitly to Integer. Text that is not a number throws, and
            ' the empty Catch skips the deletion.
            i = InputBox("Δώσε τον αριθμό εικόνας", "Διαγραφή εικόνας", i)
            ' Only the upper bound is checked; a reply of 0 or less makes Item(i - 1) throw, which
            ' is also swallowed.
            If i > PhotoAlbum1.NbrOfPhotosInAlbum Then
                MsgBox("Δώσατε αριθμό μεγαλύτερο από το πλήθος των φωτογραφιών. Προσπαθήστε πάλι", MsgBoxStyle.Exclamation, "Διαγραφή εικόνας")
                GoTo DeleteAgain
            End If

            itemPhoto = PhotoAlbum1.Photos.Item(i - 1)

            PhotoAlbum1.Photos.Remove(itemPhoto)
            itemPhoto = Nothing

        Catch

        End Try

        With PhotoAlbum1
            ' Deleting the last photo on page 3 leaves that page empty, so page 2 is shown; page 1
            ' is simply refreshed.
            If .NbrOfPhotosInPage(.CurrentPage) > 0 Then
                .RefreshPhotosInCurrentPage()
            Else
                If .CurrentPage > 1 Then
                    .RefreshPhotosInPage(.CurrentPage - 1)
                Else
                    .RefreshPhotosInPage(1)
                End If
            End If
        End With

    End Sub


    Private Sub PhotoAlbum1_OnImageClick(ByVal sender As Object, ByVal e As System.EventArgs, ByVal itemPhoto As PhotoAlbum.PhotoItem) Handles PhotoAlbum1.OnImageClick
        ' Display the caption of the picture clicked
        If Not itemPhoto Is Nothing Then
            MsgBox(itemPhoto.Caption)

        End If

    End Sub


    ''' <summary>
    ''' Cursor.Current is reset on every move event over a picture.
    ''' </summary>
    Private Sub PhotoAlbum1_OnImageMouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs, ByVal itemPhoto As PhotoAlbum.PhotoItem) Handles PhotoAlbum1.OnImageMouseMove
        ' Change the cursor into "Hand" when the user moves his mouse over a picture
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Hand

    End Sub
End Class
