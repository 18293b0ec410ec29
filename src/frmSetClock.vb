''' <summary>
''' Presets the time picker to now, and on OK stores its parsed text in HeureParam, then closes.
''' </summary>
Public Class frmSetClock

    Private Sub btnOK_Click(sender As Object, e As EventArgs) Handles btnOK.Click

        Globals.HeureParam = CDate(dtpHeure.Text)
        Me.Close()

    End Sub


    Private Sub frmSetClock_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        dtpHeure.Value = Now
    End Sub
End Class
