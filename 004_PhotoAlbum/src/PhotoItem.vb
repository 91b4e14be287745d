''' <summary>
''' Holds an image path, a caption and a tooltip as strings, and each constructor sets any value it
''' is not given to an empty string. ToString returns the caption, which is what
''' PhotoCollection.Find matches against.
''' </summary>
Public Class PhotoItem
	Public ImagePath, Caption, ToolTip As String
	
	Public Sub New()
		ImagePath = ""
		Caption = ""
		ToolTip = ""
	End Sub
	
	''' <summary>
	''' Field-by-field copy used by PhotoCollection.Swap.
	''' </summary>
	Public Sub New(Photo As PhotoItem)
		ImagePath = Photo.ImagePath
		Caption = Photo.Caption
		ToolTip = Photo.ToolTip
	End Sub
	
	Public Sub New(newImagePath As String)
		ImagePath = newImagePath
		Caption = ""
		ToolTip = ""
	End Sub
	
	Public Sub New(newImagePath As String, newCaption As String)
		ImagePath = newImagePath
		Caption = newCaption
		ToolTip = ""
	End Sub
	
	Public Sub New(newImagePath As String, newCaption As String, _
				   newToolTip As String)
		ImagePath = newImagePath
		Caption = newCaption
		ToolTip = newToolTip
	End Sub
	
	Public Overrides Function ToString() As String
		ToString = Caption
	End Function
	
End Class
