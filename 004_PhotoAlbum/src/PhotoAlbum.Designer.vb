Partial Class PhotoAlbum
    Inherits System.Windows.Forms.UserControl

	Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
		If disposing Then
			If Not (components Is Nothing) Then
				components.Dispose()
			End If
		End If
		MyBase.Dispose(disposing)
	End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.PanelPicBoxes = New System.Windows.Forms.Panel
        Me.PanelNavigator = New System.Windows.Forms.Panel
        Me.btnFirst = New System.Windows.Forms.Button
        Me.btnPrevious = New System.Windows.Forms.Button
        Me.LblSelis = New System.Windows.Forms.Label
        Me.LblSelisInfo = New System.Windows.Forms.Label
        Me.btnNext = New System.Windows.Forms.Button
        Me.btnLast = New System.Windows.Forms.Button
        Me.PanelNavigator.SuspendLayout()
        Me.SuspendLayout()
        '
        'PanelPicBoxes
        '
        Me.PanelPicBoxes.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PanelPicBoxes.Location = New System.Drawing.Point(0, 0)
        Me.PanelPicBoxes.Name = "PanelPicBoxes"
        Me.PanelPicBoxes.Size = New System.Drawing.Size(400, 272)
        Me.PanelPicBoxes.TabIndex = 0
        '
        'PanelNavigator
        '
        Me.PanelNavigator.Controls.AddRange(New System.Windows.Forms.Control() {Me.btnFirst, Me.btnPrevious, Me.LblSelis, Me.LblSelisInfo, Me.btnNext, Me.btnLast})
        Me.PanelNavigator.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.PanelNavigator.ForeColor = System.Drawing.SystemColors.ControlText
        Me.PanelNavigator.Location = New System.Drawing.Point(0, 272)
        Me.PanelNavigator.Name = "PanelNavigator"
        Me.PanelNavigator.Size = New System.Drawing.Size(400, 28)
        Me.PanelNavigator.TabIndex = 1
        '
        'btnFirst
        '
        Me.btnFirst.Location = New System.Drawing.Point(4, 3)
        Me.btnFirst.Name = "btnFirst"
        Me.btnFirst.Size = New System.Drawing.Size(28, 22)
        Me.btnFirst.TabIndex = 0
        Me.btnFirst.Text = "|<"
        '
        'btnPrevious
        '
        Me.btnPrevious.Location = New System.Drawing.Point(34, 3)
        Me.btnPrevious.Name = "btnPrevious"
        Me.btnPrevious.Size = New System.Drawing.Size(28, 22)
        Me.btnPrevious.TabIndex = 1
        Me.btnPrevious.Text = "<"
        '
        'LblSelis
        '
        Me.LblSelis.Location = New System.Drawing.Point(66, 5)
        Me.LblSelis.Name = "LblSelis"
        Me.LblSelis.Size = New System.Drawing.Size(50, 18)
        Me.LblSelis.TabIndex = 2
        Me.LblSelis.Text = "Σελίδα"
        Me.LblSelis.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'LblSelisInfo
        '
        Me.LblSelisInfo.Location = New System.Drawing.Point(118, 5)
        Me.LblSelisInfo.Name = "LblSelisInfo"
        Me.LblSelisInfo.Size = New System.Drawing.Size(76, 18)
        Me.LblSelisInfo.TabIndex = 3
        Me.LblSelisInfo.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'btnNext
        '
        Me.btnNext.Location = New System.Drawing.Point(198, 3)
        Me.btnNext.Name = "btnNext"
        Me.btnNext.Size = New System.Drawing.Size(28, 22)
        Me.btnNext.TabIndex = 4
        Me.btnNext.Text = ">"
        '
        'btnLast
        '
        Me.btnLast.Location = New System.Drawing.Point(228, 3)
        Me.btnLast.Name = "btnLast"
        Me.btnLast.Size = New System.Drawing.Size(28, 22)
        Me.btnLast.TabIndex = 5
        Me.btnLast.Text = ">|"
        '
        'PhotoAlbum
        '
        Me.Controls.Add(Me.PanelPicBoxes)
        Me.Controls.Add(Me.PanelNavigator)
        Me.Name = "PhotoAlbum"
        Me.Size = New System.Drawing.Size(400, 300)
        Me.PanelNavigator.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents btnNext As System.Windows.Forms.Button
    Friend WithEvents PanelPicBoxes As System.Windows.Forms.Panel
    Friend WithEvents btnPrevious As System.Windows.Forms.Button
    Friend WithEvents PictureBoxCaption6 As PictureBoxCaption.PictureBoxCaption
    Friend WithEvents PictureBoxCaption5 As PictureBoxCaption.PictureBoxCaption
    Friend WithEvents PictureBoxCaption4 As PictureBoxCaption.PictureBoxCaption
    Friend WithEvents PictureBoxCaption3 As PictureBoxCaption.PictureBoxCaption
    Friend WithEvents PictureBoxCaption2 As PictureBoxCaption.PictureBoxCaption
    Friend WithEvents PictureBoxCaption1 As PictureBoxCaption.PictureBoxCaption
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents btnFirst As System.Windows.Forms.Button
    Friend WithEvents btnLast As System.Windows.Forms.Button
    Friend WithEvents PanelNavigator As System.Windows.Forms.Panel
    Friend WithEvents LblSelisInfo As System.Windows.Forms.Label
    Friend WithEvents LblSelis As System.Windows.Forms.Label
End Class
