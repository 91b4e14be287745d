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
