' Shows an image scaled inside an inner PictureBox, with a text caption label along the bottom, as
' a reusable user control. The control keeps its own bitmap copy and draws it itself in picBox's
' Paint handler, using GetImageRect to fit it by the chosen size mode, instead of handing it to
' picBox.Image. Caption settings live in fields; each setter pushes them to the Caption label, and
' Load pushes them again. CaptionHeight and CaptionVisible resize picBox to fill whatever height
' the caption leaves. VisibleControl hides the content without touching Visible, saving the
' caption state and back colour so that showing it again restores them.
Imports System.ComponentModel
Imports System.Drawing.Design
Imports System.Windows.Forms.Design

<DefaultEvent(""), DefaultProperty("Image"), AttributeUsageAttribute(AttributeTargets.All)> _
Public Class PictureBoxCaption
    Inherits System.Windows.Forms.UserControl

    ''' <summary>
    ''' Last drawing rectangle; GetImageRect overwrites and returns this same field on each paint.
    ''' </summary>
    Dim _rectImage As New Rectangle
    ''' <summary>
    ''' Back colour in use before VisibleControl switched to False, put back when it switches to
    ''' True.
    ''' </summary>
    Dim _BackColorControl As Color
    ''' <summary>
    ''' Caption visibility to restore when VisibleControl returns to True, since hiding the control
    ''' forces the caption off.
    ''' </summary>
    Dim _SavedCaptionVisible As Boolean

#Region "Events"
    ''' <summary>
    ''' Shadows the base event and hides it from the designer and IntelliSense lists.
    ''' </summary>
    <Browsable(False), EditorBrowsable(EditorBrowsableState.Advanced)> _
    Public Shadows Event VisibleChanged(ByVal sender As Object, ByVal e As System.EventArgs)
    ''' <summary>
    ''' Carries the control's own bitmap copy, or Nothing when the image was cleared, not the object
    ''' the caller passed in.
    ''' </summary>
    Public Event OnImageChanged(ByVal sender As Object, ByVal newImage As Image)
    ''' <summary>
    ''' Each OnImageMouse event is raised from a picBox handler below with this control as sender,
    ''' so subscribers never see the inner PictureBox.
    ''' </summary>
    Public Event OnImageMouseDoubleClick(ByVal sender As Object, ByVal e As System.EventArgs)
    Public Event OnImageMouseClick(ByVal sender As Object, ByVal e As System.EventArgs)
    Public Event OnImageMouseHover(ByVal sender As Object, ByVal e As System.EventArgs)
    Public Event OnImageMouseEnter(ByVal sender As Object, ByVal e As System.EventArgs)
    Public Event OnImageMouseLeave(ByVal sender As Object, ByVal e As System.EventArgs)
    Public Event OnImageMouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
#End Region

    Dim _Image As System.Drawing.Image = Nothing

    <Description("Η εικόνα"), Browsable(True), EditorBrowsable(EditorBrowsableState.Always), Category("Picture"), EditorAttribute(GetType(ImageSelectEditor), GetType(UITypeEditor))> _
           Public Property Image() As System.Drawing.Image
        Get
            If _Image Is Nothing Then Return Nothing
            Return _Image
        End Get
        Set(ByVal newImage As System.Drawing.Image)
            ' The previous copy belongs to the control alone, so it is disposed once replaced.
            Dim oldImage As System.Drawing.Image = _Image
            Try
                _Image = Nothing
                If newImage Is Nothing Then
                    picBox.Image = Nothing
                Else
                    ' The copy lets the caller dispose or change its image freely afterwards. If
                    ' the copy throws, _Image stays Nothing (cleared above), so the field never
                    ' points at oldImage, which is disposed after the Try.
                    _Image = New System.Drawing.Bitmap(newImage)
                    ' Forces picBox_Paint, which draws _Image; picBox.Image itself is never set to
                    ' the picture.
                    picBox.Refresh()
                End If
                RaiseEvent OnImageChanged(Me, _Image)
            Catch
                MsgBox("Δεν μπορώ να διαβάσω την εικόνα.", MsgBoxStyle.Exclamation, "Σφάλμα bitmap")
            End Try
            If Not oldImage Is Nothing Then oldImage.Dispose()
        End Set
    End Property

    Dim _ImageBorderStyle As BorderStyle = BorderStyle.None
    <Description("Τύπος περιγράμματος της εικόνας"), Browsable(True), EditorBrowsable(EditorBrowsableState.Always), Category("Picture")> _
    Public Property ImageBorderStyle() As BorderStyle
        Get
            Return _ImageBorderStyle
        End Get
        Set(ByVal value As BorderStyle)
            If Not _ImageBorderStyle = value Then
                _ImageBorderStyle = value
                picBox.BorderStyle = value
            End If
        End Set
    End Property

    Public Enum ImageSizeModeEnum
        Normal
        StretchImage
        CenterImage
    End Enum

    Dim _ImageSizeMode As ImageSizeModeEnum = ImageSizeModeEnum.CenterImage
    <Description("Μορφή μεγέθους της εικόνας"), Browsable(True), EditorBrowsable(EditorBrowsableState.Always), Category("Picture")> _
    Public Property ImageSizeMode() As ImageSizeModeEnum
        Get
            Return _ImageSizeMode
        End Get
        Set(ByVal value As ImageSizeModeEnum)
            If Not _ImageSizeMode = value Then
                _ImageSizeMode = value
                ' A repaint is enough because GetImageRect reads _ImageSizeMode on every paint.
                picBox.Refresh()
            End If
        End Set
    End Property

    Dim _ImageToolTip As String = ""
    <Description("Μορφή μεγέθους της εικόνας"), Browsable(True), EditorBrowsable(EditorBrowsableState.Always), Category("Picture")> _
    Public Property ImageToolTip() As String
        Get
            Return _ImageToolTip
        End Get
        Set(ByVal Value As String)
            If Not _ImageToolTip = Value Then
                _ImageToolTip = Value
                ' The tooltip is attached to picBox only, so it shows while the pointer is over
                ' the picture area, not over the caption.
                Me.ImgToolTip.SetToolTip(Me.picBox, Value)
            End If
        End Set
    End Property

    Dim _CaptionText As String = ""
    <Description("Το κείμενο της λεζάντας"), Browsable(True), EditorBrowsable(EditorBrowsableState.Always), Category("Caption")> _
    Public Property CaptionText() As String
        Get
            Return _CaptionText
        End Get
        Set(ByVal Value As String)
            If Not _CaptionText = Value Then
                _CaptionText = Value
                Caption.Text = Value
            End If
        End Set
    End Property

    Dim _CaptionTextAlign As ContentAlignment = ContentAlignment.MiddleCenter
    <Description("Στοίχιση της λεζάντας"), Browsable(True), EditorBrowsable(EditorBrowsableState.Always), Category("Caption")> _
    Public Property CaptionTextAlign() As ContentAlignment
        Get
            Return _CaptionTextAlign
        End Get
        Set(ByVal value As ContentAlignment)
            If Not _CaptionTextAlign = value Then
                _CaptionTextAlign = value
                Caption.TextAlign = value
            End If
        End Set
    End Property

    Dim _CaptionBackColor As Drawing.Color = Drawing.Color.White
    <Description("To BackColor χρώμα της λεζάντας"), Browsable(True), EditorBrowsable(EditorBrowsableState.Always), Category("Caption")> _
    Public Property CaptionBackColor() As Drawing.Color
        Get
            Return _CaptionBackColor
        End Get
        Set(ByVal value As Drawing.Color)
            ' Unlike the other setters there is no equality check, so the colour is reapplied
            ' every time.
            _CaptionBackColor = value
            Caption.BackColor = value
        End Set
    End Property

    Dim _CaptionBorderStyle As BorderStyle = BorderStyle.FixedSingle
    <Description("Τύπος περιγράμματος της λεζάντας"), Browsable(True), EditorBrowsable(EditorBrowsableState.Always), Category("Caption")> _
    Public Property CaptionBorderStyle() As BorderStyle
        Get
            Return _CaptionBorderStyle
        End Get
        Set(ByVal value As BorderStyle)
            If Not _CaptionBorderStyle = value Then
                _CaptionBorderStyle = value
                Caption.BorderStyle = value
            End If
        End Set
    End Property

    Dim _CaptionHeight As Single
    <Description("To ύψος της λεζάντας"), Browsable(True), EditorBrowsable(EditorBrowsableState.Always), Category("Caption")> _
        Public Property CaptionHeight() As Single
        Get
            Return _CaptionHeight
        End Get
        Set(ByVal value As Single)
            Try
                ' Values of zero or less are ignored silently; values at or above the control
                ' height show a message box and leave the height unchanged.
                If value > 0 Then
                    If value < Me.Height Then
                        _CaptionHeight = value
                        Caption.Height = CInt(value)
                        ' Keeps the caption flush with the bottom edge. Example: control height
                        ' 150, value 30 gives Caption.Top = 120 and a picBox height of 150 - 30 =
                        ' 120. CInt rounds to the nearest even, so 30.5 becomes 30.
                        Caption.Top = CInt(Me.Height - value)
                        ComputePictureHeightByCaptionHeight()
                        Me.picBox.Refresh()
                    Else
                        MsgBox("Δώσατε ύψος μεγαλύτερο από το ύψος του control. Παρακαλώ δώστε μικρότερη τιμή.", MsgBoxStyle.Exclamation, "Λάθος τιμή ύψους Caption")
                    End If
                End If
            Catch
            End Try
        End Set
    End Property

    Dim _CaptionVisible As Boolean = True
    <Description("Αν θα είναι ορατή η λεζάντα"), Browsable(True), EditorBrowsable(EditorBrowsableState.Always), Category("Caption")> _
    Public Property CaptionVisible() As Boolean
        Get
            Return _CaptionVisible

        End Get
        Set(ByVal Value As Boolean)
            ' While the control is hidden, caption changes are refused so that VisibleControl's
            ' hidden state is not undone.
            If _VisibleControl = False Then Exit Property
            _CaptionVisible = Value
            Caption.Visible = Value
            ' Kept in step so that a later hide and show restores this value.
            _SavedCaptionVisible = Value
            If Value = True Then
                ComputePictureHeightByCaptionHeight()
                picBox.Refresh()
            Else
                ' With no caption, the picture takes the full control height.
                picBox.Height = Me.Height
                picBox.Refresh()
            End If
        End Set
    End Property

    Dim _VisibleControl As Boolean = True
    <Description("Αν θα είναι ορατό το Control"), Browsable(True), EditorBrowsable(EditorBrowsableState.Always), Category("Appearance")> _
    Public Property VisibleControl() As Boolean
        Get
            Return _VisibleControl
        End Get
        Set(ByVal Value As Boolean)
            ' The back colour is saved and restored only when the visibility really changes, so
            ' a repeated value, as Load applies, keeps the colour the host has set.
            Dim wasVisible As Boolean = _VisibleControl
            ' Must be set before calling CaptionVisible below, because that setter exits early
            ' while _VisibleControl is False.
            _VisibleControl = Value
            If Value = True Then
                Me.picBox.Visible = True
                CaptionVisible = _SavedCaptionVisible
                If Not wasVisible Then Me.BackColor = _BackColorControl
            Else
                Me.picBox.Visible = False
                _SavedCaptionVisible = _CaptionVisible
                ' Set directly on the label, since the CaptionVisible setter would now exit
                ' without doing anything.
                Me.Caption.Visible = False
                If wasVisible Then _BackColorControl = Me.BackColor
                ' This goes through OnBackColorChanged, so picBox gets the same colour while the
                ' caption keeps its own.
                Me.BackColor = _BackColorInvisible
            End If
        End Set
    End Property

    Dim _BackColorInvisible As Color = Drawing.Color.FromKnownColor(KnownColor.Control)
    <Description("To χρώμα φόντου όταν το control δεν είναι ορατό"), Browsable(True), EditorBrowsable(EditorBrowsableState.Always), Category("Appearance")> _
    Public Property BackColorInvisible() As Color
        Get
            Return _BackColorInvisible
        End Get
        Set(ByVal Value As Color)
            ' Only stored; it takes effect the next time VisibleControl is set to False, including
            ' the reapply in Load.
            If Not _BackColorInvisible.Equals(Value) Then
                _BackColorInvisible = Value
            End If
        End Set
    End Property

    <EditorBrowsable(EditorBrowsableState.Advanced), Browsable(False)> _
    Public Shadows Property Visible() As Boolean
        Get
            ' Passes straight through to the base control; only its designer visibility differs.
            Return MyBase.Visible
        End Get
        Set(ByVal Value As Boolean)
            MyBase.Visible = Value
        End Set
    End Property

    <EditorBrowsable(EditorBrowsableState.Advanced), Browsable(False)> _
    Protected Overrides Sub OnVisibleChanged(ByVal e As System.EventArgs)
        MyBase.OnVisibleChanged(e)
    End Sub

    Dim _strAbout As String = "PictureBoxCaption Ver 1.2 - By Alex Sample"
    <Description("Περί"), Browsable(True), EditorBrowsable(EditorBrowsableState.Always), Category("Appearance")> _
    Public ReadOnly Property About() As String
        Get
            Return _strAbout
        End Get
    End Property

    Public Sub New()
        MyBase.New()
        InitializeComponent()
        ' Takes the starting caption height from the label as laid out by InitializeComponent.
        _CaptionHeight = Caption.Height
        _SavedCaptionVisible = _CaptionVisible
        _BackColorControl = Me.BackColor
    End Sub

    Private Sub PictureBoxCaption_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        With Me.picBox
            .BorderStyle = _ImageBorderStyle
            ' Clears picBox's own image so that only the bitmap drawn in picBox_Paint appears.
            .Image = Nothing
        End With

        With Me.Caption
            .Text = _CaptionText
            .BorderStyle = _CaptionBorderStyle
            .TextAlign = _CaptionTextAlign
            .Visible = _CaptionVisible
            .BackColor = _CaptionBackColor
        End With
        ' Reapplies the stored value so that a control hidden at design time is hidden at run
        ' time, with its colours saved. This also restores the caption and resizes picBox when the
        ' value is True.
        Me.VisibleControl = Me._VisibleControl

        Me.ImgToolTip.SetToolTip(Me.picBox, Me._ImageToolTip)
    End Sub

    Protected Overrides Sub OnResize(ByVal e As System.EventArgs)
        MyBase.OnResize(e)
        ' Repaints so that GetImageRect fits the image to the new picBox size.
        picBox.Refresh()
    End Sub

    Public Overrides Sub Refresh()
        MyBase.Refresh()
        picBox.Refresh()
    End Sub

    Protected Overrides Sub OnBackColorChanged(ByVal e As System.EventArgs)
        MyBase.OnBackColorChanged(e)
        Me.picBox.BackColor = Me.BackColor
        ' Reasserts the caption's own colour so that it stays independent of the control's back
        ' colour.
        Me.Caption.BackColor = _CaptionBackColor
    End Sub

    Protected Overrides Sub OnFontChanged(ByVal e As System.EventArgs)
        MyBase.OnFontChanged(e)
        With Me.Font
            ' Gives the caption its own Font instance with the same family, size and style.
            Me.Caption.Font = New Font(.FontFamily, .Size, .Style)
        End With
    End Sub

    Protected Overrides Sub OnForeColorChanged(ByVal e As System.EventArgs)
        MyBase.OnForeColorChanged(e)
        Me.Caption.ForeColor = Me.ForeColor
    End Sub

    Protected Overrides Sub OnBackgroundImageChanged(ByVal e As System.EventArgs)
        MyBase.OnBackgroundImageChanged(e)
        Me.picBox.BackgroundImage = Me.BackgroundImage
    End Sub

    Private Sub picBox_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles picBox.MouseMove
        RaiseEvent OnImageMouseMove(Me, e)
    End Sub

    Private Sub picBox_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles picBox.MouseLeave
        RaiseEvent OnImageMouseLeave(Me, e)
    End Sub

    Private Sub picBox_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles picBox.MouseEnter
        RaiseEvent OnImageMouseEnter(Me, e)
    End Sub

    Private Sub picBox_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles picBox.MouseHover
        RaiseEvent OnImageMouseHover(Me, e)
    End Sub

    Private Sub picBox_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles picBox.Click
        RaiseEvent OnImageMouseClick(Me, e)
    End Sub

    Private Sub picBox_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles picBox.DoubleClick
        RaiseEvent OnImageMouseDoubleClick(Me, e)
    End Sub

    ''' <summary>
    ''' Public so a host can re-fit the picture after changing sizes itself. Example: a control
    ''' height of 150 and a caption height of 30 give picBox a height of 120. Exceptions are
    ''' swallowed.
    ''' </summary>
    Public Sub ComputePictureHeightByCaptionHeight()
        Try
            picBox.Height = Me.Height - Me.Caption.Height
        Catch
        End Try
    End Sub

    Private Sub picBox_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles picBox.Paint
        Try
            ' Nothing is drawn when there is no image or the control is hidden; the Finally block
            ' still restores the cursor on these early Returns.
            If _Image Is Nothing Then Return
            If Not Me.Visible Then Return
            Windows.Forms.Cursor.Current = Cursors.WaitCursor
            _rectImage = GetImageRect(e)

            ' Draws the whole source image, in pixels, scaled into the computed rectangle, so the
            ' size mode decides both scale and position. Any drawing exception is swallowed,
            ' leaving the box unpainted.
            e.Graphics.DrawImage(_Image, _rectImage, 0, 0, _Image.Width, _Image.Height, GraphicsUnit.Pixel)
        Catch
        Finally
            Windows.Forms.Cursor.Current = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' Computes where the image is drawn inside picBox. The image keeps its ratio: the side that
    ''' is longer in proportion to the box fills the matching side of the box, and the other side
    ''' is the image ratio times that drawn side. Example: image 400x200 in a 160x120 box gives
    ''' width 160, height 200/400*160 = 80; CenterImage then puts it at y = (120-80)/2 = 20. A
    ''' square image in a box wider than tall takes the Else branch.
    ''' </summary>
    Private Function GetImageRect(ByVal pe As System.Windows.Forms.PaintEventArgs) As Rectangle
        Dim Ileft As Integer = 0
        Dim Itop As Integer = 0
        Dim Iwidth As Integer = picBox.Width
        Dim Iheight As Integer = picBox.Height
        ' Both divisions are floating point, so the aspect ratios are compared without integer
        ' truncation.
        If _Image.Width / _Image.Height > Iwidth / Iheight Then
            _rectImage.Width = Iwidth
            _rectImage.Height = CType(_Image.Height / _Image.Width * Iwidth, Integer)

            Select Case _ImageSizeMode
                Case ImageSizeModeEnum.Normal
                    _rectImage.X = Ileft
                    ' Normal keeps the ratio and anchors at the top-left. Example: 400x200 in
                    ' 160x120 gives (0, 0, 160, 80).
                    _rectImage.Y = Itop
                Case ImageSizeModeEnum.CenterImage
                    _rectImage.X = Ileft
                    ' CType rounds half to even. Example: a leftover of 39 gives 19.5, which
                    ' becomes 20.
                    _rectImage.Y = CType((Iheight - _rectImage.Height) / 2, Integer)
                Case ImageSizeModeEnum.StretchImage
                    _rectImage.X = Ileft
                    _rectImage.Y = Itop
                    ' Width already equals the box, so this makes the picture fill all of picBox
                    ' and drop the ratio. Example: 400x200 in 160x120 becomes 160x120.
                    _rectImage.Height = Iheight
            End Select
        Else
            _rectImage.Height = Iheight
            ' Example: image 200x400 in a 160x120 box gives height 120, width 200/400*120 =
            ' 60; CenterImage then puts it at x = (160-60)/2 = 50.
            _rectImage.Width = CType(_Image.Width / _Image.Height * Iheight, Integer)

            Select Case _ImageSizeMode
                Case ImageSizeModeEnum.Normal
                    _rectImage.X = Ileft
                    _rectImage.Y = Itop
                Case ImageSizeModeEnum.CenterImage
                    _rectImage.X = CType((Iwidth - _rectImage.Width) / 2, Integer)
                    _rectImage.Y = Itop
                Case ImageSizeModeEnum.StretchImage
                    _rectImage.X = Ileft
                    _rectImage.Y = Itop
                    ' Height already equals the box, so Stretch fills picBox in both directions
                    ' here too.
                    _rectImage.Width = Iwidth
            End Select
        End If
        Return _rectImage
    End Function
End Class
