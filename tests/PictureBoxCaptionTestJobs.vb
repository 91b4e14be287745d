' Jobs 9 to 14: the real 002 Form1 with its PictureBoxCaption, driven through its controls.
Public Class PictureBoxCaptionTestJobs
    Implements IDisposable

    ''' <summary>
    ''' A fresh Form1 for each test, as xUnit builds one instance per test.
    ''' </summary>
    Private ReadOnly form As New PictureBoxCaption_Test.Form1()
    Private ReadOnly box As PictureBoxCaption.PictureBoxCaption
    Private ReadOnly picBox As PictureBox
    Private ReadOnly caption As Label

    Public Sub New()
        form.Show()
        Application.DoEvents()
        box = Dialogs.Find(Of PictureBoxCaption.PictureBoxCaption)(form, "PictureBoxCaption1")
        picBox = Dialogs.Find(Of PictureBox)(box, "picBox")
        ' Found by name inside the control, so the asserts read the inner picture box and label
        ' directly.
        caption = Dialogs.Find(Of Label)(box, "Caption")
    End Sub

    Private Sub Click(name As String)
        ' Held as Object so PerformClick binds late: it serves both buttons and radio buttons,
        ' whose common base type declares no PerformClick.
        Dim button As Object = Dialogs.Find(Of Control)(form, name)
        button.PerformClick()
        Application.DoEvents()
    End Sub

    ''' <summary>
    ''' Renders the inner picture box to a bitmap and reads one pixel, so asserts check what is
    ''' drawn rather than property values.
    ''' </summary>
    Private Function Pixel(x As Integer, y As Integer) As Color
        Using shot As New Bitmap(picBox.Width, picBox.Height)
            picBox.DrawToBitmap(shot, New Rectangle(0, 0, shot.Width, shot.Height))
            Return shot.GetPixel(x, y)
        End Using
    End Function

    <Fact>
    Public Sub StartShowsCaptionSizeModeAndDimensions()
        Assert.Equal("Caption εικόνας", caption.Text)
        Assert.True(Dialogs.Find(Of RadioButton)(form, "rdCenter").Checked)
        Assert.Equal("Φυσικές διαστάσεις : ", Dialogs.Find(Of Label)(form, "LblDimensions").Text)
    End Sub

    <Fact>
    Public Sub VisibleOnOffShowsTheFormColourThenRestores()
        ' Hidden, both parts vanish and the control takes the form's colour; shown again, both
        ' return and the colour goes back to black.
        Click("btnVisibleOnOff")
        Assert.False(picBox.Visible)
        Assert.False(caption.Visible)
        Assert.Equal(form.BackColor, box.BackColor)
        Click("btnVisibleOnOff")
        Assert.True(picBox.Visible)
        Assert.True(caption.Visible)
        Assert.Equal(Color.Black, box.BackColor)
    End Sub

    <Fact>
    Public Sub CaptionOnOffGivesThePictureTheFullHeight()
        ' Without the caption the picture takes the whole height; with it, the height left above
        ' the label.
        Click("btnCaptionOnOff")
        Assert.False(caption.Visible)
        Assert.Equal(box.Height, picBox.Height)
        Click("btnCaptionOnOff")
        Assert.True(caption.Visible)
        Assert.Equal(box.Height - caption.Height, picBox.Height)
    End Sub

    <Fact>
    Public Sub LoadImageShowsItWithNameToolTipAndDimensions()
        ' A 40 x 20 file chosen in the open dialog: caption gets the file name, tooltip the full
        ' path, the label its size.
        Dim path As String = Dialogs.Jpeg("load.jpg", 40, 20)
        Using New Dialogs("Open|" & path)
            Click("btnLoadImage")
        End Using
        Assert.NotNull(box.Image)
        Assert.Equal("load.jpg", caption.Text)
        Assert.Equal(path, box.ImageToolTip)
        Assert.Equal("Φυσικές διαστάσεις : 40 x 20", Dialogs.Find(Of Label)(form, "LblDimensions").Text)
    End Sub

    <Fact>
    Public Sub SizeModeButtonsRedrawTheImage()
        ' The image is red on its left half; centred in the box, its corner point shows the black
        ' background.
        box.Image = Image.FromFile(Dialogs.Jpeg("mode.jpg", 40, 20))
        Assert.Equal(Color.Black.ToArgb(), Pixel(5, 5).ToArgb())
        ' Stretch covers the whole box, so the corner turns red; R above 200 allows for JPEG
        ' error.
        Click("rdStretch")
        Assert.Equal(PictureBoxCaption.PictureBoxCaption.ImageSizeModeEnum.StretchImage, box.ImageSizeMode)
        Assert.True(Pixel(5, 5).R > 200)
        ' Normal draws at natural size from the top left, so the top corner is red and a point
        ' near the bottom, below the image's 20 rows, is black.
        Click("rdNormal")
        Assert.True(Pixel(5, 5).R > 200)
        Assert.Equal(Color.Black.ToArgb(), Pixel(5, picBox.Height - 5).ToArgb())
        Click("rdCenter")
        Assert.Equal(Color.Black.ToArgb(), Pixel(5, 5).ToArgb())
        ' Without the caption the picture is taller than wide: a wide and a square image keep
        ' their ratio, the full width and their own height, centred.
        Click("btnCaptionOnOff")
        ' The wide image fills the width at half that height, centred, so its top edge is (h −
        ' w/2)/2; a 100-wide, 200-high box gives 75, with black 3 above and red 3 below.
        Dim top As Integer = (picBox.Height - picBox.Width \ 2) \ 2
        Assert.Equal(Color.Black.ToArgb(), Pixel(5, top - 3).ToArgb())
        Assert.True(Pixel(5, top + 3).R > 200)
        box.Image = Image.FromFile(Dialogs.Jpeg("square.jpg", 20, 20))
        ' A square image at full width is as tall as the box is wide, still shorter than the box,
        ' so the top stays black.
        Assert.Equal(Color.Black.ToArgb(), Pixel(5, 2).ToArgb())
    End Sub

    <Fact>
    Public Sub MouseOverTheImageWritesTheLabel()
        ' Moving over the picture writes Form1's Label1; leaving clears it.
        Dialogs.Raise(picBox, "OnMouseMove", New MouseEventArgs(MouseButtons.None, 0, 5, 5, 0))
        Assert.Equal("Ωραία εικόνα", Dialogs.Find(Of Label)(form, "Label1").Text)
        Dialogs.Raise(picBox, "OnMouseLeave", EventArgs.Empty)
        Assert.Equal("", Dialogs.Find(Of Label)(form, "Label1").Text)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        form.Dispose()
    End Sub
End Class
