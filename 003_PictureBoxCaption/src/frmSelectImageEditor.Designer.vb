Partial Class frmSelectImageEditor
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
	Friend WithEvents btnSelectImage As System.Windows.Forms.Button
	Friend WithEvents btnCancel As System.Windows.Forms.Button
	Friend WithEvents btnDeleteImage As System.Windows.Forms.Button
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(frmSelectImageEditor))
		Me.btnSelectImage = New System.Windows.Forms.Button
		Me.btnDeleteImage = New System.Windows.Forms.Button
		Me.btnCancel = New System.Windows.Forms.Button
		Me.SuspendLayout()
		' 
		' btnSelectImage
		' 
		Me.btnSelectImage.DialogResult = System.Windows.Forms.DialogResult.OK
		Me.btnSelectImage.Location = New System.Drawing.Point(16, 16)
		Me.btnSelectImage.Name = "btnSelectImage"
		Me.btnSelectImage.Size = New System.Drawing.Size(200, 24)
		Me.btnSelectImage.TabIndex = 0
		Me.btnSelectImage.Text = "Επιλογή εικόνας"
		' 
		' btnDeleteImage
		' 
		Me.btnDeleteImage.DialogResult = System.Windows.Forms.DialogResult.OK
		Me.btnDeleteImage.Location = New System.Drawing.Point(16, 48)
		Me.btnDeleteImage.Name = "btnDeleteImage"
		Me.btnDeleteImage.Size = New System.Drawing.Size(200, 24)
		Me.btnDeleteImage.TabIndex = 1
		Me.btnDeleteImage.Text = "Διαγραφή της εικόνας"
		' 
		' btnCancel
		' 
		Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
		Me.btnCancel.Location = New System.Drawing.Point(16, 88)
		Me.btnCancel.Name = "btnCancel"
		Me.btnCancel.Size = New System.Drawing.Size(200, 24)
		Me.btnCancel.TabIndex = 2
		Me.btnCancel.Text = "Άκυρο"
		' 
		' frmSelectImageEditor
		' 
		Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
		Me.ClientSize = New System.Drawing.Size(234, 127)
		Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.btnCancel, Me.btnDeleteImage, Me.btnSelectImage})
		Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
		Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
		Me.MaximizeBox = False
		Me.MinimizeBox = False
		Me.Name = "frmSelectImageEditor"
		Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
		Me.Text = "Επιλογή εικόνας Bitmap"
		Me.ResumeLayout(False)

	End Sub

End Class
