<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class NameFilterControl
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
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
        Me.Button1 = New System.Windows.Forms.Button()
        Me.chkAllLevels = New System.Windows.Forms.CheckBox()
        Me.CommonFilterControl1 = New CommonFilterControl()
        Me.SuspendLayout()
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(7, 3)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(171, 21)
        Me.Button1.TabIndex = 0
        Me.Button1.Text = "Select named logs..."
        Me.Button1.UseVisualStyleBackColor = True
        '
        'chkAllLevels
        '
        Me.chkAllLevels.AutoSize = True
        Me.chkAllLevels.Location = New System.Drawing.Point(202, 6)
        Me.chkAllLevels.Name = "chkAllLevels"
        Me.chkAllLevels.Size = New System.Drawing.Size(96, 17)
        Me.chkAllLevels.TabIndex = 1
        Me.chkAllLevels.Text = "Filter All Levels"
        Me.chkAllLevels.UseVisualStyleBackColor = True
        '
        'CommonFilterControl1
        '
        Me.CommonFilterControl1.Location = New System.Drawing.Point(304, 3)
        Me.CommonFilterControl1.Name = "CommonFilterControl1"
        Me.CommonFilterControl1.Size = New System.Drawing.Size(570, 24)
        Me.CommonFilterControl1.TabIndex = 0
        '
        'NameFilterControl
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.chkAllLevels)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.CommonFilterControl1)
        Me.Name = "NameFilterControl"
        Me.Size = New System.Drawing.Size(891, 27)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents CommonFilterControl1 As CommonFilterControl
    Friend WithEvents chkAllLevels As System.Windows.Forms.CheckBox

End Class
