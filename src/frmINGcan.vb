''' <summary>
''' Shown while a link check runs. Its cancel button only raises blCanFlg; frmFav reads it and
''' asks whether to stop.
''' </summary>
Public Class frmINGcan
    Public blCanFlg As Boolean

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        blCanFlg = True
    End Sub
End Class
