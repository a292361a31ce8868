''' <summary>
''' Append passes txtKw to frmMain.AddTxtToListview, calls SaveLst and closes; Replace calls
''' frmMain.Clearlst first, then runs Append.
''' </summary>
Public Class frmAddKw

    Private Sub btnAppend_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAppend.Click
        frmMain.AddTxtToListview(txtKw)
        frmMain.SaveLst()
        Me.Close()
    End Sub

    Private Sub btnReplace_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnReplace.Click
        frmMain.Clearlst()
        btnAppend_Click(sender, e)
    End Sub
End Class
