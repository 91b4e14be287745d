' Stands in for the Windows Forms designer, which this machine lacks: a PropertyGrid showing a
' PictureBoxCaption, so that the Image property's "..." button runs the real ImageSelectEditor
' and frmSelectImageEditor, as the designer's property grid does.
Public Class DesignerExample
    Inherits Form

    <STAThread()> Shared Sub Main()
        Application.Run(New DesignerExample())
    End Sub

    Public Sub New()
        Dim picture As New PictureBoxCaption.PictureBoxCaption()
        picture.Location = New Point(8, 8)
        picture.CaptionText = "PictureBoxCaption1"
        Dim grid As New PropertyGrid()
        grid.SetBounds(176, 8, 320, 400)
        grid.SelectedObject = picture
        Controls.AddRange(New Control() {picture, grid})
        ClientSize = New Size(504, 416)
        Text = "ImageSelectEditor"
    End Sub
End Class
