Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not components Is Nothing Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    Friend WithEvents btnAddPhoto As System.Windows.Forms.Button
    Friend WithEvents PhotoAlbum1 As PhotoAlbum.PhotoAlbum
    Friend WithEvents btnLoadAlbum As System.Windows.Forms.Button
    Friend WithEvents btnDeletePhoto As System.Windows.Forms.Button
    Friend WithEvents btnSave As System.Windows.Forms.Button
    Friend WithEvents btnLoadPhotos As System.Windows.Forms.Button

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.PhotoAlbum1 = New PhotoAlbum.PhotoAlbum
        Me.btnLoadAlbum = New System.Windows.Forms.Button
        Me.btnSave = New System.Windows.Forms.Button
        Me.btnLoadPhotos = New System.Windows.Forms.Button
        Me.btnDeletePhoto = New System.Windows.Forms.Button
        Me.btnAddPhoto = New System.Windows.Forms.Button
        Me.SuspendLayout()
        '
        'PhotoAlbum1
        '
        Me.PhotoAlbum1.BackColor = System.Drawing.SystemColors.Control
        Me.PhotoAlbum1.CaptionBackColor = System.Drawing.Color.Orange
        Me.PhotoAlbum1.CaptionBorderStyle = System.Windows.Forms.BorderStyle.None
        Me.PhotoAlbum1.CaptionHeight = 10
        Me.PhotoAlbum1.CaptionTextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.PhotoAlbum1.CaptionVisible = True
        Me.PhotoAlbum1.ColumnsPerPage = 3
        Me.PhotoAlbum1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(161, Byte))
        Me.PhotoAlbum1.ForeColor = System.Drawing.Color.Yellow
        Me.PhotoAlbum1.ImageBackColor = System.Drawing.Color.Gray
        Me.PhotoAlbum1.ImageBorderStyle = System.Windows.Forms.BorderStyle.None
        Me.PhotoAlbum1.ImageSizeMode = PhotoAlbum.PhotoAlbum.ImageSizeModeEnum.CenterImage
        Me.PhotoAlbum1.InfoPageBackColor = System.Drawing.Color.WhiteSmoke
        Me.PhotoAlbum1.InfoPageFont = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold)
        Me.PhotoAlbum1.InfoPageForeColor = System.Drawing.Color.Blue
        Me.PhotoAlbum1.Location = New System.Drawing.Point(8, 8)
        Me.PhotoAlbum1.Name = "PhotoAlbum1"
        Me.PhotoAlbum1.NavigationVisible = True
        Me.PhotoAlbum1.PageLabelVisible = True
        Me.PhotoAlbum1.RowsPerPage = 2
        Me.PhotoAlbum1.Size = New System.Drawing.Size(304, 256)
        Me.PhotoAlbum1.SpaceHeight = 10
        Me.PhotoAlbum1.SpaceWidth = 4
        Me.PhotoAlbum1.TabIndex = 1
        '
        'btnLoadAlbum
        '
        Me.btnLoadAlbum.Location = New System.Drawing.Point(328, 48)
        Me.btnLoadAlbum.Name = "btnLoadAlbum"
        Me.btnLoadAlbum.Size = New System.Drawing.Size(120, 32)
        Me.btnLoadAlbum.TabIndex = 11
        Me.btnLoadAlbum.Text = "Load Photos from Album File"
        '
        'btnSave
        '
        Me.btnSave.Location = New System.Drawing.Point(328, 88)
        Me.btnSave.Name = "btnSave"
        Me.btnSave.Size = New System.Drawing.Size(120, 32)
        Me.btnSave.TabIndex = 10
        Me.btnSave.Text = "Αποθήκευση "
        '
        'btnLoadPhotos
        '
        Me.btnLoadPhotos.Location = New System.Drawing.Point(328, 8)
        Me.btnLoadPhotos.Name = "btnLoadPhotos"
        Me.btnLoadPhotos.Size = New System.Drawing.Size(120, 32)
        Me.btnLoadPhotos.TabIndex = 9
        Me.btnLoadPhotos.Text = "Load Photos from Code"
        '
        'btnDeletePhoto
        '
        Me.btnDeletePhoto.Location = New System.Drawing.Point(336, 176)
        Me.btnDeletePhoto.Name = "btnDeletePhoto"
        Me.btnDeletePhoto.Size = New System.Drawing.Size(104, 24)
        Me.btnDeletePhoto.TabIndex = 14
        Me.btnDeletePhoto.Text = "Διαγραφή"
        '
        'btnAddPhoto
        '
        Me.btnAddPhoto.Location = New System.Drawing.Point(336, 144)
        Me.btnAddPhoto.Name = "btnAddPhoto"
        Me.btnAddPhoto.Size = New System.Drawing.Size(104, 24)
        Me.btnAddPhoto.TabIndex = 13
        Me.btnAddPhoto.Text = "Προσθήκη"
        '
        'Form1
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(456, 341)
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.btnDeletePhoto, Me.btnAddPhoto, Me.btnLoadAlbum, Me.btnSave, Me.btnLoadPhotos, Me.PhotoAlbum1})
        Me.Name = "Form1"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "PhotoAlbum 1.0 Test"
        Me.ResumeLayout(False)

    End Sub

End Class
