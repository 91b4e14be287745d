Imports System.Collections.Generic
Imports System.Reflection

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

' Test helper: answers the modal dialogs a form opens (file dialogs, message boxes, the
' InputBox) from a timer, as a user would, and records each dialog's title and message.
Public Class Dialogs
    Implements IDisposable

    Private ReadOnly _answers As New Queue(Of String())
    Private ReadOnly _answered As New List(Of Form)
    Private WithEvents _timer As New Timer With {.Interval = 100}
    Public ReadOnly Seen As New List(Of String)

    ' Each answer is the button to press, then, if given, the text typed first.
    Public Sub New(ParamArray answers As String())
        For Each answer As String In answers
            _answers.Enqueue(answer.Split(New Char() {"|"c}, 2))
        Next
        _timer.Start()
    End Sub

    Private Sub Answer(sender As Object, e As EventArgs) Handles _timer.Tick
        For Each dialog As Form In Application.OpenForms.Cast(Of Form).ToArray()
            If Not dialog.Modal OrElse _answered.Contains(dialog) Then Continue For
            _answered.Add(dialog)
            Dim message As FieldInfo = dialog.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance)
            Seen.Add(dialog.Text & ": " & If(message Is Nothing, "", CStr(message.GetValue(dialog))))
            If _answers.Count = 0 Then
                dialog.DialogResult = DialogResult.Cancel
                Continue For
            End If
            Dim reply As String() = _answers.Dequeue()
            Dim all As List(Of Control) = Controls(dialog)
            If reply.Length > 1 Then
                Dim box As Control = all.FirstOrDefault(Function(c) TypeOf c Is TextBox)
                If box Is Nothing Then
                    Dim label As Control = all.First(Function(c) c.Text = "File name:")
                    box = all.First(Function(c) c.GetType() Is GetType(ComboBox) AndAlso Math.Abs(c.Top - label.Top) < 10)
                End If
                box.Text = reply(1)
            End If
            Button(dialog, reply(0)).PerformClick()
        Next
    End Sub

    Public Shared Function Controls(parent As Control) As List(Of Control)
        Dim all As New List(Of Control)
        For Each child As Control In parent.Controls
            all.Add(child)
            all.AddRange(Controls(child))
        Next
        Return all
    End Function

    Public Shared Function Button(parent As Control, text As String) As Button
        Return Controls(parent).OfType(Of Button).First(Function(b) b.Text = text)
    End Function

    Public Shared Function Find(Of T As Control)(parent As Control, name As String) As T
        Return CType(parent.Controls.Find(name, True)(0), T)
    End Function

    ' A w x h JPEG in the temporary folder, its left half red and its right half blue.
    Public Shared Function Jpeg(name As String, w As Integer, h As Integer) As String
        Dim path As String = IO.Path.Combine(IO.Path.GetTempPath(), name)
        Using picture As New Bitmap(w, h), g As Graphics = Graphics.FromImage(picture)
            g.Clear(Color.Red)
            g.FillRectangle(Brushes.Blue, w \ 2, 0, w, h)
            picture.Save(path, Imaging.ImageFormat.Jpeg)
        End Using
        Return path
    End Function

    ' Raises a control's protected event method, as the mouse would.
    Public Shared Sub Raise(target As Control, method As String, e As EventArgs)
        GetType(Control).GetMethod(method, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(target, {e})
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        _timer.Dispose()
    End Sub
End Class
