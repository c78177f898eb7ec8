Public Class frmFind
    Public Event Find(ByVal s As String, ByVal down As Boolean, ByVal matchcase As Boolean)

    Private Sub cmdFind_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdFind.Click
        ' matchcase is always False; down is True when Down is chosen, which is the default.
        RaiseEvent Find(txtFindStr.Text, rdiDown.Checked, False)
    End Sub

    Private Sub cmdClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdClose.Click
        ' Esc also reaches here through CancelButton; hiding keeps the instance.
        Me.Hide()
    End Sub

    Private Sub frmFind_Activated(sender As Object, e As EventArgs) Handles Me.Activated
        cmdFind.Focus()

    End Sub
End Class
