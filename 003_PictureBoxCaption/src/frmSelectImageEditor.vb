''' <summary>
''' Modal picker that reports its outcome to its host through two properties: ImageSelected holds
''' the chosen image (Nothing after Delete), and IsSelectedNewImage says whether the host should
''' replace its value. Each button sets both and closes the form, and the host reads them after
''' ShowDialog returns.
''' </summary>
Public Class frmSelectImageEditor

	Private _ImageSelected As System.Drawing.Image
	Public Property ImageSelected() As System.Drawing.Image
		Get
			If _ImageSelected Is Nothing Then Return Nothing
			Return Me._ImageSelected
		End Get
		Set(ByVal Value As System.Drawing.Image)
			_ImageSelected = Value
		End Set
	End Property

	Private _IsSelectedNewImage As Boolean
	Public Property IsSelectedNewImage() As Boolean
		Get
			Return _IsSelectedNewImage
		End Get
		Set(ByVal Value As Boolean)
			_IsSelectedNewImage = Value
		End Set
	End Property

	Public Sub New()
		MyBase.New()
		InitializeComponent()
		Me._IsSelectedNewImage = False
	End Sub

	Private Sub btnDeleteImage_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnDeleteImage.Click
		Me.ImageSelected = Nothing
		Me._IsSelectedNewImage = True
		Me.Close()
	End Sub

	Private Sub btnSelectImage_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnSelectImage.Click
		Dim fd As New System.Windows.Forms.OpenFileDialog
		Try
			fd.Filter = "Bitmap *.bmp|*.bmp|JPEG *.jpg|*.jpg|GIF *.gif|*.gif|PNG *.png|*.png"
			' FilterIndex is 1-based, so 2 preselects the JPEG entry.
			fd.FilterIndex = 2
			fd.ShowDialog()
			' A cancelled dialog leaves FileName empty, so the host keeps its current image.
			If fd.FileName.Length > 0 Then
				Me._ImageSelected = Nothing
				' Copying into a new Bitmap and disposing the loaded image stops the returned
				' image from holding the file locked.
				Using loaded As System.Drawing.Image = System.Drawing.Image.FromFile(fd.FileName)
					Me._ImageSelected = New System.Drawing.Bitmap(loaded)
				End Using
				Me._IsSelectedNewImage = True
			Else
				Me._IsSelectedNewImage = False
			End If
		Catch
			MsgBox("Πρόβλημα στο άνοιγμα του αρχείου εικόνας", MsgBoxStyle.Exclamation, "Επιλογή εικόνας")
			' A load failure also leaves the host's value unchanged.
			Me._IsSelectedNewImage = False
		Finally
			' Closes the form and disposes the file dialog on every path, including a failed load.
			fd.Dispose()
			Me.Close()
		End Try

	End Sub

	Private Sub btnCancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnCancel.Click
		Me._IsSelectedNewImage = False
		Me.Close()
	End Sub
End Class
