''' <summary>
''' Form whose OK button closes it and whose link label passes its own text to gsOpenUrlOnNewIE.
''' </summary>
Public Class frmAbout

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        Me.Close()
    End Sub

    Private Sub lblUrl_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblUrl.Click
        gsOpenUrlOnNewIE(lblUrl.Text)
    End Sub
End Class
