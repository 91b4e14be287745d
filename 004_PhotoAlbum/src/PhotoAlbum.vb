' Shows a collection of photos as a paged grid of captioned picture boxes inside a user control,
' with navigation buttons and a page label. The grid size and spacing properties, the Load handler
' and OnResize rebuild the boxes by calling CalculatePictureBoxes, FormatPictureBoxes and
' AddPicBoxHandlers in that order, while style properties only restyle the boxes that already
' exist. RefreshPhotosInPage turns the page number and each box's position into an index into
' Photos and loads that image from disk. GetPhoto reverses the same mapping so that box events are
' raised again with the matching PhotoItem. Save and LoadPhotos write and read a line-based album
' text file in which a separator line ends each photo.
Imports System.IO
Imports PictureBoxCaption


''' <summary>
''' The designer uses OnImageClick as the default event and RowsPerPage as the default property for
''' this control.
''' </summary>
<System.ComponentModel.DefaultEventAttribute("OnImageClick"), _
    System.ComponentModel.DefaultPropertyAttribute("RowsPerPage"), _
    System.AttributeUsage((AttributeTargets.Assembly Or AttributeTargets.Module Or AttributeTargets.Class Or AttributeTargets.Struct Or AttributeTargets.Enum Or AttributeTargets.Constructor Or AttributeTargets.Method Or AttributeTargets.Property Or AttributeTargets.Field Or AttributeTargets.Event Or AttributeTargets.Interface Or AttributeTargets.Parameter Or AttributeTargets.Delegate Or AttributeTargets.ReturnValue))> _
Public Class PhotoAlbum
	Inherits System.Windows.Forms.UserControl

    ''' <summary>
    ''' A line made up of only this character closes one photo record in an album file, and the two
    ''' header lines that Save writes begin with it. LoadPhotos compares whole lines against it, so
    ''' a header line is not mistaken for a separator.
    ''' </summary>
    Const SeparatorLineString As String = "'"

	' Public Enums ***************************************************************
    Public Enum ImageSizeModeEnum
        ''' <summary>
        ''' FormatPictureBox hands this value straight to each box's ImageSizeMode.
        ''' </summary>
        Normal = 0
        StretchImage = 1
        CenterImage = 2
    End Enum


    ' Steiko frailaki ****************************************************************
	Dim _picBoxWidth As Single = 128
	''' <summary>
	''' Both size fields are overwritten by CalculatePictureBoxes before any box is created, so
	''' these starting values never reach the layout.
	''' </summary>
	Dim _picBoxHeight As Single = 136
	''' <summary>
	''' Page numbers are 1-based, and RefreshPhotosInPage only stores a value between 1 and
	''' NbrOfPages.
	''' </summary>
	Dim _CurrentPage As Integer = 1
	''' <summary>
	''' Lets OnResize skip the resize that arrives before the control loads, because the Load
	''' handler builds the grid at that point.
	''' </summary>
	Dim _isFirstLoad As Boolean = True

	''' <summary>
	''' Rows and columns are kept at 1 or more by the constructor and the setters, so the page-size
	''' products used in NbrOfPages and elsewhere are never zero.
	''' </summary>
	Dim _RowsPerPage As Integer
	Dim _ColumnsPerPage As Integer
	Dim _SpaceWidth As Single
	Dim _SpaceHeight As Single

	Dim _ImageBackColor As Color
	Dim _ImageBorderStyle As BorderStyle
	Dim _ImageSizeMode As ImageSizeModeEnum
	Dim _CaptionBackColor As Color
	Dim _CaptionTextAlign As ContentAlignment
	Dim _CaptionHeight As Single
	Dim _CaptionBorderStyle As BorderStyle
	Dim _CaptionVisible As Boolean

	Dim _InfoPageBackColor As Color
	Dim _InfoPageForeColor As Color
	Dim _InfoPageFont As font
	Dim _NavigationVisible As Boolean
	Dim _PageLabelVisible As Boolean

    ' Steiko keimeno gia to Album *************************************************
	Public Photos As PhotoCollection
	Dim _strAbout As String

	''' <summary>
	''' Defaults are set after InitializeComponent because the constructor writes to LblSelisInfo,
	''' which must already exist. The label reads "1 / 1" because NbrOfPages reports one page for an
	''' empty album.
	''' </summary>
	Public Sub New()
		MyBase.New()

		'This call is required by the Windows Form Designer.
		InitializeComponent()
		'Add any initialization after the InitializeComponent() call

		'Arxikopoiisi twn metavliton
		_RowsPerPage = 2
		_ColumnsPerPage = 3
		_SpaceWidth = 4
		_SpaceHeight = 4

		_ImageBackColor = System.Drawing.Color.Black
		_ImageBorderStyle = BorderStyle.None
		_ImageSizeMode = ImageSizeModeEnum.CenterImage
		_CaptionBackColor = System.Drawing.Color.White
		_CaptionBorderStyle = BorderStyle.None
		_CaptionTextAlign = ContentAlignment.MiddleCenter
		_CaptionHeight = 23
		_CaptionVisible = True

		_InfoPageBackColor = System.Drawing.Color.White
		_InfoPageForeColor = System.Drawing.Color.Black
		' Takes a separate Font built from the base font's family, size and style instead of
		' sharing the base control's Font object.
		_InfoPageFont = New Font(MyBase.Font.FontFamily, MyBase.Font.Size, MyBase.Font.Style)
		_PageLabelVisible = True
		_NavigationVisible = True

		Photos = New PhotoCollection
		LblSelisInfo.Text = "1 / 1"

		_strAbout = "PhotoAlbum Ver 1.0 - By Alex Sample"
	End Sub


    ' Properties ********************************************************************
	<System.ComponentModel.BrowsableAttribute(True), _
	 System.ComponentModel.CategoryAttribute("Appearance"), _
	 System.ComponentModel.DescriptionAttribute("Γραμμές εικόνων ανά σελίδα"), _
	 System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Always)> _
	Public Property RowsPerPage() As Integer
		Get
			Return _RowsPerPage
		End Get
		Set(ByVal Value As Integer)
			' Zero and negative values are ignored without an error. A value equal to the current
			' one is skipped so the grid is not rebuilt for no change.
			If Value <= 0 Then Exit Property
			If Value <> _RowsPerPage Then
				_RowsPerPage = Value
				' Rebuilding removes every box and creates new, empty ones. Images appear again
				' only after RefreshPhotosInPage runs, which OnResize does outside design mode.
				CalculatePictureBoxes()
				FormatPictureBoxes()
				AddPicBoxHandlers()
			End If
		End Set
	End Property

	<System.ComponentModel.BrowsableAttribute(True), _
	 System.ComponentModel.CategoryAttribute("Appearance"), _
	 System.ComponentModel.DescriptionAttribute("Στήλες εικόνων ανά σελίδα"), _
	 System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Always)> _
	Public Property ColumnsPerPage() As Integer
		Get
			Return _ColumnsPerPage
		End Get
		Set(ByVal Value As Integer)
			If Value <= 0 Then Exit Property
			If Value <> _ColumnsPerPage Then
				_ColumnsPerPage = Value
				CalculatePictureBoxes()
				FormatPictureBoxes()
				AddPicBoxHandlers()
			End If
		End Set
	End Property


	<System.ComponentModel.BrowsableAttribute(True), _
	 System.ComponentModel.CategoryAttribute("Appearance"), _
	 System.ComponentModel.DescriptionAttribute("Απόσταση μεταξύ των εικόνων στη γραμμή"), _
	 System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Always)> _
	Public Property SpaceWidth() As Single
		Get
			Return _SpaceWidth
		End Get
		Set(ByVal Value As Single)
			If Value <= 0 Then Exit Property
			If Value <> _SpaceWidth Then
				' Spacing is accepted only if it is smaller than the panel width. Any other value
				' is dropped without a message, and the old spacing stays in effect.
				If Value < PanelPicBoxes.Width Then
					_SpaceWidth = Value
					CalculatePictureBoxes()
					FormatPictureBoxes()
					AddPicBoxHandlers()
				End If
			End If
		End Set
	End Property

	<System.ComponentModel.BrowsableAttribute(True), _
 	 System.ComponentModel.CategoryAttribute("Appearance"), _
	 System.ComponentModel.DescriptionAttribute("Απόσταση μεταξύ των εικόνων στη στήλη"), _
	 System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Always)> _
	Public Property SpaceHeight() As Single
		Get
			Return _SpaceHeight
		End Get
		Set(ByVal Value As Single)
			If Value <= 0 Then Exit Property
			If Value <> _SpaceHeight Then
				' Works like SpaceWidth but checks the value against the panel height.
				If Value < PanelPicBoxes.Height Then
					_SpaceHeight = Value
					CalculatePictureBoxes()
					FormatPictureBoxes()
					AddPicBoxHandlers()
				End If
			End If
		End Set
	End Property


	<System.ComponentModel.BrowsableAttribute(False), _
	 System.ComponentModel.CategoryAttribute("Appearance"), _
	 System.ComponentModel.DescriptionAttribute("Πλήθος εικόνων στο Album"), _
	 System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Always)> _
	Public ReadOnly Property NbrOfPhotosInAlbum() As Integer
		Get
			' Reads the collection count on every call, so it always matches the current contents
			' of Photos.
			NbrOfPhotosInAlbum = Photos.Count
		End Get
	End Property

	<System.ComponentModel.BrowsableAttribute(False), _
	 System.ComponentModel.CategoryAttribute("Appearance"), _
	 System.ComponentModel.DescriptionAttribute("Πλήθος εικόνων στη σελίδα"), _
	 System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Always)> _
	Public ReadOnly Property NbrOfPhotosInPage(ByVal PageNbr As Integer) As Integer
		Get
			Dim myNbrOfPages As Integer
			Dim PhotoNbr As Integer
			Dim PhotosPerPage As Integer
			Dim NbrOfAllPhotos As Integer

			myNbrOfPages = NbrOfPages
			' Out-of-range page numbers return 0 and do not throw.
			If PageNbr <= 0 Or PageNbr > myNbrOfPages Then
				NbrOfPhotosInPage = 0
				Exit Property
			End If

    		PhotosPerPage = _RowsPerPage * _ColumnsPerPage

			PhotoNbr = (PageNbr - 1 ) * PhotosPerPage
			NbrOfAllPhotos = NbrOfPhotosInAlbum
			' With 6 photos per page and 14 photos, page 2 starts at 6, and 12 is less than 14, so
			' it holds 6. Page 3 starts at 12, and 18 is not less than 14, so it holds 6 - (18 -
			' 14) = 2.
			NbrOfPhotosInPage = IIf( (PhotoNbr + PhotosPerPage) < NbrOfAllPhotos, PhotosPerPage, (PhotosPerPage - (PhotoNbr + PhotosPerPage - NbrOfAllPhotos)) )
		End Get
	End Property

	<System.ComponentModel.BrowsableAttribute(False), _
	 System.ComponentModel.CategoryAttribute("Appearance"), _
	 System.ComponentModel.DescriptionAttribute("Πλήθος σελίδων στο Album"), _
	 System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Always)> _
	Public ReadOnly Property NbrOfPages() As Integer
		Get
			Dim CntOfPages As Integer
			Dim PhotosPerPage As Integer
			Dim NbrOfWholePages As Integer
			Dim RestPhotos As Integer

      		PhotosPerPage = _RowsPerPage * _ColumnsPerPage
			' Integer division and Mod split the album into full pages and a remainder. With 14
			' photos and 6 per page this gives 2 full pages plus 1 partial page, so 3 pages.
			NbrOfWholePages = NbrOfPhotosInAlbum \ PhotosPerPage
			RestPhotos = NbrOfPhotosInAlbum Mod PhotosPerPage
			If NbrOfWholePages > 0 Then
				CntOfPages = NbrOfWholePages + IIf(RestPhotos > 0, 1, 0)
			Else
				' An album with fewer photos than one page, even with none, still counts as one
				' page, so page 1 is always valid.
				CntOfPages = 1
			End If
			NbrOfPages = CntOfPages
		End Get
	End Property

	<System.ComponentModel.BrowsableAttribute(False), _
	 System.ComponentModel.CategoryAttribute("Appearance"), _
	 System.ComponentModel.DescriptionAttribute("Τρέχουσα σελίδα στο Album"), _
	 System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Always)> _
	Public ReadOnly Property CurrentPage() As Integer
		Get
			CurrentPage = _CurrentPage
		End Get
	End Property

	<System.ComponentModel.BrowsableAttribute(True), _
	 System.ComponentModel.CategoryAttribute("Appearance"), _
	 System.ComponentModel.DescriptionAttribute("Το Background χρώμα των εικόνων"), _
	 System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Always)> _
   	Public Property ImageBackColor() As Color
		Get
			Return _ImageBackColor
		End Get
		Set(ByVal Value As Color)
			' Style setters only restyle the existing boxes through FormatPictureBoxes. They do
			' not rebuild the grid or reload images.
			If _ImageBackColor.Equals(Value) Then Exit Property
			_ImageBackColor = Value
			FormatPictureBoxes()
		End Set
	End Property

	<System.ComponentModel.BrowsableAttribute(True), _
	 System.ComponentModel.CategoryAttribute("Appearance"), _
	 System.ComponentModel.DescriptionAttribute("Το BorderStyle των εικόνων"), _
	 System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Always)> _
	Public Property ImageBorderStyle() As BorderStyle
		Get
			Return _ImageBorderStyle
		End Get
		Set(ByVal Value As BorderStyle)
			If _ImageBorderStyle = Value Then Exit Property
			_ImageBorderStyle = Value
			FormatPictureBoxes()
		End Set
	End Property


	<System.ComponentModel.BrowsableAttribute(True), _
	 System.ComponentModel.CategoryAttribute("Appearance"), _
	 System.ComponentModel.DescriptionAttribute("Το SizeMode των εικόνων"), _
	 System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Always)> _
	Public Property ImageSizeMode() As ImageSizeModeEnum
		Get
			Return _ImageSizeMode
		End Get
		Set(ByVal Value As ImageSizeModeEnum)
			If Value = _ImageSizeMode Then Exit Property
			_ImageSizeMode = Value
			FormatPictureBoxes()
		End Set
	End Property


	<System.ComponentModel.BrowsableAttribute(True), _
	 System.ComponentModel.CategoryAttribute("Appearance"), _
	 System.ComponentModel.DescriptionAttribute("Το BackColor των λεζάντων"), _
	 System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Always)> _
	Public Property CaptionBackColor() As Color
		Get
			Return _CaptionBackColor
		End Get
		Set(ByVal Value As Color)
			If Value = _CaptionBackColor Then Exit Property
			_CaptionBackColor = Value
			FormatPictureBoxes()
		End Set
	End Property

	<System.ComponentModel.BrowsableAttribute(True), _
	 System.ComponentModel.CategoryAttribute("Appearance"), _
	 System.ComponentModel.DescriptionAttribute("Η στοίχιση των λεζάντων"), _
	 System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Always)> _
	Public Property CaptionTextAlign() As ContentAlignment
		Get
			Return _CaptionTextAlign
		End Get
		Set(ByVal Value As ContentAlignment)
			If Value = _CaptionTextAlign Then Exit Property
			_CaptionTextAlign = Value
			FormatPictureBoxes()
		End Set
	End Property

	<System.ComponentModel.BrowsableAttribute(True), _
	 System.ComponentModel.CategoryAttribute("Appearance"), _
	 System.ComponentModel.DescriptionAttribute("To BorderStyle των λεζάντων"), _
	 System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Always)> _
	Public Property CaptionBorderStyle() As BorderStyle
		Get
			Return _CaptionBorderStyle
		End Get
		Set(ByVal Value As BorderStyle)
			If Value = _CaptionBorderStyle Then Exit Property
			_CaptionBorderStyle = Value
			FormatPictureBoxes()
		End Set
	End Property

	<System.ComponentModel.BrowsableAttribute(True), _
	 System.ComponentModel.CategoryAttribute("Appearance"), _
	 System.ComponentModel.DescriptionAttribute("To ύψος των λεζάντων"), _
	 System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Always)> _
	Public Property CaptionHeight() As Single
		Get
			Return _CaptionHeight
		End Get
		Set(ByVal Value As Single)
			If Value = _CaptionHeight Then Exit Property
			_CaptionHeight = Value
			FormatPictureBoxes()
		End Set
	End Property


	<System.ComponentModel.BrowsableAttribute(True), _
	 System.ComponentModel.CategoryAttribute("Appearance"), _
	 System.ComponentModel.DescriptionAttribute("Να φαίνεται η λεζάντα;"), _
	 System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Always)> _
	Public Property CaptionVisible() As Boolean
		Get
			Return _CaptionVisible
		End Get
		Set(ByVal Value As Boolean)
			' Unlike the other setters, this one reformats every box even when the value has not
			' changed.
			_CaptionVisible = Value
			FormatPictureBoxes()
		End Set
	End Property


	<System.ComponentModel.BrowsableAttribute(True), _
	 System.ComponentModel.CategoryAttribute("Appearance"), _
	 System.ComponentModel.DescriptionAttribute("Το Background χρώμα του Page Info"), _
	 System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Always)> _
   	Public Property InfoPageBackColor() As Color
		Get
			Return _InfoPageBackColor
		End Get
		Set(ByVal Value As Color)
			If _InfoPageBackColor.Equals(Value) Then Exit Property
			_InfoPageBackColor = Value
			' Page-info settings go directly to the labels or the navigator panel and do not touch
			' the picture boxes.
			LblSelisInfo.BackColor = Value
		End Set
	End Property

	<System.ComponentModel.BrowsableAttribute(True), _
	 System.ComponentModel.CategoryAttribute("Appearance"), _
	 System.ComponentModel.DescriptionAttribute("Το ForeColor χρώμα του Page Info"), _
	 System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Always)> _
	Public Property InfoPageForeColor() As Color
		Get
			Return _InfoPageForeColor
		End Get
		Set(ByVal Value As Color)
			If _InfoPageForeColor.Equals(Value) Then Exit Property
			_InfoPageForeColor = Value
			LblSelisInfo.ForeColor = Value
			' The foreground color is applied to both the page-count label and the page caption
			' label.
			LblSelis.ForeColor = Value
		End Set
	End Property

	<System.ComponentModel.BrowsableAttribute(True), _
	 System.ComponentModel.CategoryAttribute("Appearance"), _
	 System.ComponentModel.DescriptionAttribute("Το Font του Page Info"), _
	 System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Always)> _
	Public Property InfoPageFont() As Font
		Get
			Return _InfoPageFont
		End Get
		Set(ByVal Value As Font)
			If _InfoPageFont.Equals(Value) Then Exit Property
			' Stores its own copy and gives the label a second copy, so the caller's Font object
			' is not shared with either one.
			_InfoPageFont = New Font(Value.FontFamily, Value.Size, Value.Style)
			LblSelisInfo.Font = New Font(Value.FontFamily, Value.Size, Value.Style)
		End Set
	End Property

	<System.ComponentModel.BrowsableAttribute(True), _
	 System.ComponentModel.CategoryAttribute("Appearance"), _
	 System.ComponentModel.DescriptionAttribute("Να εμφανίζεται η ετικέτα του Info Page;"), _
	 System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Always)> _
	Public Property PageLabelVisible() As Boolean
		Get
			Return _PageLabelVisible
		End Get
		Set(ByVal Value As Boolean)
			If _PageLabelVisible = Value Then Exit Property
			_PageLabelVisible = Value
			LblSelis.Visible = Value
		End Set
	End Property

	<System.ComponentModel.BrowsableAttribute(True), _
	 System.ComponentModel.CategoryAttribute("Appearance"), _
	 System.ComponentModel.DescriptionAttribute("Να εμφανίζονται τα Navigation buttons;"), _
	 System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Always)> _
	Public Property NavigationVisible() As Boolean
		Get
			Return _NavigationVisible
		End Get
		Set(ByVal Value As Boolean)
			If _NavigationVisible = Value Then Exit Property
			_NavigationVisible = Value
			PanelNavigator.Visible = Value
		End Set
	End Property

	<System.ComponentModel.BrowsableAttribute(True), _
	 System.ComponentModel.CategoryAttribute("Appearance"), _
	 System.ComponentModel.DescriptionAttribute("Περί"), _
	 System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Always)> _
	Public ReadOnly Property About() As String
		Get
			Return _strAbout
		End Get
	End Property

	' Events ************************************************************************
    Public Event OnImageLeave(ByVal sender As Object, ByVal e As System.EventArgs, ByVal itemPhoto As PhotoItem)
    Public Event OnImageMouseHover(ByVal sender As Object, ByVal e As System.EventArgs, ByVal itemPhoto As PhotoItem)
    Public Event OnImageEnter(ByVal sender As Object, ByVal e As System.EventArgs, ByVal itemPhoto As PhotoItem)
    Public Event OnImageDoubleClick(ByVal sender As Object, ByVal e As System.EventArgs, ByVal itemPhoto As PhotoItem)
    Public Event OnImageClick(ByVal sender As Object, ByVal e As System.EventArgs, ByVal itemPhoto As PhotoItem)
    Public Event OnImageMouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs, ByVal itemPhoto As PhotoItem)
    Public Event OnImageChanged(ByVal sender As Object, ByVal itemPhoto As PhotoItem)

	' Methods ***********************************************************************
	Private Sub PhotoAlbum_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
		' Builds the grid from the panel size the control has when it loads, but does not fill it
		' with photos.
		CalculatePictureBoxes()
		FormatPictureBoxes()
		AddPicBoxHandlers()
	End Sub

	Protected Overrides Sub OnResize(ByVal e As System.EventArgs)
		MyBase.OnResize(e)

		' After the first resize, every size change rebuilds the grid because box sizes come from
		' the panel size.
		If Not _isFirstLoad Then
			CalculatePictureBoxes()
			FormatPictureBoxes()
			AddPicBoxHandlers()
		End If

		' Refills the new, empty boxes with the current page's photos, except in the designer,
		' where no images are loaded from disk.
		If Not Me.DesignMode And Not _isFirstLoad Then
			RefreshPhotosInPage(_CurrentPage)
		End If

		If _isFirstLoad = True Then _isFirstLoad = False
	End Sub

	''' <summary>
	''' The parameter has the same name as the CurrentPage property and hides it inside this method.
	''' Requests outside 1 to NbrOfPages are ignored without changing the page.
	''' </summary>
	Public Sub RefreshPhotosInPage(ByVal CurrentPage As Integer)
		Dim myNbrOfPages As Integer
		Dim PhotoNbr As Integer
		Dim PhotosPerPage As Integer
		Dim NbrOfAllPhotos As Integer
		Dim myControl As Control
		Dim picbox As PictureBoxCaption.PictureBoxCaption
		Dim tempPhoto As PhotoItem

		myNbrOfPages = NbrOfPages()
		If CurrentPage <= 0 Or CurrentPage > myNbrOfPages Then Exit Sub

		PhotosPerPage = _RowsPerPage * _ColumnsPerPage
		' Works out the index of the first photo on the page. With 6 photos per page, page 3
		' starts at index 12.
		PhotoNbr = (CurrentPage - 1 ) * PhotosPerPage
		NbrOfAllPhotos = NbrOfPhotosInAlbum

		' The page and the label are updated before any image loads, so they still change even if
		' a later load fails.
		_CurrentPage = CurrentPage
		SetSelisInfo(myNbrOfPages)
		Try
			System.Windows.Forms.Cursor.Current = Cursors.WaitCursor
			' Boxes are filled in the panel's control order, which is the row-by-row order used by
			' CalculatePictureBoxes. GetPhoto relies on that same order.
			For Each myControl In PanelPicBoxes.Controls
				' Relies on late binding to treat each panel child as a captioned picture box.
				picbox = myControl

				If PhotoNbr < NbrOfAllPhotos Then
					' Copies the collection item into a new PhotoItem before reading its path,
					' caption and tool tip.
					tempPhoto = New PhotoItem(Photos(PhotoNbr))
					With picbox
						Try
							If tempPhoto.ImagePath.Length > 0 Then
								' The box keeps its own copy, so the loaded file is released at once.
								Using loaded As Image = Image.FromFile(tempPhoto.ImagePath)
									.Image = loaded
								End Using
							End If
						Catch
							' A missing or unreadable image file leaves the box empty, but the
							' caption and tool tip are still set.
							.Image = Nothing
						End Try
						.CaptionText = tempPhoto.Caption
                        .ImageToolTip = tempPhoto.ToolTip
					End With
					tempPhoto = Nothing
				Else
					With picbox
						' Boxes past the last photo, such as the final boxes on a partial last
						' page, are cleared so images from an earlier page do not stay visible.
						.Image = Nothing
						.CaptionText = ""
					End With
				End If
				picbox = Nothing
				PhotoNbr += 1
			Next
		Catch
		Finally
			' Errors in the loop are swallowed, so the wait cursor is always restored and the
			' boxes after a failing one stay as they were.
			System.Windows.Forms.Cursor.Current = Cursors.Default
		End Try
	End Sub

	Public Sub RefreshPhotosInCurrentPage()
		RefreshPhotosInPage(_CurrentPage)
	End Sub

	''' <summary>
	''' Returns the size of the first box in the panel. If the panel has no boxes, the loop never
	''' runs and the returned size is empty.
	''' </summary>
	Public Function GetPictureBoxCaptionSize() As Size
		Dim Mysize As Size
		Dim myCtrl As Control

		Try
			For Each myCtrl In PanelPicBoxes.Controls
				Mysize = myCtrl.Size
				Exit For
			Next
		Catch
			Mysize = New Size(0, 0)
		End Try

		GetPictureBoxCaptionSize = Mysize
	End Function

    ''' <summary>
    ''' Returns False only when the album is empty or the write fails. A cancelled dialog still
    ''' reaches the final Return True.
    ''' </summary>
    Public Function Save() As Boolean
		Dim NbrPhotos As Integer
		
        NbrPhotos = NbrOfPhotosInAlbum
        If NbrPhotos = 0 Then
			MsgBox("Δεν υπάρχουν φωτογραφίες για αποθήκευση", MsgBoxStyle.OkOnly Or MsgBoxStyle.Information, "Αποθήκευση album")
			Return False
		End If

		Using saveDialog As New SaveFileDialog
        With saveDialog
    		.InitialDirectory = System.Environment.CurrentDirectory
    		.Filter = "Album file (*.alb)|*.alb"
    		.CheckPathExists = True
            .OverwritePrompt = True
    		.Title = "Αποθήκευση album"
            ' A blank or whitespace-only file name is treated like a cancel, and nothing is
            ' written.
            If .ShowDialog() = System.Windows.Forms.DialogResult.OK And .FileName.Trim.Length > 0 Then
                Dim strFileAlbum As String
                Dim i As Integer
                Dim posls As Integer

        		Try
        			System.Windows.Forms.Cursor.Current = Cursors.WaitCursor

					strFileAlbum = .FileName.Trim
					Using swriter As New IO.StreamWriter(strFileAlbum)
					With swriter
						' The two header lines start with the separator character but are longer
						' than it, so LoadPhotos skips them as lines with no key.
						.WriteLine(SeparatorLineString & "Μην πειράξετε τις γραμμές με τον χαρακτήρα " & SeparatorLineString)
						.WriteLine(SeparatorLineString & "----------------------------------------------")

						posls = NbrPhotos - 1
						For i = 0 To posls
							' Each photo is written as three key=value lines followed by a
							' separator line, which is the record layout LoadPhotos expects.
							.WriteLine("ImagePath=" & Photos(i).ImagePath)
							.WriteLine("Caption=" & Photos(i).Caption)
							.WriteLine("ToolTip=" & Photos(i).ToolTip)
							.WriteLine(SeparatorLineString)
						Next
						swriter.Close()
						MsgBox("Το αρχείο " & IO.Path.GetFileName(strFileAlbum) & " δημιουργήθηκε.", MsgBoxStyle.OkOnly Or MsgBoxStyle.Information, "Αποθήκευση album")
					End With
					End Using

        		Catch ex As Exception
        			MsgBox("Δεν μπορώ να αποθηκεύσω το album.", MsgBoxStyle.OkOnly Or MsgBoxStyle.Information, "Αποθήκευση album")
        			Return False
        		Finally
        			System.Windows.Forms.Cursor.Current = Cursors.Default
        		End Try
	    	End If
        End With
		End Using

		Return True
    End Function

	''' <summary>
	''' Reads the file line by line into Photos. It does not refresh the boxes itself, so the new
	''' photos appear only after a page refresh.
	''' </summary>
	Public Function LoadPhotos(ByVal strFileAlbum As String) As Boolean
		Dim st As System.IO.StreamReader
		Dim line As String
		Dim i As Integer
		Dim tempPhoto As PhotoItem
		Dim left, strValue As String

		Try
			System.Windows.Forms.Cursor.Current = Cursors.WaitCursor

			If Not IO.File.Exists(strFileAlbum) Then
				MsgBox("Δεν μπορώ να βρω το αρχείο album " & strFileAlbum, MsgBoxStyle.OkOnly Or MsgBoxStyle.Information, "Φόρτωση album")
				Return False
			End If

			st = New IO.StreamReader(strFileAlbum)
			line = st.ReadLine()
			' An empty file is rejected before Photos is cleared, so the current album is kept.
			If line Is Nothing Then
				MsgBox("Το αρχείο album είναι κενό", MsgBoxStyle.OkOnly Or MsgBoxStyle.Information, "Φόρτωση album")
				Return False
			End If

			Photos.Clear()
			tempPhoto = New PhotoItem
			' Reading stops at the first empty line, so anything after a blank line in the file is
			' ignored.
			Do While line.Length	> 0
				' InStr is 1-based and returns 0 when the line has no "=". The check below also
				' rejects "=" in the first position, which would mean an empty key.
				i = InStr(1, line, "=", CompareMethod.Binary)
				If i > 1 Then
					' For "ImagePath=x", InStr gives 10, and Substring(0, 9) gives the key
					' "ImagePath". Only the first "=" splits the line, so values may contain "=".
					left = line.Substring(0, i-1)
					Select Case left
					Case "ImagePath"
						strValue = GetPropertyValue(line, i)
						' An empty value is skipped, so that field keeps whatever a new PhotoItem
						' starts with.
						If strValue.Length > 0 Then
							tempPhoto.ImagePath = strValue
						End If

					Case "Caption"
						strValue = GetPropertyValue(line, i)
						If strValue.Length > 0 Then
							tempPhoto.Caption = strValue
						End If

					Case "ToolTip"
						strValue = GetPropertyValue(line, i)
						If strValue.Length > 0 Then
							tempPhoto.ToolTip = strValue
						End If
					End Select
				ElseIf line = SeparatorLineString Then
					' Only a line that is exactly the separator adds the photo built so far. Lines
					' with unknown keys and other lines are ignored.
					Photos.Add(tempPhoto)
					tempPhoto = New PhotoItem
				End If

				line = st.ReadLine
				if line Is Nothing Then
					' At the end of the file, a photo whose fields were read but that has no
					' closing separator line is discarded.
					tempPhoto = Nothing
					Exit Do
				End If
			Loop

			Return True

		Catch ex As Exception
			MsgBox("Πρόβλημα στην ανάγνωση του αρχείου album" & vbCrLf & vbCrLf & ex.Message, MsgBoxStyle.Exclamation Or MsgBoxStyle.OkOnly, "Φόρτωση album")
			LoadPhotos = False
			Exit Function
		Finally
			' st is still Nothing when the file was not found, so the check avoids calling Close
			' on nothing. Every other exit closes the reader here.
			If Not st Is Nothing Then st.Close()
			System.Windows.Forms.Cursor.Current = Cursors.Default
		End Try
	End Function

	''' <summary>
	''' pos is the 1-based position of "=" in the line. For "Caption=Sea", pos is 8, the loop copies
	''' characters 9 to 11, and the result is "Sea".
	''' </summary>
	Private Function GetPropertyValue(ByVal LineItemPhoto As String, ByVal pos As Integer) As String
		Try
			Dim k As Integer
			Dim lchar As String
			Dim strValue As String
			Dim lenLine As Integer

			strValue = ""
			lenLine = LineItemPhoto.Length
			For k = (pos + 1)  To lenLine
				lchar = LineItemPhoto.Substring(k-1, 1)
				strValue = strValue & lchar
			Next

			Return strValue
		Catch
			' Any error returns an empty string, which LoadPhotos treats as a missing value.
			Return ""
		End Try

	End Function

	Private Sub RemovePicBoxes()
		' Removes and discards every box. CalculatePictureBoxes calls this before adding the new
		' grid.
		PanelPicBoxes.Controls.Clear()
	End Sub

	Private Sub FormatPictureBoxes()
		Dim picBox As PictureBoxCaption.PictureBoxCaption
		Dim myControl As Control

		' Restyles every existing box with the current field values without changing their size,
		' position or image.
		For Each myControl In PanelPicBoxes.Controls
			picBox = myControl
			FormatPictureBox(picBox)
		Next
	End Sub

	''' <summary>
	''' Copies every style field onto one box. It runs both when a box is created and when a style
	''' property changes.
	''' </summary>
	Private Sub FormatPictureBox(ByRef picBox As PictureBoxCaption.PictureBoxCaption)
		With picBox
			.ImageBorderStyle = _ImageBorderStyle
			.BackColor = _ImageBackColor
			.ImageSizeMode = _ImageSizeMode
			.CaptionBackColor = _CaptionBackColor
			.CaptionBorderStyle = _CaptionBorderStyle
			.CaptionTextAlign = _CaptionTextAlign
			.CaptionHeight = _CaptionHeight
			.ForeColor = MyBase.ForeColor
			' Each box takes the control's own Font object, so no new Font is made on each pass, and
			' a later change to the control's font reaches the boxes only on the next format pass.
			.Font = MyBase.Font
			.CaptionVisible = _CaptionVisible
		End With
	End Sub

	Private Sub CalculatePictureBoxes()
		Dim NbrOfRows, NbrOfColumns As Integer
		Dim i, j As Integer
		Dim Lpicbox As PictureBoxCaption.PictureBoxCaption
		Dim AvaWidth, AvaHeight As Single
		Dim NavPanelHeight As Single
		Dim LinkX, LinkY As Single

		NbrOfRows = _RowsPerPage
		NbrOfColumns = _ColumnsPerPage
		NavPanelHeight = PanelNavigator.Height

		' The space is subtracted once per column. A 400-pixel-wide panel with 3 columns and a
		' spacing of 4 leaves 388 pixels, so each box is 129.33 pixels wide.
		AvaWidth   = PanelPicBoxes.Width - (NbrOfColumns * SpaceWidth)
		AvaHeight  = PanelPicBoxes.Height - (NbrOfRows * SpaceHeight)
		_picBoxWidth = AvaWidth  / NbrOfColumns
		_picBoxHeight = AvaHeight / NbrOfRows

		RemovePicBoxes()

		LinkY = PanelPicBoxes.Top
		For i = 1  To NbrOfRows
			LinkX = PanelPicBoxes.Left
			For j = 1  To NbrOfColumns
				Lpicbox = New PictureBoxCaption.PictureBoxCaption
				With Lpicbox
					' Single widths are converted to the Integer control size when assigned, while
					' the positions below keep advancing by the unrounded width plus spacing.
					.Width = _picBoxWidth
					.Height = _picBoxHeight
				End With
				FormatPictureBox(Lpicbox)
				Lpicbox.Top = LinkY
				Lpicbox.Left = LinkX

				' Boxes are added row by row, left to right. That order decides which photo index
				' each box shows in RefreshPhotosInPage and GetPhoto.
				PanelPicBoxes.Controls.Add(Lpicbox)
				LinkX = LinkX + _picBoxWidth + SpaceWidth
			Next
			LinkY = LinkY + _picBoxHeight + SpaceHeight
		Next
	End Sub

	Private Sub AddPicBoxHandlers()
		Dim ctrlcount, i As Integer
		Dim picbox As PictureBoxCaption.PictureBoxCaption

		ctrlcount = PanelPicBoxes.Controls.Count
		' Handlers are attached by index to every box in the panel. Each rebuild creates new
		' boxes, so this step has to run again after CalculatePictureBoxes.
		For i = 0 To (ctrlcount-1)
			picbox = PanelPicBoxes.Controls.Item(i)

			AddHandler picbox.OnImageChanged, AddressOf picboxImageChanged
			AddHandler picbox.OnImageMouseMove, AddressOf picboxMouseMove
			AddHandler picbox.OnImageMouseClick, AddressOf picboxClick
			AddHandler picbox.OnImageMouseDoubleClick, AddressOf picboxDoubleClick
			AddHandler picbox.OnImageMouseEnter, AddressOf picboxEnter
			AddHandler picbox.OnImageMouseHover, AddressOf picboxMouseHover
			AddHandler picbox.OnImageMouseLeave, AddressOf picboxLeave
		Next
	End Sub

	Private Sub RemovePicBoxHandlers()
		Dim ctrlcount, i As Integer
		Dim picbox As PictureBoxCaption.PictureBoxCaption

		ctrlcount = PanelPicBoxes.Controls.Count
		For i = 0 To (ctrlcount-1)
			' Detaches the same seven handlers that AddPicBoxHandlers attaches, using the same
			' indexing.
			picbox = PanelPicBoxes.Controls.Item(i)

			RemoveHandler picbox.OnImageChanged, AddressOf picboxImageChanged
			RemoveHandler picbox.OnImageMouseMove, AddressOf picboxMouseMove
			RemoveHandler picbox.OnImageMouseClick, AddressOf picboxClick
			RemoveHandler picbox.OnImageMouseDoubleClick, AddressOf picboxDoubleClick
			RemoveHandler picbox.OnImageMouseEnter, AddressOf picboxEnter
			RemoveHandler picbox.OnImageMouseHover, AddressOf picboxMouseHover
			RemoveHandler picbox.OnImageMouseLeave, AddressOf picboxLeave
		Next
	End Sub

	Private Sub picboxImageChanged(ByVal sender As Object, ByVal newImage As Image)
		Try
			Dim tempPhoto As PhotoItem
			' The sender is passed to GetPhoto, which needs a captioned picture box. All seven
			' forwarding handlers swallow any error, so a failing lookup or listener never reaches
			' the picture box.
			tempPhoto = GetPhoto(sender)
            RaiseEvent OnImageChanged(Me, tempPhoto)
		Catch
		End Try
	End Sub

	Private Sub picboxMouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
		Try
			Dim tempPhoto As PhotoItem
			tempPhoto = GetPhoto(sender)
			RaiseEvent OnImageMouseMove(Me, e, tempPhoto)
		Catch
		End Try
	End Sub

	Private Sub picboxClick(ByVal sender As Object, ByVal e As System.EventArgs)
		Try
			Dim tempPhoto As PhotoItem
			tempPhoto = GetPhoto(sender)
			RaiseEvent OnImageClick(Me, e, tempPhoto)
		Catch
		End Try
	End Sub

	Private Sub picboxDoubleClick(ByVal sender As Object, ByVal e As System.EventArgs)
		Try
			Dim tempPhoto As PhotoItem
			tempPhoto = GetPhoto(sender)
			RaiseEvent OnImageDoubleClick(Me, e, tempPhoto)
		Catch
		End Try
	End Sub

	Private Sub picboxEnter(ByVal sender As Object, ByVal e As System.EventArgs)
		Try
			Dim tempPhoto As PhotoItem
			tempPhoto = GetPhoto(sender)
			RaiseEvent OnImageEnter(Me, e, tempPhoto)
		Catch
		End Try
	End Sub

	Private Sub picboxMouseHover(ByVal sender As Object, ByVal e As System.EventArgs)
		Try
			Dim tempPhoto As PhotoItem
			tempPhoto = GetPhoto(sender)
			RaiseEvent OnImageMouseHover(Me, e, tempPhoto)
		Catch
		End Try
	End Sub

	Private Sub picboxLeave(ByVal sender As Object, ByVal e As System.EventArgs)
		Try
			Dim tempPhoto As PhotoItem
			tempPhoto = GetPhoto(sender)
			RaiseEvent OnImageLeave(Me, e, tempPhoto)
		Catch
		End Try
	End Sub

	Private Sub SetSelisInfo()
		' Asks for the page count each time, while the overload below uses a count the caller
		' already has.
		LblSelisInfo.Text = _CurrentPage & " / " & NbrOfPages
	End Sub

	Private Sub SetSelisInfo(ByVal NbrOfPages As Integer)
		LblSelisInfo.Text = _CurrentPage & " / " & NbrOfPages
	End Sub

	Private Function GetPhoto(ByVal picBox As PictureBoxCaption.PictureBoxCaption) As PhotoItem
		Dim myNbrOfPages As Integer
		Dim PhotoNbrStart As Integer
		Dim NbrOfPicBoxes As Integer
		Dim i As Integer

		myNbrOfPages = NbrOfPages()
		' If the current page is out of range, no photo is reported.
		If _CurrentPage <= 0 Or _CurrentPage > myNbrOfPages Then
			GetPhoto = Nothing
			Exit Function
		End If

		Try
			Dim PhotosPerPage As Integer
			PhotosPerPage = _RowsPerPage * _ColumnsPerPage
			' Uses the read-only CurrentPage property, which returns the same _CurrentPage value
			' checked above.
			PhotoNbrStart = (CurrentPage - 1 ) * PhotosPerPage

			NbrOfPicBoxes = PanelPicBoxes.Controls.Count

			'go through all the picture boxes to find the one
			'that was clicked and retrieve its photo
			For i = 0 To (NbrOfPicBoxes - 1)
				If Not picBox Is Nothing Then
					' Matches by reference, so the box's position in the panel gives its offset
					' within the page. On page 2 with 6 per page, the third box (i = 2) maps to
					' photo index 8.
					If picBox Is PanelPicBoxes.Controls.Item(i) Then
						' A box past the last photo gives an index beyond the collection. If the
						' indexer throws, the Catch below returns Nothing.
						GetPhoto = Photos(PhotoNbrStart + i)
						Exit Function
					End If
				End If
			Next
			GetPhoto = Nothing
		Catch
			GetPhoto = Nothing
		End Try
	End Function

	' Navigation button Event Handlers ********************************************
	Private Sub btnFirst_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnFirst.Click
		' The first-page and previous-page buttons do nothing when already on page 1.
		If _CurrentPage > 1 Then
			RefreshPhotosInPage(1)
			SetSelisInfo()
		End If
	End Sub

	Private Sub btnPrevious_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnPrevious.Click
		If _CurrentPage > 1 Then
			RefreshPhotosInPage(_CurrentPage-1)
			SetSelisInfo()
		End If
	End Sub

	Private Sub btnNext_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnNext.Click
		Dim myNbrOfPages As Integer

		myNbrOfPages = NbrOfPages()
		' The next-page and last-page buttons do nothing on the last page. The page count is read
		' once here and reused.
		If _CurrentPage < myNbrOfPages Then
			RefreshPhotosInPage(_CurrentPage+1)
			SetSelisInfo()
		End If
	End Sub

	Private Sub btnLast_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnLast.Click
		Dim myNbrOfPages As Integer

		myNbrOfPages = NbrOfPages()
		If _CurrentPage < myNbrOfPages Then
			RefreshPhotosInPage(myNbrOfPages)
			SetSelisInfo(myNbrOfPages)
		End If
	End Sub

End Class
