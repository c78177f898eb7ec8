<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmFilterText
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.txtFilterInText = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.CmdApplyIn = New System.Windows.Forms.Button()
        Me.CmdDisableIn = New System.Windows.Forms.Button()
        Me.CmdClose = New System.Windows.Forms.Button()
        Me.FilerInIsReg = New System.Windows.Forms.CheckBox()
        Me.FilterOutIsReg = New System.Windows.Forms.CheckBox()
        Me.CmdDisableOut = New System.Windows.Forms.Button()
        Me.CmdApplyOut = New System.Windows.Forms.Button()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.txtFilterOutText = New System.Windows.Forms.TextBox()
        Me.SuspendLayout()
        '
        'txtFilterInText
        '
        Me.txtFilterInText.Location = New System.Drawing.Point(12, 30)
        Me.txtFilterInText.Name = "txtFilterInText"
        Me.txtFilterInText.Size = New System.Drawing.Size(455, 20)
        Me.txtFilterInText.TabIndex = 0
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(7, 10)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(108, 13)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "Keep these items:"
        '
        'CmdApplyIn
        '
        Me.CmdApplyIn.Location = New System.Drawing.Point(271, 65)
        Me.CmdApplyIn.Name = "CmdApplyIn"
        Me.CmdApplyIn.Size = New System.Drawing.Size(95, 25)
        Me.CmdApplyIn.TabIndex = 3
        Me.CmdApplyIn.Text = "Apply"
        Me.CmdApplyIn.UseVisualStyleBackColor = True
        '
        'CmdDisableIn
        '
        Me.CmdDisableIn.Location = New System.Drawing.Point(372, 65)
        Me.CmdDisableIn.Name = "CmdDisableIn"
        Me.CmdDisableIn.Size = New System.Drawing.Size(95, 25)
        Me.CmdDisableIn.TabIndex = 4
        Me.CmdDisableIn.Text = "Disable"
        Me.CmdDisableIn.UseVisualStyleBackColor = True
        '
        'CmdClose
        '
        Me.CmdClose.Location = New System.Drawing.Point(372, 222)
        Me.CmdClose.Name = "CmdClose"
        Me.CmdClose.Size = New System.Drawing.Size(95, 25)
        Me.CmdClose.TabIndex = 5
        Me.CmdClose.Text = "Close"
        Me.CmdClose.UseVisualStyleBackColor = True
        '
        'FilerInIsReg
        '
        Me.FilerInIsReg.AutoSize = True
        Me.FilerInIsReg.Location = New System.Drawing.Point(10, 56)
        Me.FilerInIsReg.Name = "FilerInIsReg"
        Me.FilerInIsReg.Size = New System.Drawing.Size(134, 17)
        Me.FilerInIsReg.TabIndex = 6
        Me.FilerInIsReg.Text = "Is a regular expression:"
        Me.FilerInIsReg.UseVisualStyleBackColor = True
        '
        'FilterOutIsReg
        '
        Me.FilterOutIsReg.AutoSize = True
        Me.FilterOutIsReg.Location = New System.Drawing.Point(14, 158)
        Me.FilterOutIsReg.Name = "FilterOutIsReg"
        Me.FilterOutIsReg.Size = New System.Drawing.Size(131, 17)
        Me.FilterOutIsReg.TabIndex = 11
        Me.FilterOutIsReg.Text = "Is a regular expression"
        Me.FilterOutIsReg.UseVisualStyleBackColor = True
        '
        'CmdDisableOut
        '
        Me.CmdDisableOut.Location = New System.Drawing.Point(372, 167)
        Me.CmdDisableOut.Name = "CmdDisableOut"
        Me.CmdDisableOut.Size = New System.Drawing.Size(95, 25)
        Me.CmdDisableOut.TabIndex = 10
        Me.CmdDisableOut.Text = "Disable"
        Me.CmdDisableOut.UseVisualStyleBackColor = True
        '
        'CmdApplyOut
        '
        Me.CmdApplyOut.Location = New System.Drawing.Point(271, 167)
        Me.CmdApplyOut.Name = "CmdApplyOut"
        Me.CmdApplyOut.Size = New System.Drawing.Size(95, 25)
        Me.CmdApplyOut.TabIndex = 9
        Me.CmdApplyOut.Text = "Apply"
        Me.CmdApplyOut.UseVisualStyleBackColor = True
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(9, 112)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(129, 13)
        Me.Label2.TabIndex = 8
        Me.Label2.Text = "Filter out these items:"
        '
        'txtFilterOutText
        '
        Me.txtFilterOutText.Location = New System.Drawing.Point(14, 132)
        Me.txtFilterOutText.Name = "txtFilterOutText"
        Me.txtFilterOutText.Size = New System.Drawing.Size(455, 20)
        Me.txtFilterOutText.TabIndex = 7
        '
        'frmFilterText
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(484, 259)
        Me.ControlBox = False
        Me.Controls.Add(Me.FilterOutIsReg)
        Me.Controls.Add(Me.CmdDisableOut)
        Me.Controls.Add(Me.CmdApplyOut)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.txtFilterOutText)
        Me.Controls.Add(Me.FilerInIsReg)
        Me.Controls.Add(Me.CmdClose)
        Me.Controls.Add(Me.CmdDisableIn)
        Me.Controls.Add(Me.CmdApplyIn)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.txtFilterInText)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Name = "frmFilterText"
        Me.Text = "FilterText"
        Me.TopMost = True
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents txtFilterInText As TextBox
    Friend WithEvents Label1 As Label
    Friend WithEvents CmdApplyIn As Button
    Friend WithEvents CmdDisableIn As Button
    Friend WithEvents CmdClose As Button
    Friend WithEvents FilerInIsReg As CheckBox
    Friend WithEvents FilterOutIsReg As CheckBox
    Friend WithEvents CmdDisableOut As Button
    Friend WithEvents CmdApplyOut As Button
    Friend WithEvents Label2 As Label
    Friend WithEvents txtFilterOutText As TextBox
End Class
