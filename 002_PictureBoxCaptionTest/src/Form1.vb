' Shows how a PictureBoxCaption control behaves on a form. Buttons toggle its visibility and
' caption, a file dialog loads an image (its file name becomes the caption and its full path the
' tooltip), and three radio buttons pick its image size mode. On load, the radio button matching
' the current mode is checked. ShowImageDimensions refreshes the dimensions label at start-up and
' after each image load.
Imports PictureBoxCaption

Partial Public Class Form1

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call
    End Sub

    ''' <summary>
    ''' Windows Forms and common dialogs such as OpenFileDialog need the single-threaded apartment.
    ''' </summary>
    <STAThread()> Shared Sub Main()
        Application.Run(New Form1())
    End Sub

    Private Sub Form1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.PictureBoxCaption1.BackColorInvisible = Me.BackColor
        ' Επιλογή ποια φάση εικόνας ισχύει
        Select Case True
            Case Me.PictureBoxCaption1.ImageSizeMode = PictureBoxCaption.PictureBoxCaption.ImageSizeModeEnum.Normal
                Me.rdNormal.Checked = True
            Case Me.PictureBoxCaption1.ImageSizeMode = PictureBoxCaption.PictureBoxCaption.ImageSizeModeEnum.CenterImage
                Me.rdCenter.Checked = True
            Case Me.PictureBoxCaption1.ImageSizeMode = PictureBoxCaption.PictureBoxCaption.ImageSizeModeEnum.StretchImage
                Me.rdStretch.Checked = True
        End Select
        ' Εμφάνιση διαστάσεων
        Me.ShowImageDimensions()
    End Sub

    Private Sub btnVisibleOnOff_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnVisibleOnOff.Click
        Me.PictureBoxCaption1.VisibleControl = Not (Me.PictureBoxCaption1.VisibleControl)
    End Sub

    Private Sub btnCaptionOnOff_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCaptionOnOff.Click
        Me.PictureBoxCaption1.CaptionVisible = Not (Me.PictureBoxCaption1.CaptionVisible)
    End Sub

    Private Sub btnLoadImage_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnLoadImage.Click
        Dim ofd As New OpenFileDialog()
        ofd.Filter = "Bitmap *.bmp|*.bmp|JPEG *.jpg|*.jpg|GIF *.gif|*.gif|PNG *.png|*.png"
        ' Filter indexes start at 1, so 2 preselects the JPEG entry.
        ofd.FilterIndex = 2
        ofd.ShowDialog()
        Try
            ' Only a non-empty file name is loaded, so closing the dialog without picking a file
            ' changes nothing.
            If ofd.FileName.Length > 0 Then
                ' The control keeps its own copy, so the file is released at once.
                Using loaded As Image = Image.FromFile(ofd.FileName)
                    Me.PictureBoxCaption1.Image = loaded
                End Using
                Me.PictureBoxCaption1.CaptionText = System.IO.Path.GetFileName(ofd.FileName)
                Me.PictureBoxCaption1.ImageToolTip = ofd.FileName
                Me.ShowImageDimensions()
            End If
        Catch
            MsgBox("Πρόβλημα στο άνοιγμα του αρχείου εικόνας", MsgBoxStyle.Exclamation, "Φόρτωση εικόνας")
        Finally
            ofd.Dispose()
        End Try
    End Sub

    Private Sub Rd_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles rdNormal.CheckedChanged, rdCenter.CheckedChanged, rdStretch.CheckedChanged
        ' All three radio buttons share this handler, which picks the mode from the sender's Name,
        ' looked up late-bound at run time.
        Select Case sender.name
            Case "rdNormal"
                Me.PictureBoxCaption1.ImageSizeMode = PictureBoxCaption.PictureBoxCaption.ImageSizeModeEnum.Normal
            Case "rdCenter"
                Me.PictureBoxCaption1.ImageSizeMode = PictureBoxCaption.PictureBoxCaption.ImageSizeModeEnum.CenterImage
            Case "rdStretch"
                Me.PictureBoxCaption1.ImageSizeMode = PictureBoxCaption.PictureBoxCaption.ImageSizeModeEnum.StretchImage
        End Select
    End Sub

    Private Sub PictureBoxCaption1_OnImageMouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PictureBoxCaption1.OnImageMouseMove
        Me.Label1.Text = "Ωραία εικόνα"
    End Sub

    Private Sub PictureBoxCaption1_OnImageMouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles PictureBoxCaption1.OnImageMouseLeave
        Me.Label1.Text = ""
    End Sub

    Private Sub ShowImageDimensions()
        If Me.PictureBoxCaption1.Image Is Nothing Then
            Me.LblDimensions.Text = "Φυσικές διαστάσεις : "
        Else
            Try
                ' For bitmaps, PhysicalDimension is in pixels, so a 640 by 480 JPEG shows "640 x
                ' 480". A failure leaves the previous label text in place.
                Dim sizF As System.Drawing.SizeF = Me.PictureBoxCaption1.Image.PhysicalDimension
                Me.LblDimensions.Text = "Φυσικές διαστάσεις : " & sizF.Width & " x " & sizF.Height
            Catch
            End Try
        End If
    End Sub
End Class
