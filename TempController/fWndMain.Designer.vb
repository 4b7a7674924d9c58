<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class fWndMain
    Inherits System.Windows.Forms.Form

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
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

    'Windows フォーム デザイナで必要です。
    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.mnuMain = New System.Windows.Forms.MenuStrip()
        Me.mnuFile = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuFileOpen = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuFileSave = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuEnd = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuCom = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuCheck = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuMonitor = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuGetParam = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuSetParam = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuCancel = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuExec = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuAtStart = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuAtStop = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuAtManualStart = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuAtManualStop = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuBackup = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuInitialize = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuReadType = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuWindow = New System.Windows.Forms.ToolStripMenuItem()
        Me.ctrlMain = New MainControl.uMainControl()
        Me.tlpMonitor = New System.Windows.Forms.TableLayoutPanel()
        Me.stsMain = New System.Windows.Forms.StatusStrip()
        Me.tslStatus = New System.Windows.Forms.ToolStripStatusLabel()
        Me.tspProgress = New System.Windows.Forms.ToolStripProgressBar()
        Me.tslFrame = New System.Windows.Forms.ToolStripStatusLabel()
        Me.dlgOpen = New System.Windows.Forms.OpenFileDialog()
        Me.dlgSave = New System.Windows.Forms.SaveFileDialog()
        Me.mnuMain.SuspendLayout()
        Me.stsMain.SuspendLayout()
        Me.SuspendLayout()
        '
        'mnuMain
        '
        Me.mnuMain.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuFile, Me.mnuCom, Me.mnuExec, Me.mnuWindow})
        Me.mnuMain.Location = New System.Drawing.Point(0, 0)
        Me.mnuMain.Name = "mnuMain"
        Me.mnuMain.Size = New System.Drawing.Size(640, 24)
        Me.mnuMain.TabIndex = 0
        '
        'mnuFile
        '
        Me.mnuFile.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuFileOpen, Me.mnuFileSave, Me.mnuEnd})
        Me.mnuFile.Name = "mnuFile"
        Me.mnuFileOpen.Name = "mnuFileOpen"
        Me.mnuFileSave.Name = "mnuFileSave"
        Me.mnuEnd.Name = "mnuEnd"
        '
        'mnuCom
        '
        Me.mnuCom.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuCheck, Me.mnuMonitor, Me.mnuGetParam, Me.mnuSetParam, Me.mnuCancel})
        Me.mnuCom.Name = "mnuCom"
        Me.mnuCheck.Name = "mnuCheck"
        Me.mnuMonitor.CheckOnClick = True
        Me.mnuMonitor.Name = "mnuMonitor"
        Me.mnuGetParam.Name = "mnuGetParam"
        Me.mnuSetParam.Name = "mnuSetParam"
        Me.mnuCancel.Name = "mnuCancel"
        '
        'mnuExec
        '
        Me.mnuExec.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuAtStart, Me.mnuAtStop, Me.mnuAtManualStart, Me.mnuAtManualStop, Me.mnuBackup, Me.mnuInitialize, Me.mnuReadType})
        Me.mnuExec.Name = "mnuExec"
        Me.mnuAtStart.Name = "mnuAtStart"
        Me.mnuAtStop.Name = "mnuAtStop"
        Me.mnuAtManualStart.Name = "mnuAtManualStart"
        Me.mnuAtManualStop.Name = "mnuAtManualStop"
        Me.mnuBackup.Name = "mnuBackup"
        Me.mnuInitialize.Name = "mnuInitialize"
        Me.mnuReadType.Name = "mnuReadType"
        '
        'mnuWindow
        '
        Me.mnuWindow.Name = "mnuWindow"
        '
        'ctrlMain
        '
        Me.ctrlMain.Dock = System.Windows.Forms.DockStyle.Left
        Me.ctrlMain.Location = New System.Drawing.Point(0, 24)
        Me.ctrlMain.Name = "ctrlMain"
        Me.ctrlMain.Size = New System.Drawing.Size(411, 384)
        Me.ctrlMain.TabIndex = 1
        '
        'tlpMonitor
        '
        Me.tlpMonitor.ColumnCount = 2
        Me.tlpMonitor.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 80.0!))
        Me.tlpMonitor.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tlpMonitor.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tlpMonitor.Name = "tlpMonitor"
        Me.tlpMonitor.Padding = New System.Windows.Forms.Padding(8)
        Me.tlpMonitor.TabIndex = 2
        '
        'stsMain
        '
        Me.stsMain.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tslStatus, Me.tspProgress, Me.tslFrame})
        Me.stsMain.Name = "stsMain"
        Me.stsMain.TabIndex = 3
        Me.tslStatus.Name = "tslStatus"
        Me.tslStatus.Spring = True
        Me.tslStatus.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.tspProgress.Name = "tspProgress"
        Me.tspProgress.Size = New System.Drawing.Size(120, 16)
        Me.tslFrame.Name = "tslFrame"
        '
        'dlgOpen / dlgSave
        '
        Me.dlgOpen.Filter = "CSV (*.csv)|*.csv|All (*.*)|*.*"
        Me.dlgSave.Filter = "CSV (*.csv)|*.csv|All (*.*)|*.*"
        '
        'fWndMain
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(640, 430)
        Me.Controls.Add(Me.tlpMonitor)
        Me.Controls.Add(Me.ctrlMain)
        Me.Controls.Add(Me.stsMain)
        Me.Controls.Add(Me.mnuMain)
        Me.MainMenuStrip = Me.mnuMain
        Me.Name = "fWndMain"
        Me.mnuMain.ResumeLayout(False)
        Me.mnuMain.PerformLayout()
        Me.stsMain.ResumeLayout(False)
        Me.stsMain.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents mnuMain As System.Windows.Forms.MenuStrip
    Friend WithEvents mnuFile As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuFileOpen As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuFileSave As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuEnd As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuCom As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuCheck As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuMonitor As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuGetParam As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuSetParam As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuCancel As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuExec As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuAtStart As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuAtStop As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuAtManualStart As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuAtManualStop As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuBackup As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuInitialize As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuReadType As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuWindow As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ctrlMain As MainControl.uMainControl
    Friend WithEvents tlpMonitor As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents stsMain As System.Windows.Forms.StatusStrip
    Friend WithEvents tslStatus As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents tspProgress As System.Windows.Forms.ToolStripProgressBar
    Friend WithEvents tslFrame As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents dlgOpen As System.Windows.Forms.OpenFileDialog
    Friend WithEvents dlgSave As System.Windows.Forms.SaveFileDialog

End Class
