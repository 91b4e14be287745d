Imports System.Windows.Forms.Design

' Job 15: ImageSelectEditor.EditValue, with this class in the designer's place as the editor
' service, whose ShowDialog presses one of frmSelectImageEditor's buttons.
Public Class ImageSelectEditorJob
    Implements IServiceProvider, IWindowsFormsEditorService

    ''' <summary>
    ''' The current image handed to EditValue; the cancel case checks by reference that this very
    ''' bitmap comes back.
    ''' </summary>
    Private ReadOnly old As New Bitmap(4, 4)
    Private _button As String

    ''' <summary>
    ''' Stores which button ShowDialog must press, then runs the editor with this object as its
    ''' service provider and old as the current value, so the result is whatever EditValue returns
    ''' for that button.
    ''' </summary>
    Private Function Edit(button As String) As Object
        _button = button
        Return New PictureBoxCaption.ImageSelectEditor().EditValue(Nothing, Me, old)
    End Function

    ''' <summary>
    ''' Answers every service request with this object, so whatever type the editor asks for, its
    ''' editor service is this class and its dialog reaches ShowDialog below.
    ''' </summary>
    Public Function GetService(serviceType As Type) As Object Implements IServiceProvider.GetService
        Return Me
    End Function

    ''' <summary>
    ''' Shows the dialog without blocking so the button can be clicked from here, then returns that
    ''' button's DialogResult as the result a modal dialog would have given.
    ''' </summary>
    Public Function ShowDialog(dialog As Form) As DialogResult Implements IWindowsFormsEditorService.ShowDialog
        dialog.Show()
        Dim button As Button = Dialogs.Button(dialog, _button)
        button.PerformClick()
        Return button.DialogResult
    End Function

    Public Sub CloseDropDown() Implements IWindowsFormsEditorService.CloseDropDown
    End Sub

    Public Sub DropDownControl(control As Control) Implements IWindowsFormsEditorService.DropDownControl
    End Sub

    <Fact>
    Public Sub TheEditorSelectsClearsOrKeepsTheImage()
        ' Picking an image opens a file dialog, so this case alone runs with Dialogs answering;
        ' the 40 x 20 file must come back, checked by its width.
        Using New Dialogs("Open|" & Dialogs.Jpeg("chosen.jpg", 40, 20))
            Assert.Equal(40, CType(Edit("Επιλογή εικόνας"), Image).Width)
        End Using
        ' Clearing and cancelling open no further dialog, so they need no answers.
        Assert.Null(Edit("Διαγραφή της εικόνας"))
        Assert.Same(old, Edit("Άκυρο"))
    End Sub

    <Fact>
    Public Sub AFileThatIsNoImageGivesItsMessageAndKeepsTheOldImage()
        Dim path As String = IO.Path.Combine(IO.Path.GetTempPath(), "text.jpg")
        IO.File.WriteAllText(path, "no image")
        ' First the file dialog gets the text file, then OK closes the message box; Seen(1) is
        ' that second dialog's title and message.
        Using answers As New Dialogs("Open|" & path, "OK")
            Assert.Same(old, Edit("Επιλογή εικόνας"))
            Assert.Equal("Επιλογή εικόνας: Πρόβλημα στο άνοιγμα του αρχείου εικόνας", answers.Seen(1))
        End Using
    End Sub
End Class
