''' <summary>
''' On OK, closes this form, then hides the main form's status strip.
''' </summary>
Public Class frmTransfertOK

    Private Sub btnOK_Click(sender As Object, e As EventArgs) Handles btnOK.Click
        Me.Close()
        frmPrincipale.StatusStrip1.Visible = False
    End Sub
End Class
