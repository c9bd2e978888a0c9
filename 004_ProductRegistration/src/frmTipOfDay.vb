''' <summary>
''' Tip-of-the-day dialog whose OK button closes it and returns an OK result.
''' </summary>
Public Class frmTipOfDay
    Public Sub New()
        MyBase.New()
        Me.InitializeComponent()
    End Sub
    Private Sub butOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles butOK.Click
        Me.DialogResult = DialogResult.OK
        Me.Close()
    End Sub

End Class
