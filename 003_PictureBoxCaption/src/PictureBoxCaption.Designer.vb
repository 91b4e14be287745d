Partial Class PictureBoxCaption
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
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
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Me.picBox = New System.Windows.Forms.PictureBox
        Me.Caption = New System.Windows.Forms.Label
        Me.ImgToolTip = New System.Windows.Forms.ToolTip(Me.components)
        Me.SuspendLayout()
        '
        'picBox
        '
        Me.picBox.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.picBox.Name = "picBox"
        Me.picBox.Size = New System.Drawing.Size(160, 120)
        Me.picBox.TabIndex = 0
        Me.picBox.TabStop = False
        '
        'Caption
        '
        Me.Caption.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Caption.BackColor = System.Drawing.Color.White
        Me.Caption.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Caption.Location = New System.Drawing.Point(0, 128)
        Me.Caption.Name = "Caption"
        Me.Caption.Size = New System.Drawing.Size(160, 23)
        Me.Caption.TabIndex = 1
        Me.Caption.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'ImgToolTip
        '
        '
        'PictureBoxCaption
        '
        Me.BackColor = System.Drawing.Color.Black
        Me.Controls.Add(Me.Caption)
        Me.Controls.Add(Me.picBox)
        Me.Name = "PictureBoxCaption"
        Me.Size = New System.Drawing.Size(160, 152)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Caption As System.Windows.Forms.Label
    Friend WithEvents ImgToolTip As System.Windows.Forms.ToolTip
    Friend WithEvents picBox As System.Windows.Forms.PictureBox

End Class
