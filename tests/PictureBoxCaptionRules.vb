' The rule behind jobs 10 and 16: the back colour a host gives the control holds through Load
' and through hiding, also when the control starts hidden.
Public Class PictureBoxCaptionRules
    <Fact>
    Public Sub TheHostsBackColourHoldsThroughLoadAndHiding()
        Using host As New Form, shown As New PictureBoxCaption.PictureBoxCaption, hidden As New PictureBoxCaption.PictureBoxCaption
            shown.BackColor = Color.Red
            hidden.BackColor = Color.Red
            hidden.VisibleControl = False
            host.Controls.AddRange(New Control() {shown, hidden})
            host.Show()
            Assert.Equal(Color.Red, shown.BackColor)
            Assert.Equal(hidden.BackColorInvisible, hidden.BackColor)
            hidden.VisibleControl = True
            Assert.Equal(Color.Red, hidden.BackColor)
        End Using
    End Sub
End Class
