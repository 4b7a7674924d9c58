Partial Class fWndTrend
    Inherits System.Windows.Forms.Form

#Region " Windows Form デザイナで生成されたコード "

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Me.components = New System.ComponentModel.Container()
		Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(fWndTrend))
		Me.ChartAI = New C1.Win.C1Chart.C1Chart
		Me.mnuBase = New System.Windows.Forms.MenuStrip
		Me.mnuFile = New System.Windows.Forms.ToolStripMenuItem
		Me.mnuClip = New System.Windows.Forms.ToolStripMenuItem
		Me.mnuPrint = New System.Windows.Forms.ToolStripMenuItem
		Me.mnuSeparator = New System.Windows.Forms.ToolStripSeparator
		Me.mnuEnd = New System.Windows.Forms.ToolStripMenuItem
		Me.mnuMonitor = New System.Windows.Forms.ToolStripMenuItem
		Me.mnuMonitorTest = New System.Windows.Forms.ToolStripMenuItem
		Me.mnuMonitorOpen = New System.Windows.Forms.ToolStripMenuItem
		Me.mnuMonitorSave = New System.Windows.Forms.ToolStripMenuItem
		Me.mnuOpt = New System.Windows.Forms.ToolStripMenuItem
		Me.mnuOptSet = New System.Windows.Forms.ToolStripMenuItem
		Me.mnuMonitorWrite = New System.Windows.Forms.ToolStripMenuItem
		Me.Panel1 = New System.Windows.Forms.Panel
		Me.PictureBox18 = New System.Windows.Forms.PictureBox
		Me.CheckBox18 = New System.Windows.Forms.CheckBox
		Me.PictureBox19 = New System.Windows.Forms.PictureBox
		Me.CheckBox19 = New System.Windows.Forms.CheckBox
		Me.PictureBox20 = New System.Windows.Forms.PictureBox
		Me.CheckBox20 = New System.Windows.Forms.CheckBox
		Me.PictureBox21 = New System.Windows.Forms.PictureBox
		Me.CheckBox21 = New System.Windows.Forms.CheckBox
		Me.PictureBox22 = New System.Windows.Forms.PictureBox
		Me.CheckBox22 = New System.Windows.Forms.CheckBox
		Me.PictureBox23 = New System.Windows.Forms.PictureBox
		Me.CheckBox23 = New System.Windows.Forms.CheckBox
		Me.PictureBox24 = New System.Windows.Forms.PictureBox
		Me.CheckBox24 = New System.Windows.Forms.CheckBox
		Me.PictureBox9 = New System.Windows.Forms.PictureBox
		Me.CheckBox9 = New System.Windows.Forms.CheckBox
		Me.PictureBox10 = New System.Windows.Forms.PictureBox
		Me.CheckBox10 = New System.Windows.Forms.CheckBox
		Me.PictureBox11 = New System.Windows.Forms.PictureBox
		Me.CheckBox11 = New System.Windows.Forms.CheckBox
		Me.PictureBox12 = New System.Windows.Forms.PictureBox
		Me.CheckBox12 = New System.Windows.Forms.CheckBox
		Me.PictureBox13 = New System.Windows.Forms.PictureBox
		Me.CheckBox13 = New System.Windows.Forms.CheckBox
		Me.PictureBox14 = New System.Windows.Forms.PictureBox
		Me.CheckBox14 = New System.Windows.Forms.CheckBox
		Me.PictureBox15 = New System.Windows.Forms.PictureBox
		Me.CheckBox15 = New System.Windows.Forms.CheckBox
		Me.PictureBox16 = New System.Windows.Forms.PictureBox
		Me.CheckBox16 = New System.Windows.Forms.CheckBox
		Me.PictureBox8 = New System.Windows.Forms.PictureBox
		Me.CheckBox8 = New System.Windows.Forms.CheckBox
		Me.PictureBox7 = New System.Windows.Forms.PictureBox
		Me.CheckBox7 = New System.Windows.Forms.CheckBox
		Me.PictureBox6 = New System.Windows.Forms.PictureBox
		Me.CheckBox6 = New System.Windows.Forms.CheckBox
		Me.PictureBox5 = New System.Windows.Forms.PictureBox
		Me.CheckBox5 = New System.Windows.Forms.CheckBox
		Me.PictureBox4 = New System.Windows.Forms.PictureBox
		Me.CheckBox4 = New System.Windows.Forms.CheckBox
		Me.PictureBox3 = New System.Windows.Forms.PictureBox
		Me.CheckBox3 = New System.Windows.Forms.CheckBox
		Me.PictureBox2 = New System.Windows.Forms.PictureBox
		Me.CheckBox2 = New System.Windows.Forms.CheckBox
		Me.PictureBox1 = New System.Windows.Forms.PictureBox
		Me.CheckBox1 = New System.Windows.Forms.CheckBox
		Me.txtPeriod = New System.Windows.Forms.TextBox
		Me.lblTitle05 = New System.Windows.Forms.Label
		Me.lblTitle04 = New System.Windows.Forms.Label
		Me.ChartDO = New C1.Win.C1Chart.C1Chart
		Me.btnTest = New System.Windows.Forms.Button
		Me.pnlToolBar = New System.Windows.Forms.Panel
		Me.lblUnit02 = New System.Windows.Forms.Label
		Me.cboMin = New System.Windows.Forms.ComboBox
		Me.cboHour = New System.Windows.Forms.ComboBox
		Me.lblUnit01 = New System.Windows.Forms.Label
		Me.dteDate = New System.Windows.Forms.DateTimePicker
		Me.cboXInterval = New System.Windows.Forms.ComboBox
		Me.btnZoomIn = New System.Windows.Forms.Button
		Me.btnUndo = New System.Windows.Forms.Button
		Me.btnZoomOut = New System.Windows.Forms.Button
		Me.btnright3 = New System.Windows.Forms.Button
		Me.btnRight2 = New System.Windows.Forms.Button
		Me.btnRight1 = New System.Windows.Forms.Button
		Me.btnLeft1 = New System.Windows.Forms.Button
		Me.btnLeft2 = New System.Windows.Forms.Button
		Me.btnLeft3 = New System.Windows.Forms.Button
		Me.btnSet = New System.Windows.Forms.Button
		Me.btnPrint = New System.Windows.Forms.Button
		Me.btnClip = New System.Windows.Forms.Button
		Me.btnWrite = New System.Windows.Forms.Button
		Me.btnRead = New System.Windows.Forms.Button
		Me.dlgSave = New System.Windows.Forms.SaveFileDialog
		Me.dlgOpen = New System.Windows.Forms.OpenFileDialog
		Me.dlgPrint = New System.Windows.Forms.PrintDialog
		Me.tmrDraw = New System.Windows.Forms.Timer(Me.components)
		Me.Panel2 = New System.Windows.Forms.Panel
		Me.txtAdr = New System.Windows.Forms.TextBox
		Me.txtSTP = New System.Windows.Forms.TextBox
		Me.lblTitle03 = New System.Windows.Forms.Label
		Me.txtPA = New System.Windows.Forms.TextBox
		Me.lblTitle02 = New System.Windows.Forms.Label
		Me.lblTitle01 = New System.Windows.Forms.Label
		Me.pnlBase = New System.Windows.Forms.Panel
		CType(Me.ChartAI, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.mnuBase.SuspendLayout()
		Me.Panel1.SuspendLayout()
		CType(Me.PictureBox18, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.PictureBox19, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.PictureBox20, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.PictureBox21, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.PictureBox22, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.PictureBox23, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.PictureBox24, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.PictureBox9, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.PictureBox10, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.PictureBox11, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.PictureBox12, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.PictureBox13, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.PictureBox14, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.PictureBox15, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.PictureBox16, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.PictureBox8, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.PictureBox7, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.PictureBox6, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.PictureBox5, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.PictureBox4, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.PictureBox3, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.ChartDO, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.pnlToolBar.SuspendLayout()
		Me.Panel2.SuspendLayout()
		Me.pnlBase.SuspendLayout()
		Me.SuspendLayout()
		'
		'ChartAI
		'
		Me.ChartAI.AccessibleDescription = Nothing
		Me.ChartAI.AccessibleName = Nothing
		resources.ApplyResources(Me.ChartAI, "ChartAI")
		Me.ChartAI.BackgroundImage = Nothing
		Me.ChartAI.Font = Nothing
		Me.ChartAI.Name = "ChartAI"
		Me.ChartAI.PropBag = resources.GetString("ChartAI.PropBag")
		'
		'mnuBase
		'
		Me.mnuBase.AccessibleDescription = Nothing
		Me.mnuBase.AccessibleName = Nothing
		resources.ApplyResources(Me.mnuBase, "mnuBase")
		Me.mnuBase.BackgroundImage = Nothing
		Me.mnuBase.Font = Nothing
		Me.mnuBase.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuFile, Me.mnuMonitor, Me.mnuOpt})
		Me.mnuBase.Name = "mnuBase"
		'
		'mnuFile
		'
		Me.mnuFile.AccessibleDescription = Nothing
		Me.mnuFile.AccessibleName = Nothing
		resources.ApplyResources(Me.mnuFile, "mnuFile")
		Me.mnuFile.BackgroundImage = Nothing
		Me.mnuFile.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuClip, Me.mnuPrint, Me.mnuSeparator, Me.mnuEnd})
		Me.mnuFile.Name = "mnuFile"
		Me.mnuFile.ShortcutKeyDisplayString = Nothing
		'
		'mnuClip
		'
		Me.mnuClip.AccessibleDescription = Nothing
		Me.mnuClip.AccessibleName = Nothing
		resources.ApplyResources(Me.mnuClip, "mnuClip")
		Me.mnuClip.BackgroundImage = Nothing
		Me.mnuClip.Name = "mnuClip"
		Me.mnuClip.ShortcutKeyDisplayString = Nothing
		'
		'mnuPrint
		'
		Me.mnuPrint.AccessibleDescription = Nothing
		Me.mnuPrint.AccessibleName = Nothing
		resources.ApplyResources(Me.mnuPrint, "mnuPrint")
		Me.mnuPrint.BackgroundImage = Nothing
		Me.mnuPrint.Name = "mnuPrint"
		Me.mnuPrint.ShortcutKeyDisplayString = Nothing
		'
		'mnuSeparator
		'
		Me.mnuSeparator.AccessibleDescription = Nothing
		Me.mnuSeparator.AccessibleName = Nothing
		resources.ApplyResources(Me.mnuSeparator, "mnuSeparator")
		Me.mnuSeparator.Name = "mnuSeparator"
		'
		'mnuEnd
		'
		Me.mnuEnd.AccessibleDescription = Nothing
		Me.mnuEnd.AccessibleName = Nothing
		resources.ApplyResources(Me.mnuEnd, "mnuEnd")
		Me.mnuEnd.BackgroundImage = Nothing
		Me.mnuEnd.Name = "mnuEnd"
		Me.mnuEnd.ShortcutKeyDisplayString = Nothing
		'
		'mnuMonitor
		'
		Me.mnuMonitor.AccessibleDescription = Nothing
		Me.mnuMonitor.AccessibleName = Nothing
		resources.ApplyResources(Me.mnuMonitor, "mnuMonitor")
		Me.mnuMonitor.BackgroundImage = Nothing
		Me.mnuMonitor.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuMonitorTest, Me.mnuMonitorOpen, Me.mnuMonitorSave})
		Me.mnuMonitor.Name = "mnuMonitor"
		Me.mnuMonitor.ShortcutKeyDisplayString = Nothing
		'
		'mnuMonitorTest
		'
		Me.mnuMonitorTest.AccessibleDescription = Nothing
		Me.mnuMonitorTest.AccessibleName = Nothing
		resources.ApplyResources(Me.mnuMonitorTest, "mnuMonitorTest")
		Me.mnuMonitorTest.BackgroundImage = Nothing
		Me.mnuMonitorTest.Name = "mnuMonitorTest"
		Me.mnuMonitorTest.ShortcutKeyDisplayString = Nothing
		'
		'mnuMonitorOpen
		'
		Me.mnuMonitorOpen.AccessibleDescription = Nothing
		Me.mnuMonitorOpen.AccessibleName = Nothing
		resources.ApplyResources(Me.mnuMonitorOpen, "mnuMonitorOpen")
		Me.mnuMonitorOpen.BackgroundImage = Nothing
		Me.mnuMonitorOpen.Name = "mnuMonitorOpen"
		Me.mnuMonitorOpen.ShortcutKeyDisplayString = Nothing
		'
		'mnuMonitorSave
		'
		Me.mnuMonitorSave.AccessibleDescription = Nothing
		Me.mnuMonitorSave.AccessibleName = Nothing
		resources.ApplyResources(Me.mnuMonitorSave, "mnuMonitorSave")
		Me.mnuMonitorSave.BackgroundImage = Nothing
		Me.mnuMonitorSave.Name = "mnuMonitorSave"
		Me.mnuMonitorSave.ShortcutKeyDisplayString = Nothing
		'
		'mnuOpt
		'
		Me.mnuOpt.AccessibleDescription = Nothing
		Me.mnuOpt.AccessibleName = Nothing
		resources.ApplyResources(Me.mnuOpt, "mnuOpt")
		Me.mnuOpt.BackgroundImage = Nothing
		Me.mnuOpt.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuOptSet})
		Me.mnuOpt.Name = "mnuOpt"
		Me.mnuOpt.ShortcutKeyDisplayString = Nothing
		'
		'mnuOptSet
		'
		Me.mnuOptSet.AccessibleDescription = Nothing
		Me.mnuOptSet.AccessibleName = Nothing
		resources.ApplyResources(Me.mnuOptSet, "mnuOptSet")
		Me.mnuOptSet.BackgroundImage = Nothing
		Me.mnuOptSet.Name = "mnuOptSet"
		Me.mnuOptSet.ShortcutKeyDisplayString = Nothing
		'
		'mnuMonitorWrite
		'
		Me.mnuMonitorWrite.AccessibleDescription = Nothing
		Me.mnuMonitorWrite.AccessibleName = Nothing
		resources.ApplyResources(Me.mnuMonitorWrite, "mnuMonitorWrite")
		Me.mnuMonitorWrite.BackgroundImage = Nothing
		Me.mnuMonitorWrite.Name = "mnuMonitorWrite"
		Me.mnuMonitorWrite.ShortcutKeyDisplayString = Nothing
		'
		'Panel1
		'
		Me.Panel1.AccessibleDescription = Nothing
		Me.Panel1.AccessibleName = Nothing
		Me.Panel1.AccessibleRole = System.Windows.Forms.AccessibleRole.None
		resources.ApplyResources(Me.Panel1, "Panel1")
		Me.Panel1.BackgroundImage = Nothing
		Me.Panel1.Controls.Add(Me.PictureBox18)
		Me.Panel1.Controls.Add(Me.CheckBox18)
		Me.Panel1.Controls.Add(Me.PictureBox19)
		Me.Panel1.Controls.Add(Me.CheckBox19)
		Me.Panel1.Controls.Add(Me.PictureBox20)
		Me.Panel1.Controls.Add(Me.CheckBox20)
		Me.Panel1.Controls.Add(Me.PictureBox21)
		Me.Panel1.Controls.Add(Me.CheckBox21)
		Me.Panel1.Controls.Add(Me.PictureBox22)
		Me.Panel1.Controls.Add(Me.CheckBox22)
		Me.Panel1.Controls.Add(Me.PictureBox23)
		Me.Panel1.Controls.Add(Me.CheckBox23)
		Me.Panel1.Controls.Add(Me.PictureBox24)
		Me.Panel1.Controls.Add(Me.CheckBox24)
		Me.Panel1.Controls.Add(Me.PictureBox9)
		Me.Panel1.Controls.Add(Me.CheckBox9)
		Me.Panel1.Controls.Add(Me.PictureBox10)
		Me.Panel1.Controls.Add(Me.CheckBox10)
		Me.Panel1.Controls.Add(Me.PictureBox11)
		Me.Panel1.Controls.Add(Me.CheckBox11)
		Me.Panel1.Controls.Add(Me.PictureBox12)
		Me.Panel1.Controls.Add(Me.CheckBox12)
		Me.Panel1.Controls.Add(Me.PictureBox13)
		Me.Panel1.Controls.Add(Me.CheckBox13)
		Me.Panel1.Controls.Add(Me.PictureBox14)
		Me.Panel1.Controls.Add(Me.CheckBox14)
		Me.Panel1.Controls.Add(Me.PictureBox15)
		Me.Panel1.Controls.Add(Me.CheckBox15)
		Me.Panel1.Controls.Add(Me.PictureBox16)
		Me.Panel1.Controls.Add(Me.CheckBox16)
		Me.Panel1.Controls.Add(Me.PictureBox8)
		Me.Panel1.Controls.Add(Me.CheckBox8)
		Me.Panel1.Controls.Add(Me.PictureBox7)
		Me.Panel1.Controls.Add(Me.CheckBox7)
		Me.Panel1.Controls.Add(Me.PictureBox6)
		Me.Panel1.Controls.Add(Me.CheckBox6)
		Me.Panel1.Controls.Add(Me.PictureBox5)
		Me.Panel1.Controls.Add(Me.CheckBox5)
		Me.Panel1.Controls.Add(Me.PictureBox4)
		Me.Panel1.Controls.Add(Me.CheckBox4)
		Me.Panel1.Controls.Add(Me.PictureBox3)
		Me.Panel1.Controls.Add(Me.CheckBox3)
		Me.Panel1.Controls.Add(Me.PictureBox2)
		Me.Panel1.Controls.Add(Me.CheckBox2)
		Me.Panel1.Controls.Add(Me.PictureBox1)
		Me.Panel1.Controls.Add(Me.CheckBox1)
		Me.Panel1.Font = Nothing
		Me.Panel1.Name = "Panel1"
		Me.Panel1.TabStop = True
		'
		'PictureBox18
		'
		Me.PictureBox18.AccessibleDescription = Nothing
		Me.PictureBox18.AccessibleName = Nothing
		resources.ApplyResources(Me.PictureBox18, "PictureBox18")
		Me.PictureBox18.BackgroundImage = Nothing
		Me.PictureBox18.Font = Nothing
		Me.PictureBox18.ImageLocation = Nothing
		Me.PictureBox18.Name = "PictureBox18"
		Me.PictureBox18.TabStop = False
		'
		'CheckBox18
		'
		Me.CheckBox18.AccessibleDescription = Nothing
		Me.CheckBox18.AccessibleName = Nothing
		resources.ApplyResources(Me.CheckBox18, "CheckBox18")
		Me.CheckBox18.BackgroundImage = Nothing
		Me.CheckBox18.Font = Nothing
		Me.CheckBox18.Name = "CheckBox18"
		Me.CheckBox18.UseVisualStyleBackColor = True
		'
		'PictureBox19
		'
		Me.PictureBox19.AccessibleDescription = Nothing
		Me.PictureBox19.AccessibleName = Nothing
		resources.ApplyResources(Me.PictureBox19, "PictureBox19")
		Me.PictureBox19.BackgroundImage = Nothing
		Me.PictureBox19.Font = Nothing
		Me.PictureBox19.ImageLocation = Nothing
		Me.PictureBox19.Name = "PictureBox19"
		Me.PictureBox19.TabStop = False
		'
		'CheckBox19
		'
		Me.CheckBox19.AccessibleDescription = Nothing
		Me.CheckBox19.AccessibleName = Nothing
		resources.ApplyResources(Me.CheckBox19, "CheckBox19")
		Me.CheckBox19.BackgroundImage = Nothing
		Me.CheckBox19.Font = Nothing
		Me.CheckBox19.Name = "CheckBox19"
		Me.CheckBox19.UseVisualStyleBackColor = True
		'
		'PictureBox20
		'
		Me.PictureBox20.AccessibleDescription = Nothing
		Me.PictureBox20.AccessibleName = Nothing
		resources.ApplyResources(Me.PictureBox20, "PictureBox20")
		Me.PictureBox20.BackgroundImage = Nothing
		Me.PictureBox20.Font = Nothing
		Me.PictureBox20.ImageLocation = Nothing
		Me.PictureBox20.Name = "PictureBox20"
		Me.PictureBox20.TabStop = False
		'
		'CheckBox20
		'
		Me.CheckBox20.AccessibleDescription = Nothing
		Me.CheckBox20.AccessibleName = Nothing
		resources.ApplyResources(Me.CheckBox20, "CheckBox20")
		Me.CheckBox20.BackgroundImage = Nothing
		Me.CheckBox20.Font = Nothing
		Me.CheckBox20.Name = "CheckBox20"
		Me.CheckBox20.UseVisualStyleBackColor = True
		'
		'PictureBox21
		'
		Me.PictureBox21.AccessibleDescription = Nothing
		Me.PictureBox21.AccessibleName = Nothing
		resources.ApplyResources(Me.PictureBox21, "PictureBox21")
		Me.PictureBox21.BackgroundImage = Nothing
		Me.PictureBox21.Font = Nothing
		Me.PictureBox21.ImageLocation = Nothing
		Me.PictureBox21.Name = "PictureBox21"
		Me.PictureBox21.TabStop = False
		'
		'CheckBox21
		'
		Me.CheckBox21.AccessibleDescription = Nothing
		Me.CheckBox21.AccessibleName = Nothing
		resources.ApplyResources(Me.CheckBox21, "CheckBox21")
		Me.CheckBox21.BackgroundImage = Nothing
		Me.CheckBox21.Font = Nothing
		Me.CheckBox21.Name = "CheckBox21"
		Me.CheckBox21.UseVisualStyleBackColor = True
		'
		'PictureBox22
		'
		Me.PictureBox22.AccessibleDescription = Nothing
		Me.PictureBox22.AccessibleName = Nothing
		resources.ApplyResources(Me.PictureBox22, "PictureBox22")
		Me.PictureBox22.BackgroundImage = Nothing
		Me.PictureBox22.Font = Nothing
		Me.PictureBox22.ImageLocation = Nothing
		Me.PictureBox22.Name = "PictureBox22"
		Me.PictureBox22.TabStop = False
		'
		'CheckBox22
		'
		Me.CheckBox22.AccessibleDescription = Nothing
		Me.CheckBox22.AccessibleName = Nothing
		resources.ApplyResources(Me.CheckBox22, "CheckBox22")
		Me.CheckBox22.BackgroundImage = Nothing
		Me.CheckBox22.Font = Nothing
		Me.CheckBox22.Name = "CheckBox22"
		Me.CheckBox22.UseVisualStyleBackColor = True
		'
		'PictureBox23
		'
		Me.PictureBox23.AccessibleDescription = Nothing
		Me.PictureBox23.AccessibleName = Nothing
		resources.ApplyResources(Me.PictureBox23, "PictureBox23")
		Me.PictureBox23.BackgroundImage = Nothing
		Me.PictureBox23.Font = Nothing
		Me.PictureBox23.ImageLocation = Nothing
		Me.PictureBox23.Name = "PictureBox23"
		Me.PictureBox23.TabStop = False
		'
		'CheckBox23
		'
		Me.CheckBox23.AccessibleDescription = Nothing
		Me.CheckBox23.AccessibleName = Nothing
		resources.ApplyResources(Me.CheckBox23, "CheckBox23")
		Me.CheckBox23.BackgroundImage = Nothing
		Me.CheckBox23.Font = Nothing
		Me.CheckBox23.Name = "CheckBox23"
		Me.CheckBox23.UseVisualStyleBackColor = True
		'
		'PictureBox24
		'
		Me.PictureBox24.AccessibleDescription = Nothing
		Me.PictureBox24.AccessibleName = Nothing
		resources.ApplyResources(Me.PictureBox24, "PictureBox24")
		Me.PictureBox24.BackgroundImage = Nothing
		Me.PictureBox24.Font = Nothing
		Me.PictureBox24.ImageLocation = Nothing
		Me.PictureBox24.Name = "PictureBox24"
		Me.PictureBox24.TabStop = False
		'
		'CheckBox24
		'
		Me.CheckBox24.AccessibleDescription = Nothing
		Me.CheckBox24.AccessibleName = Nothing
		resources.ApplyResources(Me.CheckBox24, "CheckBox24")
		Me.CheckBox24.BackgroundImage = Nothing
		Me.CheckBox24.Font = Nothing
		Me.CheckBox24.Name = "CheckBox24"
		Me.CheckBox24.UseVisualStyleBackColor = True
		'
		'PictureBox9
		'
		Me.PictureBox9.AccessibleDescription = Nothing
		Me.PictureBox9.AccessibleName = Nothing
		resources.ApplyResources(Me.PictureBox9, "PictureBox9")
		Me.PictureBox9.BackgroundImage = Nothing
		Me.PictureBox9.Font = Nothing
		Me.PictureBox9.ImageLocation = Nothing
		Me.PictureBox9.Name = "PictureBox9"
		Me.PictureBox9.TabStop = False
		'
		'CheckBox9
		'
		Me.CheckBox9.AccessibleDescription = Nothing
		Me.CheckBox9.AccessibleName = Nothing
		resources.ApplyResources(Me.CheckBox9, "CheckBox9")
		Me.CheckBox9.BackgroundImage = Nothing
		Me.CheckBox9.Font = Nothing
		Me.CheckBox9.Name = "CheckBox9"
		Me.CheckBox9.UseVisualStyleBackColor = True
		'
		'PictureBox10
		'
		Me.PictureBox10.AccessibleDescription = Nothing
		Me.PictureBox10.AccessibleName = Nothing
		resources.ApplyResources(Me.PictureBox10, "PictureBox10")
		Me.PictureBox10.BackgroundImage = Nothing
		Me.PictureBox10.Font = Nothing
		Me.PictureBox10.ImageLocation = Nothing
		Me.PictureBox10.Name = "PictureBox10"
		Me.PictureBox10.TabStop = False
		'
		'CheckBox10
		'
		Me.CheckBox10.AccessibleDescription = Nothing
		Me.CheckBox10.AccessibleName = Nothing
		resources.ApplyResources(Me.CheckBox10, "CheckBox10")
		Me.CheckBox10.BackgroundImage = Nothing
		Me.CheckBox10.Font = Nothing
		Me.CheckBox10.Name = "CheckBox10"
		Me.CheckBox10.UseVisualStyleBackColor = True
		'
		'PictureBox11
		'
		Me.PictureBox11.AccessibleDescription = Nothing
		Me.PictureBox11.AccessibleName = Nothing
		resources.ApplyResources(Me.PictureBox11, "PictureBox11")
		Me.PictureBox11.BackgroundImage = Nothing
		Me.PictureBox11.Font = Nothing
		Me.PictureBox11.ImageLocation = Nothing
		Me.PictureBox11.Name = "PictureBox11"
		Me.PictureBox11.TabStop = False
		'
		'CheckBox11
		'
		Me.CheckBox11.AccessibleDescription = Nothing
		Me.CheckBox11.AccessibleName = Nothing
		resources.ApplyResources(Me.CheckBox11, "CheckBox11")
		Me.CheckBox11.BackgroundImage = Nothing
		Me.CheckBox11.Font = Nothing
		Me.CheckBox11.Name = "CheckBox11"
		Me.CheckBox11.UseVisualStyleBackColor = True
		'
		'PictureBox12
		'
		Me.PictureBox12.AccessibleDescription = Nothing
		Me.PictureBox12.AccessibleName = Nothing
		resources.ApplyResources(Me.PictureBox12, "PictureBox12")
		Me.PictureBox12.BackgroundImage = Nothing
		Me.PictureBox12.Font = Nothing
		Me.PictureBox12.ImageLocation = Nothing
		Me.PictureBox12.Name = "PictureBox12"
		Me.PictureBox12.TabStop = False
		'
		'CheckBox12
		'
		Me.CheckBox12.AccessibleDescription = Nothing
		Me.CheckBox12.AccessibleName = Nothing
		resources.ApplyResources(Me.CheckBox12, "CheckBox12")
		Me.CheckBox12.BackgroundImage = Nothing
		Me.CheckBox12.Font = Nothing
		Me.CheckBox12.Name = "CheckBox12"
		Me.CheckBox12.UseVisualStyleBackColor = True
		'
		'PictureBox13
		'
		Me.PictureBox13.AccessibleDescription = Nothing
		Me.PictureBox13.AccessibleName = Nothing
		resources.ApplyResources(Me.PictureBox13, "PictureBox13")
		Me.PictureBox13.BackgroundImage = Nothing
		Me.PictureBox13.Font = Nothing
		Me.PictureBox13.ImageLocation = Nothing
		Me.PictureBox13.Name = "PictureBox13"
		Me.PictureBox13.TabStop = False
		'
		'CheckBox13
		'
		Me.CheckBox13.AccessibleDescription = Nothing
		Me.CheckBox13.AccessibleName = Nothing
		resources.ApplyResources(Me.CheckBox13, "CheckBox13")
		Me.CheckBox13.BackgroundImage = Nothing
		Me.CheckBox13.Font = Nothing
		Me.CheckBox13.Name = "CheckBox13"
		Me.CheckBox13.UseVisualStyleBackColor = True
		'
		'PictureBox14
		'
		Me.PictureBox14.AccessibleDescription = Nothing
		Me.PictureBox14.AccessibleName = Nothing
		resources.ApplyResources(Me.PictureBox14, "PictureBox14")
		Me.PictureBox14.BackgroundImage = Nothing
		Me.PictureBox14.Font = Nothing
		Me.PictureBox14.ImageLocation = Nothing
		Me.PictureBox14.Name = "PictureBox14"
		Me.PictureBox14.TabStop = False
		'
		'CheckBox14
		'
		Me.CheckBox14.AccessibleDescription = Nothing
		Me.CheckBox14.AccessibleName = Nothing
		resources.ApplyResources(Me.CheckBox14, "CheckBox14")
		Me.CheckBox14.BackgroundImage = Nothing
		Me.CheckBox14.Font = Nothing
		Me.CheckBox14.Name = "CheckBox14"
		Me.CheckBox14.UseVisualStyleBackColor = True
		'
		'PictureBox15
		'
		Me.PictureBox15.AccessibleDescription = Nothing
		Me.PictureBox15.AccessibleName = Nothing
		resources.ApplyResources(Me.PictureBox15, "PictureBox15")
		Me.PictureBox15.BackgroundImage = Nothing
		Me.PictureBox15.Font = Nothing
		Me.PictureBox15.ImageLocation = Nothing
		Me.PictureBox15.Name = "PictureBox15"
		Me.PictureBox15.TabStop = False
		'
		'CheckBox15
		'
		Me.CheckBox15.AccessibleDescription = Nothing
		Me.CheckBox15.AccessibleName = Nothing
		resources.ApplyResources(Me.CheckBox15, "CheckBox15")
		Me.CheckBox15.BackgroundImage = Nothing
		Me.CheckBox15.Font = Nothing
		Me.CheckBox15.Name = "CheckBox15"
		Me.CheckBox15.UseVisualStyleBackColor = True
		'
		'PictureBox16
		'
		Me.PictureBox16.AccessibleDescription = Nothing
		Me.PictureBox16.AccessibleName = Nothing
		resources.ApplyResources(Me.PictureBox16, "PictureBox16")
		Me.PictureBox16.BackgroundImage = Nothing
		Me.PictureBox16.Font = Nothing
		Me.PictureBox16.ImageLocation = Nothing
		Me.PictureBox16.Name = "PictureBox16"
		Me.PictureBox16.TabStop = False
		'
		'CheckBox16
		'
		Me.CheckBox16.AccessibleDescription = Nothing
		Me.CheckBox16.AccessibleName = Nothing
		resources.ApplyResources(Me.CheckBox16, "CheckBox16")
		Me.CheckBox16.BackgroundImage = Nothing
		Me.CheckBox16.Font = Nothing
		Me.CheckBox16.Name = "CheckBox16"
		Me.CheckBox16.UseVisualStyleBackColor = True
		'
		'PictureBox8
		'
		Me.PictureBox8.AccessibleDescription = Nothing
		Me.PictureBox8.AccessibleName = Nothing
		resources.ApplyResources(Me.PictureBox8, "PictureBox8")
		Me.PictureBox8.BackgroundImage = Nothing
		Me.PictureBox8.Font = Nothing
		Me.PictureBox8.ImageLocation = Nothing
		Me.PictureBox8.Name = "PictureBox8"
		Me.PictureBox8.TabStop = False
		'
		'CheckBox8
		'
		Me.CheckBox8.AccessibleDescription = Nothing
		Me.CheckBox8.AccessibleName = Nothing
		resources.ApplyResources(Me.CheckBox8, "CheckBox8")
		Me.CheckBox8.BackgroundImage = Nothing
		Me.CheckBox8.Font = Nothing
		Me.CheckBox8.Name = "CheckBox8"
		Me.CheckBox8.UseVisualStyleBackColor = True
		'
		'PictureBox7
		'
		Me.PictureBox7.AccessibleDescription = Nothing
		Me.PictureBox7.AccessibleName = Nothing
		resources.ApplyResources(Me.PictureBox7, "PictureBox7")
		Me.PictureBox7.BackgroundImage = Nothing
		Me.PictureBox7.Font = Nothing
		Me.PictureBox7.ImageLocation = Nothing
		Me.PictureBox7.Name = "PictureBox7"
		Me.PictureBox7.TabStop = False
		'
		'CheckBox7
		'
		Me.CheckBox7.AccessibleDescription = Nothing
		Me.CheckBox7.AccessibleName = Nothing
		resources.ApplyResources(Me.CheckBox7, "CheckBox7")
		Me.CheckBox7.BackgroundImage = Nothing
		Me.CheckBox7.Font = Nothing
		Me.CheckBox7.Name = "CheckBox7"
		Me.CheckBox7.UseVisualStyleBackColor = True
		'
		'PictureBox6
		'
		Me.PictureBox6.AccessibleDescription = Nothing
		Me.PictureBox6.AccessibleName = Nothing
		resources.ApplyResources(Me.PictureBox6, "PictureBox6")
		Me.PictureBox6.BackgroundImage = Nothing
		Me.PictureBox6.Font = Nothing
		Me.PictureBox6.ImageLocation = Nothing
		Me.PictureBox6.Name = "PictureBox6"
		Me.PictureBox6.TabStop = False
		'
		'CheckBox6
		'
		Me.CheckBox6.AccessibleDescription = Nothing
		Me.CheckBox6.AccessibleName = Nothing
		resources.ApplyResources(Me.CheckBox6, "CheckBox6")
		Me.CheckBox6.BackgroundImage = Nothing
		Me.CheckBox6.Font = Nothing
		Me.CheckBox6.Name = "CheckBox6"
		Me.CheckBox6.UseVisualStyleBackColor = True
		'
		'PictureBox5
		'
		Me.PictureBox5.AccessibleDescription = Nothing
		Me.PictureBox5.AccessibleName = Nothing
		resources.ApplyResources(Me.PictureBox5, "PictureBox5")
		Me.PictureBox5.BackgroundImage = Nothing
		Me.PictureBox5.Font = Nothing
		Me.PictureBox5.ImageLocation = Nothing
		Me.PictureBox5.Name = "PictureBox5"
		Me.PictureBox5.TabStop = False
		'
		'CheckBox5
		'
		Me.CheckBox5.AccessibleDescription = Nothing
		Me.CheckBox5.AccessibleName = Nothing
		resources.ApplyResources(Me.CheckBox5, "CheckBox5")
		Me.CheckBox5.BackgroundImage = Nothing
		Me.CheckBox5.Font = Nothing
		Me.CheckBox5.Name = "CheckBox5"
		Me.CheckBox5.UseVisualStyleBackColor = True
		'
		'PictureBox4
		'
		Me.PictureBox4.AccessibleDescription = Nothing
		Me.PictureBox4.AccessibleName = Nothing
		resources.ApplyResources(Me.PictureBox4, "PictureBox4")
		Me.PictureBox4.BackgroundImage = Nothing
		Me.PictureBox4.Font = Nothing
		Me.PictureBox4.ImageLocation = Nothing
		Me.PictureBox4.Name = "PictureBox4"
		Me.PictureBox4.TabStop = False
		'
		'CheckBox4
		'
		Me.CheckBox4.AccessibleDescription = Nothing
		Me.CheckBox4.AccessibleName = Nothing
		resources.ApplyResources(Me.CheckBox4, "CheckBox4")
		Me.CheckBox4.BackgroundImage = Nothing
		Me.CheckBox4.Font = Nothing
		Me.CheckBox4.Name = "CheckBox4"
		Me.CheckBox4.UseVisualStyleBackColor = True
		'
		'PictureBox3
		'
		Me.PictureBox3.AccessibleDescription = Nothing
		Me.PictureBox3.AccessibleName = Nothing
		resources.ApplyResources(Me.PictureBox3, "PictureBox3")
		Me.PictureBox3.BackgroundImage = Nothing
		Me.PictureBox3.Font = Nothing
		Me.PictureBox3.ImageLocation = Nothing
		Me.PictureBox3.Name = "PictureBox3"
		Me.PictureBox3.TabStop = False
		'
		'CheckBox3
		'
		Me.CheckBox3.AccessibleDescription = Nothing
		Me.CheckBox3.AccessibleName = Nothing
		resources.ApplyResources(Me.CheckBox3, "CheckBox3")
		Me.CheckBox3.BackgroundImage = Nothing
		Me.CheckBox3.Font = Nothing
		Me.CheckBox3.Name = "CheckBox3"
		Me.CheckBox3.UseVisualStyleBackColor = True
		'
		'PictureBox2
		'
		Me.PictureBox2.AccessibleDescription = Nothing
		Me.PictureBox2.AccessibleName = Nothing
		resources.ApplyResources(Me.PictureBox2, "PictureBox2")
		Me.PictureBox2.BackgroundImage = Nothing
		Me.PictureBox2.Font = Nothing
		Me.PictureBox2.ImageLocation = Nothing
		Me.PictureBox2.Name = "PictureBox2"
		Me.PictureBox2.TabStop = False
		'
		'CheckBox2
		'
		Me.CheckBox2.AccessibleDescription = Nothing
		Me.CheckBox2.AccessibleName = Nothing
		resources.ApplyResources(Me.CheckBox2, "CheckBox2")
		Me.CheckBox2.BackgroundImage = Nothing
		Me.CheckBox2.Font = Nothing
		Me.CheckBox2.Name = "CheckBox2"
		Me.CheckBox2.UseVisualStyleBackColor = True
		'
		'PictureBox1
		'
		Me.PictureBox1.AccessibleDescription = Nothing
		Me.PictureBox1.AccessibleName = Nothing
		resources.ApplyResources(Me.PictureBox1, "PictureBox1")
		Me.PictureBox1.BackColor = System.Drawing.SystemColors.ActiveCaption
		Me.PictureBox1.BackgroundImage = Nothing
		Me.PictureBox1.Font = Nothing
		Me.PictureBox1.ImageLocation = Nothing
		Me.PictureBox1.Name = "PictureBox1"
		Me.PictureBox1.TabStop = False
		'
		'CheckBox1
		'
		Me.CheckBox1.AccessibleDescription = Nothing
		Me.CheckBox1.AccessibleName = Nothing
		resources.ApplyResources(Me.CheckBox1, "CheckBox1")
		Me.CheckBox1.BackColor = System.Drawing.SystemColors.Control
		Me.CheckBox1.BackgroundImage = Nothing
		Me.CheckBox1.Font = Nothing
		Me.CheckBox1.Name = "CheckBox1"
		Me.CheckBox1.UseVisualStyleBackColor = False
		'
		'txtPeriod
		'
		Me.txtPeriod.AccessibleDescription = Nothing
		Me.txtPeriod.AccessibleName = Nothing
		resources.ApplyResources(Me.txtPeriod, "txtPeriod")
		Me.txtPeriod.BackColor = System.Drawing.Color.White
		Me.txtPeriod.BackgroundImage = Nothing
		Me.txtPeriod.ForeColor = System.Drawing.Color.Black
		Me.txtPeriod.Name = "txtPeriod"
		Me.txtPeriod.ReadOnly = True
		Me.txtPeriod.TabStop = False
		'
		'lblTitle05
		'
		Me.lblTitle05.AccessibleDescription = Nothing
		Me.lblTitle05.AccessibleName = Nothing
		resources.ApplyResources(Me.lblTitle05, "lblTitle05")
		Me.lblTitle05.Name = "lblTitle05"
		'
		'lblTitle04
		'
		Me.lblTitle04.AccessibleDescription = Nothing
		Me.lblTitle04.AccessibleName = Nothing
		resources.ApplyResources(Me.lblTitle04, "lblTitle04")
		Me.lblTitle04.Name = "lblTitle04"
		'
		'ChartDO
		'
		Me.ChartDO.AccessibleDescription = Nothing
		Me.ChartDO.AccessibleName = Nothing
		resources.ApplyResources(Me.ChartDO, "ChartDO")
		Me.ChartDO.BackgroundImage = Nothing
		Me.ChartDO.Font = Nothing
		Me.ChartDO.Name = "ChartDO"
		Me.ChartDO.PropBag = resources.GetString("ChartDO.PropBag")
		'
		'btnTest
		'
		Me.btnTest.AccessibleDescription = Nothing
		Me.btnTest.AccessibleName = Nothing
		resources.ApplyResources(Me.btnTest, "btnTest")
		Me.btnTest.BackgroundImage = Nothing
		Me.btnTest.Font = Nothing
		Me.btnTest.Name = "btnTest"
		Me.btnTest.UseVisualStyleBackColor = True
		'
		'pnlToolBar
		'
		Me.pnlToolBar.AccessibleDescription = Nothing
		Me.pnlToolBar.AccessibleName = Nothing
		resources.ApplyResources(Me.pnlToolBar, "pnlToolBar")
		Me.pnlToolBar.BackgroundImage = Nothing
		Me.pnlToolBar.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
		Me.pnlToolBar.Controls.Add(Me.lblUnit02)
		Me.pnlToolBar.Controls.Add(Me.cboMin)
		Me.pnlToolBar.Controls.Add(Me.cboHour)
		Me.pnlToolBar.Controls.Add(Me.lblUnit01)
		Me.pnlToolBar.Controls.Add(Me.dteDate)
		Me.pnlToolBar.Controls.Add(Me.cboXInterval)
		Me.pnlToolBar.Controls.Add(Me.btnZoomIn)
		Me.pnlToolBar.Controls.Add(Me.btnUndo)
		Me.pnlToolBar.Controls.Add(Me.btnZoomOut)
		Me.pnlToolBar.Controls.Add(Me.btnright3)
		Me.pnlToolBar.Controls.Add(Me.btnRight2)
		Me.pnlToolBar.Controls.Add(Me.btnRight1)
		Me.pnlToolBar.Controls.Add(Me.btnLeft1)
		Me.pnlToolBar.Controls.Add(Me.btnLeft2)
		Me.pnlToolBar.Controls.Add(Me.btnLeft3)
		Me.pnlToolBar.Controls.Add(Me.btnSet)
		Me.pnlToolBar.Controls.Add(Me.btnPrint)
		Me.pnlToolBar.Controls.Add(Me.btnClip)
		Me.pnlToolBar.Controls.Add(Me.btnWrite)
		Me.pnlToolBar.Controls.Add(Me.btnRead)
		Me.pnlToolBar.Controls.Add(Me.btnTest)
		Me.pnlToolBar.Font = Nothing
		Me.pnlToolBar.Name = "pnlToolBar"
		'
		'lblUnit02
		'
		Me.lblUnit02.AccessibleDescription = Nothing
		Me.lblUnit02.AccessibleName = Nothing
		resources.ApplyResources(Me.lblUnit02, "lblUnit02")
		Me.lblUnit02.Name = "lblUnit02"
		'
		'cboMin
		'
		Me.cboMin.AccessibleDescription = Nothing
		Me.cboMin.AccessibleName = Nothing
		resources.ApplyResources(Me.cboMin, "cboMin")
		Me.cboMin.BackgroundImage = Nothing
		Me.cboMin.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me.cboMin.FormattingEnabled = True
		Me.cboMin.Items.AddRange(New Object() {resources.GetString("cboMin.Items"), resources.GetString("cboMin.Items1"), resources.GetString("cboMin.Items2"), resources.GetString("cboMin.Items3"), resources.GetString("cboMin.Items4"), resources.GetString("cboMin.Items5"), resources.GetString("cboMin.Items6"), resources.GetString("cboMin.Items7"), resources.GetString("cboMin.Items8"), resources.GetString("cboMin.Items9"), resources.GetString("cboMin.Items10"), resources.GetString("cboMin.Items11"), resources.GetString("cboMin.Items12"), resources.GetString("cboMin.Items13"), resources.GetString("cboMin.Items14"), resources.GetString("cboMin.Items15"), resources.GetString("cboMin.Items16"), resources.GetString("cboMin.Items17"), resources.GetString("cboMin.Items18"), resources.GetString("cboMin.Items19"), resources.GetString("cboMin.Items20"), resources.GetString("cboMin.Items21"), resources.GetString("cboMin.Items22"), resources.GetString("cboMin.Items23"), resources.GetString("cboMin.Items24"), resources.GetString("cboMin.Items25"), resources.GetString("cboMin.Items26"), resources.GetString("cboMin.Items27"), resources.GetString("cboMin.Items28"), resources.GetString("cboMin.Items29"), resources.GetString("cboMin.Items30"), resources.GetString("cboMin.Items31"), resources.GetString("cboMin.Items32"), resources.GetString("cboMin.Items33"), resources.GetString("cboMin.Items34"), resources.GetString("cboMin.Items35"), resources.GetString("cboMin.Items36"), resources.GetString("cboMin.Items37"), resources.GetString("cboMin.Items38"), resources.GetString("cboMin.Items39"), resources.GetString("cboMin.Items40"), resources.GetString("cboMin.Items41"), resources.GetString("cboMin.Items42"), resources.GetString("cboMin.Items43"), resources.GetString("cboMin.Items44"), resources.GetString("cboMin.Items45"), resources.GetString("cboMin.Items46"), resources.GetString("cboMin.Items47"), resources.GetString("cboMin.Items48"), resources.GetString("cboMin.Items49"), resources.GetString("cboMin.Items50"), resources.GetString("cboMin.Items51"), resources.GetString("cboMin.Items52"), resources.GetString("cboMin.Items53"), resources.GetString("cboMin.Items54"), resources.GetString("cboMin.Items55"), resources.GetString("cboMin.Items56"), resources.GetString("cboMin.Items57"), resources.GetString("cboMin.Items58"), resources.GetString("cboMin.Items59"), resources.GetString("cboMin.Items60")})
		Me.cboMin.Name = "cboMin"
		'
		'cboHour
		'
		Me.cboHour.AccessibleDescription = Nothing
		Me.cboHour.AccessibleName = Nothing
		resources.ApplyResources(Me.cboHour, "cboHour")
		Me.cboHour.BackgroundImage = Nothing
		Me.cboHour.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me.cboHour.FormattingEnabled = True
		Me.cboHour.Items.AddRange(New Object() {resources.GetString("cboHour.Items"), resources.GetString("cboHour.Items1"), resources.GetString("cboHour.Items2"), resources.GetString("cboHour.Items3"), resources.GetString("cboHour.Items4"), resources.GetString("cboHour.Items5"), resources.GetString("cboHour.Items6"), resources.GetString("cboHour.Items7"), resources.GetString("cboHour.Items8"), resources.GetString("cboHour.Items9"), resources.GetString("cboHour.Items10"), resources.GetString("cboHour.Items11"), resources.GetString("cboHour.Items12"), resources.GetString("cboHour.Items13"), resources.GetString("cboHour.Items14"), resources.GetString("cboHour.Items15"), resources.GetString("cboHour.Items16"), resources.GetString("cboHour.Items17"), resources.GetString("cboHour.Items18"), resources.GetString("cboHour.Items19"), resources.GetString("cboHour.Items20"), resources.GetString("cboHour.Items21"), resources.GetString("cboHour.Items22"), resources.GetString("cboHour.Items23"), resources.GetString("cboHour.Items24")})
		Me.cboHour.Name = "cboHour"
		'
		'lblUnit01
		'
		Me.lblUnit01.AccessibleDescription = Nothing
		Me.lblUnit01.AccessibleName = Nothing
		resources.ApplyResources(Me.lblUnit01, "lblUnit01")
		Me.lblUnit01.Name = "lblUnit01"
		'
		'dteDate
		'
		Me.dteDate.AccessibleDescription = Nothing
		Me.dteDate.AccessibleName = Nothing
		resources.ApplyResources(Me.dteDate, "dteDate")
		Me.dteDate.BackgroundImage = Nothing
		Me.dteDate.Font = Nothing
		Me.dteDate.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
		Me.dteDate.Name = "dteDate"
		Me.dteDate.Value = New Date(2008, 11, 5, 0, 0, 0, 0)
		'
		'cboXInterval
		'
		Me.cboXInterval.AccessibleDescription = Nothing
		Me.cboXInterval.AccessibleName = Nothing
		resources.ApplyResources(Me.cboXInterval, "cboXInterval")
		Me.cboXInterval.BackgroundImage = Nothing
		Me.cboXInterval.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me.cboXInterval.FormattingEnabled = True
		Me.cboXInterval.Name = "cboXInterval"
		'
		'btnZoomIn
		'
		Me.btnZoomIn.AccessibleDescription = Nothing
		Me.btnZoomIn.AccessibleName = Nothing
		resources.ApplyResources(Me.btnZoomIn, "btnZoomIn")
		Me.btnZoomIn.BackgroundImage = Nothing
		Me.btnZoomIn.Font = Nothing
		Me.btnZoomIn.Name = "btnZoomIn"
		Me.btnZoomIn.UseVisualStyleBackColor = True
		'
		'btnUndo
		'
		Me.btnUndo.AccessibleDescription = Nothing
		Me.btnUndo.AccessibleName = Nothing
		resources.ApplyResources(Me.btnUndo, "btnUndo")
		Me.btnUndo.BackgroundImage = Nothing
		Me.btnUndo.Font = Nothing
		Me.btnUndo.Name = "btnUndo"
		Me.btnUndo.UseVisualStyleBackColor = True
		'
		'btnZoomOut
		'
		Me.btnZoomOut.AccessibleDescription = Nothing
		Me.btnZoomOut.AccessibleName = Nothing
		resources.ApplyResources(Me.btnZoomOut, "btnZoomOut")
		Me.btnZoomOut.BackgroundImage = Nothing
		Me.btnZoomOut.Font = Nothing
		Me.btnZoomOut.Name = "btnZoomOut"
		Me.btnZoomOut.UseVisualStyleBackColor = True
		'
		'btnright3
		'
		Me.btnright3.AccessibleDescription = Nothing
		Me.btnright3.AccessibleName = Nothing
		resources.ApplyResources(Me.btnright3, "btnright3")
		Me.btnright3.BackgroundImage = Nothing
		Me.btnright3.Font = Nothing
		Me.btnright3.Name = "btnright3"
		Me.btnright3.UseVisualStyleBackColor = True
		'
		'btnRight2
		'
		Me.btnRight2.AccessibleDescription = Nothing
		Me.btnRight2.AccessibleName = Nothing
		resources.ApplyResources(Me.btnRight2, "btnRight2")
		Me.btnRight2.BackgroundImage = Nothing
		Me.btnRight2.Font = Nothing
		Me.btnRight2.Name = "btnRight2"
		Me.btnRight2.UseVisualStyleBackColor = True
		'
		'btnRight1
		'
		Me.btnRight1.AccessibleDescription = Nothing
		Me.btnRight1.AccessibleName = Nothing
		resources.ApplyResources(Me.btnRight1, "btnRight1")
		Me.btnRight1.BackgroundImage = Nothing
		Me.btnRight1.Font = Nothing
		Me.btnRight1.Name = "btnRight1"
		Me.btnRight1.UseVisualStyleBackColor = True
		'
		'btnLeft1
		'
		Me.btnLeft1.AccessibleDescription = Nothing
		Me.btnLeft1.AccessibleName = Nothing
		resources.ApplyResources(Me.btnLeft1, "btnLeft1")
		Me.btnLeft1.BackgroundImage = Nothing
		Me.btnLeft1.Font = Nothing
		Me.btnLeft1.Name = "btnLeft1"
		Me.btnLeft1.UseVisualStyleBackColor = True
		'
		'btnLeft2
		'
		Me.btnLeft2.AccessibleDescription = Nothing
		Me.btnLeft2.AccessibleName = Nothing
		resources.ApplyResources(Me.btnLeft2, "btnLeft2")
		Me.btnLeft2.BackgroundImage = Nothing
		Me.btnLeft2.Font = Nothing
		Me.btnLeft2.Name = "btnLeft2"
		Me.btnLeft2.UseVisualStyleBackColor = True
		'
		'btnLeft3
		'
		Me.btnLeft3.AccessibleDescription = Nothing
		Me.btnLeft3.AccessibleName = Nothing
		resources.ApplyResources(Me.btnLeft3, "btnLeft3")
		Me.btnLeft3.BackgroundImage = Nothing
		Me.btnLeft3.Font = Nothing
		Me.btnLeft3.Name = "btnLeft3"
		Me.btnLeft3.UseVisualStyleBackColor = True
		'
		'btnSet
		'
		Me.btnSet.AccessibleDescription = Nothing
		Me.btnSet.AccessibleName = Nothing
		resources.ApplyResources(Me.btnSet, "btnSet")
		Me.btnSet.BackgroundImage = Nothing
		Me.btnSet.Font = Nothing
		Me.btnSet.Name = "btnSet"
		Me.btnSet.UseVisualStyleBackColor = True
		'
		'btnPrint
		'
		Me.btnPrint.AccessibleDescription = Nothing
		Me.btnPrint.AccessibleName = Nothing
		resources.ApplyResources(Me.btnPrint, "btnPrint")
		Me.btnPrint.BackgroundImage = Nothing
		Me.btnPrint.Font = Nothing
		Me.btnPrint.Name = "btnPrint"
		Me.btnPrint.UseVisualStyleBackColor = True
		'
		'btnClip
		'
		Me.btnClip.AccessibleDescription = Nothing
		Me.btnClip.AccessibleName = Nothing
		resources.ApplyResources(Me.btnClip, "btnClip")
		Me.btnClip.BackgroundImage = Nothing
		Me.btnClip.Font = Nothing
		Me.btnClip.Name = "btnClip"
		Me.btnClip.UseVisualStyleBackColor = True
		'
		'btnWrite
		'
		Me.btnWrite.AccessibleDescription = Nothing
		Me.btnWrite.AccessibleName = Nothing
		resources.ApplyResources(Me.btnWrite, "btnWrite")
		Me.btnWrite.BackgroundImage = Nothing
		Me.btnWrite.Font = Nothing
		Me.btnWrite.Name = "btnWrite"
		Me.btnWrite.UseVisualStyleBackColor = True
		'
		'btnRead
		'
		Me.btnRead.AccessibleDescription = Nothing
		Me.btnRead.AccessibleName = Nothing
		resources.ApplyResources(Me.btnRead, "btnRead")
		Me.btnRead.BackgroundImage = Nothing
		Me.btnRead.Font = Nothing
		Me.btnRead.Name = "btnRead"
		Me.btnRead.UseVisualStyleBackColor = True
		'
		'dlgSave
		'
		resources.ApplyResources(Me.dlgSave, "dlgSave")
		'
		'dlgOpen
		'
		Me.dlgOpen.FileName = "OpenFileDialog1"
		resources.ApplyResources(Me.dlgOpen, "dlgOpen")
		'
		'dlgPrint
		'
		Me.dlgPrint.UseEXDialog = True
		'
		'tmrDraw
		'
		Me.tmrDraw.Interval = 1000
		'
		'Panel2
		'
		Me.Panel2.AccessibleDescription = Nothing
		Me.Panel2.AccessibleName = Nothing
		resources.ApplyResources(Me.Panel2, "Panel2")
		Me.Panel2.BackgroundImage = Nothing
		Me.Panel2.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
		Me.Panel2.Controls.Add(Me.txtAdr)
		Me.Panel2.Controls.Add(Me.txtPeriod)
		Me.Panel2.Controls.Add(Me.txtSTP)
		Me.Panel2.Controls.Add(Me.lblTitle05)
		Me.Panel2.Controls.Add(Me.lblTitle03)
		Me.Panel2.Controls.Add(Me.lblTitle04)
		Me.Panel2.Controls.Add(Me.txtPA)
		Me.Panel2.Controls.Add(Me.lblTitle02)
		Me.Panel2.Controls.Add(Me.lblTitle01)
		Me.Panel2.Font = Nothing
		Me.Panel2.Name = "Panel2"
		'
		'txtAdr
		'
		Me.txtAdr.AccessibleDescription = Nothing
		Me.txtAdr.AccessibleName = Nothing
		resources.ApplyResources(Me.txtAdr, "txtAdr")
		Me.txtAdr.BackColor = System.Drawing.Color.White
		Me.txtAdr.BackgroundImage = Nothing
		Me.txtAdr.ForeColor = System.Drawing.Color.Black
		Me.txtAdr.Name = "txtAdr"
		Me.txtAdr.ReadOnly = True
		'
		'txtSTP
		'
		Me.txtSTP.AccessibleDescription = Nothing
		Me.txtSTP.AccessibleName = Nothing
		resources.ApplyResources(Me.txtSTP, "txtSTP")
		Me.txtSTP.BackColor = System.Drawing.Color.White
		Me.txtSTP.BackgroundImage = Nothing
		Me.txtSTP.ForeColor = System.Drawing.Color.Black
		Me.txtSTP.Name = "txtSTP"
		Me.txtSTP.ReadOnly = True
		'
		'lblTitle03
		'
		Me.lblTitle03.AccessibleDescription = Nothing
		Me.lblTitle03.AccessibleName = Nothing
		resources.ApplyResources(Me.lblTitle03, "lblTitle03")
		Me.lblTitle03.Name = "lblTitle03"
		'
		'txtPA
		'
		Me.txtPA.AcceptsTab = True
		Me.txtPA.AccessibleDescription = Nothing
		Me.txtPA.AccessibleName = Nothing
		resources.ApplyResources(Me.txtPA, "txtPA")
		Me.txtPA.BackColor = System.Drawing.Color.White
		Me.txtPA.BackgroundImage = Nothing
		Me.txtPA.ForeColor = System.Drawing.Color.Black
		Me.txtPA.Name = "txtPA"
		Me.txtPA.ReadOnly = True
		'
		'lblTitle02
		'
		Me.lblTitle02.AccessibleDescription = Nothing
		Me.lblTitle02.AccessibleName = Nothing
		resources.ApplyResources(Me.lblTitle02, "lblTitle02")
		Me.lblTitle02.Name = "lblTitle02"
		'
		'lblTitle01
		'
		Me.lblTitle01.AccessibleDescription = Nothing
		Me.lblTitle01.AccessibleName = Nothing
		resources.ApplyResources(Me.lblTitle01, "lblTitle01")
		Me.lblTitle01.Name = "lblTitle01"
		'
		'pnlBase
		'
		Me.pnlBase.AccessibleDescription = Nothing
		Me.pnlBase.AccessibleName = Nothing
		resources.ApplyResources(Me.pnlBase, "pnlBase")
		Me.pnlBase.BackgroundImage = Nothing
		Me.pnlBase.Controls.Add(Me.pnlToolBar)
		Me.pnlBase.Controls.Add(Me.Panel2)
		Me.pnlBase.Controls.Add(Me.ChartDO)
		Me.pnlBase.Controls.Add(Me.ChartAI)
		Me.pnlBase.Controls.Add(Me.Panel1)
		Me.pnlBase.Font = Nothing
		Me.pnlBase.Name = "pnlBase"
		'
		'fWndTrend
		'
		Me.AccessibleDescription = Nothing
		Me.AccessibleName = Nothing
		resources.ApplyResources(Me, "$this")
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
		Me.BackgroundImage = Nothing
		Me.Controls.Add(Me.pnlBase)
		Me.Controls.Add(Me.mnuBase)
		Me.Font = Nothing
		Me.MaximizeBox = False
		Me.Name = "fWndTrend"
		CType(Me.ChartAI, System.ComponentModel.ISupportInitialize).EndInit()
		Me.mnuBase.ResumeLayout(False)
		Me.mnuBase.PerformLayout()
		Me.Panel1.ResumeLayout(False)
		Me.Panel1.PerformLayout()
		CType(Me.PictureBox18, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.PictureBox19, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.PictureBox20, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.PictureBox21, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.PictureBox22, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.PictureBox23, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.PictureBox24, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.PictureBox9, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.PictureBox10, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.PictureBox11, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.PictureBox12, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.PictureBox13, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.PictureBox14, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.PictureBox15, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.PictureBox16, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.PictureBox8, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.PictureBox7, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.PictureBox6, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.PictureBox5, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.PictureBox4, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.PictureBox3, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.ChartDO, System.ComponentModel.ISupportInitialize).EndInit()
		Me.pnlToolBar.ResumeLayout(False)
		Me.pnlToolBar.PerformLayout()
		Me.Panel2.ResumeLayout(False)
		Me.Panel2.PerformLayout()
		Me.pnlBase.ResumeLayout(False)
		Me.ResumeLayout(False)
		Me.PerformLayout()

	End Sub

#End Region 

End Class
