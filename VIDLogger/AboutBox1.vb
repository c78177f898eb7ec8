''' <summary>
''' About dialog: program name, version and a line on what it does; OK closes it.
''' </summary>
Public Class AboutBox1
    Inherits Form

    Public Sub New()
        Dim info = My.Application.Info
        Text = "About " & info.Title
        FormBorderStyle = FormBorderStyle.FixedDialog
        MaximizeBox = False
        MinimizeBox = False
        StartPosition = FormStartPosition.CenterParent
        ' The 320-wide client area leaves a 12-pixel margin on each side of the 296-wide label (12
        ' + 296 = 308).
        ClientSize = New Size(320, 130)

        Dim lbl As New Label()
        lbl.Location = New Point(12, 12)
        lbl.Size = New Size(296, 70)
        lbl.Text = info.Title & vbNewLine & "Version " & info.Version.ToString() & vbNewLine & vbNewLine &
            "Shows the log entries a VID sends, and saved log files."
        Controls.Add(lbl)

        Dim ok As New Button()
        ok.Text = "OK"
        ok.DialogResult = DialogResult.OK
        ' With the default button width of 75, its right edge lands at 308, in line with the
        ' label's right edge.
        ok.Location = New Point(233, 95)
        Controls.Add(ok)
        ' Enter and Esc both press OK, whose DialogResult closes the modal dialog.
        AcceptButton = ok
        CancelButton = ok
    End Sub
End Class
