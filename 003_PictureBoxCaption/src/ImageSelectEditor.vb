' Lets a property grid edit an image through a modal dialog. EditValue opens frmSelectImageEditor
' and returns the form's image only when the form flags a new choice; otherwise it returns the
' incoming value.
Imports System.Drawing.Design
Imports System.ComponentModel
Imports System.Drawing.Imaging
Imports System.Windows.Forms.Design


Public Class ImageSelectEditor
	Inherits UITypeEditor

	Public Sub New()
	End Sub

	Public Overloads Overrides Function EditValue(ByVal context As System.ComponentModel.ITypeDescriptorContext, ByVal provider As System.IServiceProvider, ByVal value As Object) As Object
		Try
			Dim editorService As IWindowsFormsEditorService = CType(provider.GetService(GetType(System.Windows.Forms.Design.IWindowsFormsEditorService)), IWindowsFormsEditorService)
			Using MyEditor As New frmSelectImageEditor
				editorService.ShowDialog(MyEditor)
				' The flag is also set by Delete, which returns Nothing and so clears the
				' property.
				If MyEditor.IsSelectedNewImage = True Then
					Return MyEditor.ImageSelected
				Else
					Return value
				End If
			End Using
		Catch ex As Exception
			MsgBox(ex.ToString)
		End Try
		' Reached only when something above throws, because both branches return.
		Return Nothing
	End Function

	Public Overloads Overrides Function GetEditStyle(ByVal context As System.ComponentModel.ITypeDescriptorContext) As System.Drawing.Design.UITypeEditorEditStyle
		Return UITypeEditorEditStyle.Modal
	End Function
End Class
