''' <summary>
''' Records in bAdd whether OK (True) or Skip (False) was pressed, and hides rather than closes so
''' the caller can still read it.
''' </summary>
Public Class frmAddImage

    Public bAdd As Boolean = True

    Private Sub butOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles butOK.Click
        bAdd = True
        Me.Hide()
    End Sub

    Private Sub butSkip_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles butSkip.Click
        bAdd = False
        Me.Hide()
    End Sub
End Class
