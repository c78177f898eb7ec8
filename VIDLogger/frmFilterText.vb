''' <summary>
''' Sends the include and exclude filter texts, each with its regex checkbox state, to subscribers
''' of filterIn and filterOut, and the Disable buttons send an empty text instead.
''' </summary>
Public Class frmFilterText
    Public Event filterIn(ByVal filterText As String, ByVal regexp As Boolean)
    Public Event filterOut(ByVal filterText As String, ByVal regexp As Boolean)


    Private Sub cmdApplyIn_Click(sender As Object, e As EventArgs) Handles CmdApplyIn.Click
        RaiseEvent filterIn(txtFilterInText.Text, FilerInIsReg.Checked)

    End Sub

    Private Sub cmdDisableIn_Click(sender As Object, e As EventArgs) Handles CmdDisableIn.Click
        txtFilterInText.Text = ""
        ' Clears the box as well, so a later Apply does not resend the old include text.
        RaiseEvent filterIn("", False)
    End Sub

    Private Sub cmdClose_Click(sender As Object, e As EventArgs) Handles CmdClose.Click
        Me.Hide()

    End Sub

    Private Sub CmdApplyOut_Click(sender As Object, e As EventArgs) Handles CmdApplyOut.Click
        RaiseEvent filterOut(txtFilterOutText.Text, FilterOutIsReg.Checked)

    End Sub

    Private Sub CmdDisableOut_Click(sender As Object, e As EventArgs) Handles CmdDisableOut.Click
        ' Unlike the include side, the text box keeps its contents here.
        RaiseEvent filterOut("", FilterOutIsReg.Checked)

    End Sub
End Class
