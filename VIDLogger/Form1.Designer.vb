<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Form1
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
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip()
        Me.FileToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SaveAsToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuOpenLog = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem1 = New System.Windows.Forms.ToolStripSeparator()
        Me.ExitToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.EditToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuCopy = New System.Windows.Forms.ToolStripMenuItem()
        Me.LogToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuInclusiveFilter = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem4 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuLogLevelTrace = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuLoglevelDebug = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuLoglevelInfo = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuLoglevelWarn = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuLoglevelError = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuLoglevelFatal = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem3 = New System.Windows.Forms.ToolStripSeparator()
        Me.ClearToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem2 = New System.Windows.Forms.ToolStripSeparator()
        Me.WrapToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem5 = New System.Windows.Forms.ToolStripSeparator()
        Me.FindToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem6 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuDeltaTime = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem7 = New System.Windows.Forms.ToolStripSeparator()
        Me.TraceColor = New System.Windows.Forms.ToolStripMenuItem()
        Me.DebugColor = New System.Windows.Forms.ToolStripMenuItem()
        Me.infocolor = New System.Windows.Forms.ToolStripMenuItem()
        Me.WarnColor = New System.Windows.Forms.ToolStripMenuItem()
        Me.ErrorColor = New System.Windows.Forms.ToolStripMenuItem()
        Me.FatalColor = New System.Windows.Forms.ToolStripMenuItem()
        Me.ConnectionToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ConnectVIDToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.DisconnectToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.AboutToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.AboutVIDLoggerToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.VScrollBar1 = New System.Windows.Forms.VScrollBar()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip()
        Me.statusConnection = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ToolStripStatusLabel2 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.statusPaused = New System.Windows.Forms.ToolStripStatusLabel()
        Me.statusItems = New System.Windows.Forms.ToolStripStatusLabel()
        Me.statusErrors = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ColorDialog1 = New System.Windows.Forms.ColorDialog()
        Me.ToolsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.FindNonfreedMemoryToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuStrip1.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.StatusStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'MenuStrip1
        '
        Me.MenuStrip1.AllowDrop = True
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.FileToolStripMenuItem, Me.EditToolStripMenuItem, Me.LogToolStripMenuItem, Me.ToolsToolStripMenuItem, Me.ConnectionToolStripMenuItem, Me.AboutToolStripMenuItem})
        Me.MenuStrip1.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip1.Name = "MenuStrip1"
        Me.MenuStrip1.Size = New System.Drawing.Size(763, 24)
        Me.MenuStrip1.TabIndex = 1
        Me.MenuStrip1.Text = "MenuStrip1"
        '
        'FileToolStripMenuItem
        '
        Me.FileToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.SaveAsToolStripMenuItem1, Me.MenuOpenLog, Me.ToolStripMenuItem1, Me.ExitToolStripMenuItem})
        Me.FileToolStripMenuItem.Name = "FileToolStripMenuItem"
        Me.FileToolStripMenuItem.Size = New System.Drawing.Size(35, 20)
        Me.FileToolStripMenuItem.Text = "File"
        '
        'SaveAsToolStripMenuItem1
        '
        Me.SaveAsToolStripMenuItem1.Name = "SaveAsToolStripMenuItem1"
        Me.SaveAsToolStripMenuItem1.Size = New System.Drawing.Size(117, 22)
        Me.SaveAsToolStripMenuItem1.Text = "Save As"
        '
        'MenuOpenLog
        '
        Me.MenuOpenLog.Name = "MenuOpenLog"
        Me.MenuOpenLog.Size = New System.Drawing.Size(117, 22)
        Me.MenuOpenLog.Text = "Open log"
        '
        'ToolStripMenuItem1
        '
        Me.ToolStripMenuItem1.Name = "ToolStripMenuItem1"
        Me.ToolStripMenuItem1.Size = New System.Drawing.Size(114, 6)
        '
        'ExitToolStripMenuItem
        '
        Me.ExitToolStripMenuItem.Name = "ExitToolStripMenuItem"
        Me.ExitToolStripMenuItem.Size = New System.Drawing.Size(117, 22)
        Me.ExitToolStripMenuItem.Text = "Exit"
        '
        'EditToolStripMenuItem
        '
        Me.EditToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuCopy})
        Me.EditToolStripMenuItem.Name = "EditToolStripMenuItem"
        Me.EditToolStripMenuItem.Size = New System.Drawing.Size(37, 20)
        Me.EditToolStripMenuItem.Text = "Edit"
        '
        'mnuCopy
        '
        Me.mnuCopy.Name = "mnuCopy"
        Me.mnuCopy.Size = New System.Drawing.Size(152, 22)
        Me.mnuCopy.Text = "Copy"
        '
        'LogToolStripMenuItem
        '
        Me.LogToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuInclusiveFilter, Me.ToolStripMenuItem4, Me.mnuLogLevelTrace, Me.mnuLoglevelDebug, Me.mnuLoglevelInfo, Me.mnuLoglevelWarn, Me.mnuLoglevelError, Me.mnuLoglevelFatal, Me.ToolStripMenuItem3, Me.ClearToolStripMenuItem, Me.ToolStripMenuItem2, Me.WrapToolStripMenuItem, Me.ToolStripMenuItem5, Me.FindToolStripMenuItem, Me.ToolStripMenuItem6, Me.mnuDeltaTime, Me.ToolStripMenuItem7, Me.TraceColor, Me.DebugColor, Me.infocolor, Me.WarnColor, Me.ErrorColor, Me.FatalColor})
        Me.LogToolStripMenuItem.Name = "LogToolStripMenuItem"
        Me.LogToolStripMenuItem.Size = New System.Drawing.Size(36, 20)
        Me.LogToolStripMenuItem.Text = "Log"
        '
        'mnuInclusiveFilter
        '
        Me.mnuInclusiveFilter.Name = "mnuInclusiveFilter"
        Me.mnuInclusiveFilter.Size = New System.Drawing.Size(152, 22)
        Me.mnuInclusiveFilter.Text = "Filters...."
        '
        'ToolStripMenuItem4
        '
        Me.ToolStripMenuItem4.Name = "ToolStripMenuItem4"
        Me.ToolStripMenuItem4.Size = New System.Drawing.Size(149, 6)
        '
        'mnuLogLevelTrace
        '
        Me.mnuLogLevelTrace.CheckOnClick = True
        Me.mnuLogLevelTrace.Name = "mnuLogLevelTrace"
        Me.mnuLogLevelTrace.Size = New System.Drawing.Size(152, 22)
        Me.mnuLogLevelTrace.Text = "trace"
        '
        'mnuLoglevelDebug
        '
        Me.mnuLoglevelDebug.CheckOnClick = True
        Me.mnuLoglevelDebug.Name = "mnuLoglevelDebug"
        Me.mnuLoglevelDebug.Size = New System.Drawing.Size(152, 22)
        Me.mnuLoglevelDebug.Text = "debug"
        '
        'mnuLoglevelInfo
        '
        Me.mnuLoglevelInfo.Checked = True
        Me.mnuLoglevelInfo.CheckOnClick = True
        Me.mnuLoglevelInfo.CheckState = System.Windows.Forms.CheckState.Checked
        Me.mnuLoglevelInfo.Name = "mnuLoglevelInfo"
        Me.mnuLoglevelInfo.Size = New System.Drawing.Size(152, 22)
        Me.mnuLoglevelInfo.Text = "info"
        '
        'mnuLoglevelWarn
        '
        Me.mnuLoglevelWarn.Checked = True
        Me.mnuLoglevelWarn.CheckOnClick = True
        Me.mnuLoglevelWarn.CheckState = System.Windows.Forms.CheckState.Checked
        Me.mnuLoglevelWarn.Name = "mnuLoglevelWarn"
        Me.mnuLoglevelWarn.Size = New System.Drawing.Size(152, 22)
        Me.mnuLoglevelWarn.Text = "warn"
        '
        'mnuLoglevelError
        '
        Me.mnuLoglevelError.Checked = True
        Me.mnuLoglevelError.CheckOnClick = True
        Me.mnuLoglevelError.CheckState = System.Windows.Forms.CheckState.Checked
        Me.mnuLoglevelError.Name = "mnuLoglevelError"
        Me.mnuLoglevelError.Size = New System.Drawing.Size(152, 22)
        Me.mnuLoglevelError.Text = "error"
        '
        'mnuLoglevelFatal
        '
        Me.mnuLoglevelFatal.Checked = True
        Me.mnuLoglevelFatal.CheckOnClick = True
        Me.mnuLoglevelFatal.CheckState = System.Windows.Forms.CheckState.Checked
        Me.mnuLoglevelFatal.Name = "mnuLoglevelFatal"
        Me.mnuLoglevelFatal.Size = New System.Drawing.Size(152, 22)
        Me.mnuLoglevelFatal.Text = "fatal"
        '
        'ToolStripMenuItem3
        '
        Me.ToolStripMenuItem3.Name = "ToolStripMenuItem3"
        Me.ToolStripMenuItem3.Size = New System.Drawing.Size(149, 6)
        '
        'ClearToolStripMenuItem
        '
        Me.ClearToolStripMenuItem.Name = "ClearToolStripMenuItem"
        Me.ClearToolStripMenuItem.Size = New System.Drawing.Size(152, 22)
        Me.ClearToolStripMenuItem.Text = "Clear"
        '
        'ToolStripMenuItem2
        '
        Me.ToolStripMenuItem2.Name = "ToolStripMenuItem2"
        Me.ToolStripMenuItem2.Size = New System.Drawing.Size(149, 6)
        '
        'WrapToolStripMenuItem
        '
        Me.WrapToolStripMenuItem.Checked = False
        Me.WrapToolStripMenuItem.CheckState = System.Windows.Forms.CheckState.Unchecked
        Me.WrapToolStripMenuItem.Name = "WrapToolStripMenuItem"
        Me.WrapToolStripMenuItem.Size = New System.Drawing.Size(152, 22)
        Me.WrapToolStripMenuItem.Text = "wrap"
        '
        'ToolStripMenuItem5
        '
        Me.ToolStripMenuItem5.Name = "ToolStripMenuItem5"
        Me.ToolStripMenuItem5.Size = New System.Drawing.Size(149, 6)
        '
        'FindToolStripMenuItem
        '
        Me.FindToolStripMenuItem.Name = "FindToolStripMenuItem"
        Me.FindToolStripMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.F), System.Windows.Forms.Keys)
        Me.FindToolStripMenuItem.Size = New System.Drawing.Size(152, 22)
        Me.FindToolStripMenuItem.Text = "Find"
        '
        'ToolStripMenuItem6
        '
        Me.ToolStripMenuItem6.Name = "ToolStripMenuItem6"
        Me.ToolStripMenuItem6.Size = New System.Drawing.Size(149, 6)
        '
        'mnuDeltaTime
        '
        Me.mnuDeltaTime.CheckOnClick = True
        Me.mnuDeltaTime.Name = "mnuDeltaTime"
        Me.mnuDeltaTime.Size = New System.Drawing.Size(152, 22)
        Me.mnuDeltaTime.Text = "Delta time"
        '
        'ToolStripMenuItem7
        '
        Me.ToolStripMenuItem7.Name = "ToolStripMenuItem7"
        Me.ToolStripMenuItem7.Size = New System.Drawing.Size(149, 6)
        '
        'TraceColor
        '
        Me.TraceColor.Name = "TraceColor"
        Me.TraceColor.Size = New System.Drawing.Size(152, 22)
        Me.TraceColor.Text = "trace color"
        '
        'DebugColor
        '
        Me.DebugColor.Name = "DebugColor"
        Me.DebugColor.Size = New System.Drawing.Size(152, 22)
        Me.DebugColor.Text = "debug color"
        '
        'infocolor
        '
        Me.infocolor.Name = "infocolor"
        Me.infocolor.Size = New System.Drawing.Size(152, 22)
        Me.infocolor.Text = "info color"
        '
        'WarnColor
        '
        Me.WarnColor.Name = "WarnColor"
        Me.WarnColor.Size = New System.Drawing.Size(152, 22)
        Me.WarnColor.Text = "warn color"
        '
        'ErrorColor
        '
        Me.ErrorColor.Name = "ErrorColor"
        Me.ErrorColor.Size = New System.Drawing.Size(152, 22)
        Me.ErrorColor.Text = "error color"
        '
        'FatalColor
        '
        Me.FatalColor.Name = "FatalColor"
        Me.FatalColor.Size = New System.Drawing.Size(152, 22)
        Me.FatalColor.Text = "fatal color"
        '
        'ConnectionToolStripMenuItem
        '
        Me.ConnectionToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ConnectVIDToolStripMenuItem, Me.DisconnectToolStripMenuItem})
        Me.ConnectionToolStripMenuItem.Name = "ConnectionToolStripMenuItem"
        Me.ConnectionToolStripMenuItem.Size = New System.Drawing.Size(73, 20)
        Me.ConnectionToolStripMenuItem.Text = "Connection"
        '
        'ConnectVIDToolStripMenuItem
        '
        Me.ConnectVIDToolStripMenuItem.Name = "ConnectVIDToolStripMenuItem"
        Me.ConnectVIDToolStripMenuItem.ShortcutKeys = System.Windows.Forms.Keys.F10
        Me.ConnectVIDToolStripMenuItem.Size = New System.Drawing.Size(159, 22)
        Me.ConnectVIDToolStripMenuItem.Text = "Connect VID"
        '
        'DisconnectToolStripMenuItem
        '
        Me.DisconnectToolStripMenuItem.Name = "DisconnectToolStripMenuItem"
        Me.DisconnectToolStripMenuItem.Size = New System.Drawing.Size(159, 22)
        Me.DisconnectToolStripMenuItem.Text = "Disconnect"
        '
        'AboutToolStripMenuItem
        '
        Me.AboutToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.AboutVIDLoggerToolStripMenuItem})
        Me.AboutToolStripMenuItem.Name = "AboutToolStripMenuItem"
        Me.AboutToolStripMenuItem.Size = New System.Drawing.Size(48, 20)
        Me.AboutToolStripMenuItem.Text = "About"
        '
        'AboutVIDLoggerToolStripMenuItem
        '
        Me.AboutVIDLoggerToolStripMenuItem.Name = "AboutVIDLoggerToolStripMenuItem"
        Me.AboutVIDLoggerToolStripMenuItem.Size = New System.Drawing.Size(156, 22)
        Me.AboutVIDLoggerToolStripMenuItem.Text = "About VIDLogger"
        '
        'VScrollBar1
        '
        Me.VScrollBar1.Dock = System.Windows.Forms.DockStyle.Right
        Me.VScrollBar1.Location = New System.Drawing.Point(746, 24)
        Me.VScrollBar1.Name = "VScrollBar1"
        Me.VScrollBar1.Size = New System.Drawing.Size(17, 507)
        Me.VScrollBar1.TabIndex = 2
        '
        'Panel1
        '
        Me.Panel1.AllowDrop = True
        Me.Panel1.BackColor = System.Drawing.Color.White
        Me.Panel1.Controls.Add(Me.StatusStrip1)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel1.Enabled = False
        Me.Panel1.Location = New System.Drawing.Point(0, 24)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(763, 507)
        Me.Panel1.TabIndex = 3
        '
        'StatusStrip1
        '
        Me.StatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.statusConnection, Me.ToolStripStatusLabel2, Me.statusPaused, Me.statusItems, Me.statusErrors})
        Me.StatusStrip1.Location = New System.Drawing.Point(0, 485)
        Me.StatusStrip1.Name = "StatusStrip1"
        Me.StatusStrip1.Size = New System.Drawing.Size(763, 22)
        Me.StatusStrip1.TabIndex = 0
        Me.StatusStrip1.Text = "StatusStrip1"
        '
        'statusConnection
        '
        Me.statusConnection.Name = "statusConnection"
        Me.statusConnection.Size = New System.Drawing.Size(77, 17)
        Me.statusConnection.Text = "Not connected"
        Me.statusConnection.Visible = False
        '
        'ToolStripStatusLabel2
        '
        Me.ToolStripStatusLabel2.Name = "ToolStripStatusLabel2"
        Me.ToolStripStatusLabel2.Size = New System.Drawing.Size(0, 17)
        '
        'statusPaused
        '
        Me.statusPaused.Name = "statusPaused"
        Me.statusPaused.Size = New System.Drawing.Size(62, 17)
        Me.statusPaused.Text = "Not paused"
        Me.statusPaused.Visible = False
        '
        'statusItems
        '
        Me.statusItems.Name = "statusItems"
        Me.statusItems.Size = New System.Drawing.Size(61, 17)
        Me.statusItems.Text = " 0 log items"
        Me.statusItems.Visible = False
        '
        'statusErrors
        '
        Me.statusErrors.Name = "statusErrors"
        Me.statusErrors.Size = New System.Drawing.Size(45, 17)
        Me.statusErrors.Text = "0 errors"
        Me.statusErrors.Visible = False
        '
        'ToolsToolStripMenuItem
        '
        Me.ToolsToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.FindNonfreedMemoryToolStripMenuItem})
        Me.ToolsToolStripMenuItem.Name = "ToolsToolStripMenuItem"
        Me.ToolsToolStripMenuItem.Size = New System.Drawing.Size(44, 20)
        Me.ToolsToolStripMenuItem.Text = "Tools"
        '
        'FindNonfreedMemoryToolStripMenuItem
        '
        Me.FindNonfreedMemoryToolStripMenuItem.Name = "FindNonfreedMemoryToolStripMenuItem"
        Me.FindNonfreedMemoryToolStripMenuItem.Size = New System.Drawing.Size(186, 22)
        Me.FindNonfreedMemoryToolStripMenuItem.Text = "Find non-freed memory"
        '
        'Form1
        '
        Me.AllowDrop = True
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(763, 531)
        Me.Controls.Add(Me.VScrollBar1)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.MenuStrip1)
        Me.MainMenuStrip = Me.MenuStrip1
        Me.Name = "Form1"
        Me.Text = "VIDLogger"
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.StatusStrip1.ResumeLayout(False)
        Me.StatusStrip1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents MenuStrip1 As System.Windows.Forms.MenuStrip
    Friend WithEvents FileToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SaveAsToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ExitToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents LogToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ClearToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ConnectionToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ConnectVIDToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DisconnectToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuLoglevelDebug As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuLoglevelInfo As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuLoglevelWarn As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuLoglevelError As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuLoglevelFatal As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripMenuItem4 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuInclusiveFilter As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents VScrollBar1 As System.Windows.Forms.VScrollBar
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents WrapToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents MenuOpenLog As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem5 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents StatusStrip1 As System.Windows.Forms.StatusStrip
    Friend WithEvents statusConnection As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ToolStripStatusLabel2 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents statusPaused As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents statusItems As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents statusErrors As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents AboutToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AboutVIDLoggerToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents EditToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuCopy As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem6 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuDeltaTime As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents infocolor As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem7 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents WarnColor As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ErrorColor As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents FatalColor As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ColorDialog1 As System.Windows.Forms.ColorDialog
    Friend WithEvents DebugColor As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents FindToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TraceColor As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuLogLevelTrace As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents FindNonfreedMemoryToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
End Class
