<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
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
    Friend WithEvents LblDimensions As System.Windows.Forms.Label
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents rdStretch As System.Windows.Forms.RadioButton
    Friend WithEvents rdCenter As System.Windows.Forms.RadioButton
    Friend WithEvents rdNormal As System.Windows.Forms.RadioButton
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents btnLoadImage As System.Windows.Forms.Button
    Friend WithEvents btnCaptionOnOff As System.Windows.Forms.Button
    Friend WithEvents btnVisibleOnOff As System.Windows.Forms.Button
    Friend WithEvents PictureBoxCaption1 As PictureBoxCaption.PictureBoxCaption

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.LblDimensions = New System.Windows.Forms.Label()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.rdStretch = New System.Windows.Forms.RadioButton()
        Me.rdCenter = New System.Windows.Forms.RadioButton()
        Me.rdNormal = New System.Windows.Forms.RadioButton()
        Me.btnLoadImage = New System.Windows.Forms.Button()
        Me.btnCaptionOnOff = New System.Windows.Forms.Button()
        Me.btnVisibleOnOff = New System.Windows.Forms.Button()
        Me.PictureBoxCaption1 = New PictureBoxCaption.PictureBoxCaption()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'LblDimensions
        '
        Me.LblDimensions.ForeColor = System.Drawing.Color.Blue
        Me.LblDimensions.Location = New System.Drawing.Point(8, 226)
        Me.LblDimensions.Name = "LblDimensions"
        Me.LblDimensions.Size = New System.Drawing.Size(184, 48)
        Me.LblDimensions.TabIndex = 11
        Me.LblDimensions.Text = "Label1"
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.AddRange(New System.Windows.Forms.Control() {Me.rdStretch, Me.rdCenter, Me.rdNormal})
        Me.GroupBox1.Location = New System.Drawing.Point(232, 154)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(160, 126)
        Me.GroupBox1.TabIndex = 10
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Tag = ""
        Me.GroupBox1.Text = "SizeMode"
        '
        'rdStretch
        '
        Me.rdStretch.Location = New System.Drawing.Point(8, 88)
        Me.rdStretch.Name = "rdStretch"
        Me.rdStretch.Size = New System.Drawing.Size(112, 16)
        Me.rdStretch.TabIndex = 2
        Me.rdStretch.Text = "Stretch"
        '
        'rdCenter
        '
        Me.rdCenter.Location = New System.Drawing.Point(8, 52)
        Me.rdCenter.Name = "rdCenter"
        Me.rdCenter.Size = New System.Drawing.Size(112, 16)
        Me.rdCenter.TabIndex = 1
        Me.rdCenter.Text = "Center"
        '
        'rdNormal
        '
        Me.rdNormal.Location = New System.Drawing.Point(8, 24)
        Me.rdNormal.Name = "rdNormal"
        Me.rdNormal.Size = New System.Drawing.Size(112, 16)
        Me.rdNormal.TabIndex = 0
        Me.rdNormal.Text = "Normal"
        '
        'btnLoadImage
        '
        Me.btnLoadImage.Location = New System.Drawing.Point(248, 106)
        Me.btnLoadImage.Name = "btnLoadImage"
        Me.btnLoadImage.Size = New System.Drawing.Size(112, 32)
        Me.btnLoadImage.TabIndex = 9
        Me.btnLoadImage.Text = "Φόρτωση εικόνας bitmap"
        '
        'btnCaptionOnOff
        '
        Me.btnCaptionOnOff.Location = New System.Drawing.Point(248, 58)
        Me.btnCaptionOnOff.Name = "btnCaptionOnOff"
        Me.btnCaptionOnOff.Size = New System.Drawing.Size(112, 32)
        Me.btnCaptionOnOff.TabIndex = 8
        Me.btnCaptionOnOff.Text = "Caption On/Off"
        '
        'btnVisibleOnOff
        '
        Me.btnVisibleOnOff.Location = New System.Drawing.Point(248, 10)
        Me.btnVisibleOnOff.Name = "btnVisibleOnOff"
        Me.btnVisibleOnOff.Size = New System.Drawing.Size(112, 32)
        Me.btnVisibleOnOff.TabIndex = 7
        Me.btnVisibleOnOff.Text = "Visible On/off"
        '
        'PictureBoxCaption1
        '
        Me.PictureBoxCaption1.BackColor = System.Drawing.Color.Black
        Me.PictureBoxCaption1.BackColorInvisible = System.Drawing.Color.IndianRed
        Me.PictureBoxCaption1.CaptionBackColor = System.Drawing.Color.Yellow
        Me.PictureBoxCaption1.CaptionBorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PictureBoxCaption1.CaptionHeight = 23.0!
        Me.PictureBoxCaption1.CaptionText = "Caption εικόνας"
        Me.PictureBoxCaption1.CaptionTextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.PictureBoxCaption1.CaptionVisible = True
        Me.PictureBoxCaption1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(161, Byte))
        Me.PictureBoxCaption1.ForeColor = System.Drawing.Color.Red
        Me.PictureBoxCaption1.Image = Nothing
        Me.PictureBoxCaption1.ImageBorderStyle = System.Windows.Forms.BorderStyle.None
        Me.PictureBoxCaption1.ImageSizeMode = PictureBoxCaption.PictureBoxCaption.ImageSizeModeEnum.CenterImage
        Me.PictureBoxCaption1.ImageToolTip = ""
        Me.PictureBoxCaption1.Location = New System.Drawing.Point(8, 8)
        Me.PictureBoxCaption1.Name = "PictureBoxCaption1"
        Me.PictureBoxCaption1.Size = New System.Drawing.Size(184, 208)
        Me.PictureBoxCaption1.TabIndex = 12
        Me.PictureBoxCaption1.VisibleControl = True
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(8, 280)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(176, 16)
        Me.Label1.TabIndex = 13
        '
        'Form1
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(424, 309)
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.Label1, Me.PictureBoxCaption1, Me.GroupBox1, Me.btnLoadImage, Me.btnCaptionOnOff, Me.btnVisibleOnOff, Me.LblDimensions})
        Me.Name = "Form1"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "PictureBoxCaption 1.2 Test"
        Me.GroupBox1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
