<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class CommonFilterControl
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
        Me.chkEnabled = New System.Windows.Forms.CheckBox()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.btnBackcolor = New System.Windows.Forms.Button()
        Me.ColorDialog1 = New System.Windows.Forms.ColorDialog()
        Me.chkInclude = New System.Windows.Forms.CheckBox()
        Me.chkExclude = New System.Windows.Forms.CheckBox()
        Me.chkBoxForce = New System.Windows.Forms.CheckBox()
        Me.chkSelected = New System.Windows.Forms.CheckBox()
        Me.SuspendLayout()
        '
        'chkEnabled
        '
        Me.chkEnabled.AutoSize = True
        Me.chkEnabled.Checked = True
        Me.chkEnabled.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkEnabled.Location = New System.Drawing.Point(299, 3)
        Me.chkEnabled.Name = "chkEnabled"
        Me.chkEnabled.Size = New System.Drawing.Size(65, 17)
        Me.chkEnabled.TabIndex = 0
        Me.chkEnabled.Text = "Enabled"
        Me.chkEnabled.UseVisualStyleBackColor = True
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.White
        Me.Panel1.Location = New System.Drawing.Point(193, 2)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(18, 18)
        Me.Panel1.TabIndex = 3
        '
        'btnBackcolor
        '
        Me.btnBackcolor.Location = New System.Drawing.Point(217, 0)
        Me.btnBackcolor.Name = "btnBackcolor"
        Me.btnBackcolor.Size = New System.Drawing.Size(76, 21)
        Me.btnBackcolor.TabIndex = 4
        Me.btnBackcolor.Text = "Backcolor ..."
        Me.btnBackcolor.UseVisualStyleBackColor = True
        '
        'chkInclude
        '
        Me.chkInclude.AutoSize = True
        Me.chkInclude.Location = New System.Drawing.Point(3, 3)
        Me.chkInclude.Name = "chkInclude"
        Me.chkInclude.Size = New System.Drawing.Size(51, 17)
        Me.chkInclude.TabIndex = 5
        Me.chkInclude.Text = "Keep"
        Me.chkInclude.UseVisualStyleBackColor = True
        '
        'chkExclude
        '
        Me.chkExclude.AutoSize = True
        Me.chkExclude.Location = New System.Drawing.Point(55, 3)
        Me.chkExclude.Name = "chkExclude"
        Me.chkExclude.Size = New System.Drawing.Size(66, 17)
        Me.chkExclude.TabIndex = 6
        Me.chkExclude.Text = "Remove"
        Me.chkExclude.UseVisualStyleBackColor = True
        '
        'chkBoxForce
        '
        Me.chkBoxForce.AutoSize = True
        Me.chkBoxForce.Location = New System.Drawing.Point(124, 3)
        Me.chkBoxForce.Name = "chkBoxForce"
        Me.chkBoxForce.Size = New System.Drawing.Size(53, 17)
        Me.chkBoxForce.TabIndex = 7
        Me.chkBoxForce.Text = "Force"
        Me.chkBoxForce.UseVisualStyleBackColor = True
        '
        'chkSelected
        '
        Me.chkSelected.AutoSize = True
        Me.chkSelected.Location = New System.Drawing.Point(370, 3)
        Me.chkSelected.Name = "chkSelected"
        Me.chkSelected.Size = New System.Drawing.Size(68, 17)
        Me.chkSelected.TabIndex = 9
        Me.chkSelected.Text = "Selected"
        Me.chkSelected.UseVisualStyleBackColor = True
        '
        'CommonFilterControl
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.chkSelected)
        Me.Controls.Add(Me.chkBoxForce)
        Me.Controls.Add(Me.chkExclude)
        Me.Controls.Add(Me.chkInclude)
        Me.Controls.Add(Me.btnBackcolor)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.chkEnabled)
        Me.Name = "CommonFilterControl"
        Me.Size = New System.Drawing.Size(442, 24)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents chkEnabled As CheckBox
    Friend WithEvents Panel1 As Panel
    Friend WithEvents btnBackcolor As Button
    Friend WithEvents ColorDialog1 As ColorDialog
    Friend WithEvents chkInclude As CheckBox
    Friend WithEvents chkExclude As CheckBox
    Friend WithEvents chkBoxForce As CheckBox
    Friend WithEvents chkSelected As CheckBox
End Class
