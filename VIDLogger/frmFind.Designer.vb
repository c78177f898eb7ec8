<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmFind
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.cmdClose = New System.Windows.Forms.Button()
        Me.cmdFind = New System.Windows.Forms.Button()
        Me.txtFindStr = New System.Windows.Forms.TextBox()
        Me.rdiUp = New System.Windows.Forms.RadioButton()
        Me.rdiDown = New System.Windows.Forms.RadioButton()
        Me.SuspendLayout()
        '
        'cmdClose
        '
        Me.cmdClose.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdClose.Location = New System.Drawing.Point(110, 71)
        Me.cmdClose.Name = "cmdClose"
        Me.cmdClose.Size = New System.Drawing.Size(89, 23)
        Me.cmdClose.TabIndex = 2
        Me.cmdClose.Text = "Close"
        Me.cmdClose.UseVisualStyleBackColor = True
        '
        'cmdFind
        '
        Me.cmdFind.Location = New System.Drawing.Point(205, 71)
        Me.cmdFind.Name = "cmdFind"
        Me.cmdFind.Size = New System.Drawing.Size(89, 23)
        Me.cmdFind.TabIndex = 1
        Me.cmdFind.Text = "Find"
        Me.cmdFind.UseVisualStyleBackColor = True
        '
        'txtFindStr
        '
        Me.txtFindStr.Location = New System.Drawing.Point(9, 17)
        Me.txtFindStr.Name = "txtFindStr"
        Me.txtFindStr.Size = New System.Drawing.Size(285, 20)
        Me.txtFindStr.TabIndex = 0
        '
        'rdiUp
        '
        Me.rdiUp.AutoSize = True
        Me.rdiUp.Location = New System.Drawing.Point(12, 54)
        Me.rdiUp.Name = "rdiUp"
        Me.rdiUp.Size = New System.Drawing.Size(39, 17)
        Me.rdiUp.TabIndex = 3
        Me.rdiUp.Text = "Up"
        Me.rdiUp.UseVisualStyleBackColor = True
        '
        'rdiDown
        '
        Me.rdiDown.AutoSize = True
        Me.rdiDown.Checked = True
        Me.rdiDown.Location = New System.Drawing.Point(12, 77)
        Me.rdiDown.Name = "rdiDown"
        Me.rdiDown.Size = New System.Drawing.Size(53, 17)
        Me.rdiDown.TabIndex = 4
        Me.rdiDown.TabStop = True
        Me.rdiDown.Text = "Down"
        Me.rdiDown.UseVisualStyleBackColor = True
        '
        'frmFind
        '
        Me.AcceptButton = Me.cmdFind
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.cmdClose
        Me.ClientSize = New System.Drawing.Size(306, 106)
        Me.ControlBox = False
        Me.Controls.Add(Me.rdiDown)
        Me.Controls.Add(Me.rdiUp)
        Me.Controls.Add(Me.txtFindStr)
        Me.Controls.Add(Me.cmdFind)
        Me.Controls.Add(Me.cmdClose)
        Me.Name = "frmFind"
        Me.Text = "Find "
        Me.TopMost = True
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents cmdClose As System.Windows.Forms.Button
    Friend WithEvents cmdFind As System.Windows.Forms.Button
    Friend WithEvents txtFindStr As System.Windows.Forms.TextBox
    Friend WithEvents rdiUp As System.Windows.Forms.RadioButton
    Friend WithEvents rdiDown As System.Windows.Forms.RadioButton
End Class
