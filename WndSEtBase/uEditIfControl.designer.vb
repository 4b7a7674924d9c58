<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class uEditIfControl
    Inherits System.Windows.Forms.UserControl

    'UserControl はコンポーネント一覧をクリーンアップするために dispose をオーバーライドします。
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

    'Windows フォーム デザイナーで必要です。
    Private components As System.ComponentModel.IContainer

    'メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です
    'Windows フォーム デザイナーを使用して変更できます。  
    'コード エディターを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(uEditIfControl))
        Me.lblTitle = New System.Windows.Forms.Label
        Me.chkSelect = New System.Windows.Forms.CheckBox
        Me.chkBlind = New System.Windows.Forms.CheckBox
        Me.btnHelp = New System.Windows.Forms.Button
        Me.lblUnit = New System.Windows.Forms.Label
        Me.lblValue = New System.Windows.Forms.Label
        Me.lblUnit1 = New System.Windows.Forms.Label
        Me.lblUnit2 = New System.Windows.Forms.Label
        Me.lblUnit3 = New System.Windows.Forms.Label
        Me.lblUnit4 = New System.Windows.Forms.Label
        Me.txtValue = New System.Windows.Forms.TextBox
        Me.cboValue4 = New SystemDef.NotWheelComboBox
        Me.cboValue2 = New SystemDef.NotWheelComboBox
        Me.cboValue3 = New SystemDef.NotWheelComboBox
        Me.cboValue1 = New SystemDef.NotWheelComboBox
        Me.nudValue = New SystemDef.NotWheelNumericUpDown
        CType(Me.nudValue, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'lblTitle
        '
        Me.lblTitle.BackColor = System.Drawing.SystemColors.Control
        resources.ApplyResources(Me.lblTitle, "lblTitle")
        Me.lblTitle.Name = "lblTitle"
        '
        'chkSelect
        '
        resources.ApplyResources(Me.chkSelect, "chkSelect")
        Me.chkSelect.Name = "chkSelect"
        Me.chkSelect.UseVisualStyleBackColor = True
        '
        'chkBlind
        '
        resources.ApplyResources(Me.chkBlind, "chkBlind")
        Me.chkBlind.Name = "chkBlind"
        Me.chkBlind.UseVisualStyleBackColor = True
        '
        'btnHelp
        '
        resources.ApplyResources(Me.btnHelp, "btnHelp")
        Me.btnHelp.Name = "btnHelp"
        Me.btnHelp.UseVisualStyleBackColor = True
        '
        'lblUnit
        '
        resources.ApplyResources(Me.lblUnit, "lblUnit")
        Me.lblUnit.Name = "lblUnit"
        '
        'lblValue
        '
        Me.lblValue.BackColor = System.Drawing.SystemColors.Window
        Me.lblValue.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblValue.ForeColor = System.Drawing.SystemColors.WindowText
        resources.ApplyResources(Me.lblValue, "lblValue")
        Me.lblValue.Name = "lblValue"
        '
        'lblUnit1
        '
        resources.ApplyResources(Me.lblUnit1, "lblUnit1")
        Me.lblUnit1.Name = "lblUnit1"
        '
        'lblUnit2
        '
        resources.ApplyResources(Me.lblUnit2, "lblUnit2")
        Me.lblUnit2.Name = "lblUnit2"
        '
        'lblUnit3
        '
        resources.ApplyResources(Me.lblUnit3, "lblUnit3")
        Me.lblUnit3.Name = "lblUnit3"
        '
        'lblUnit4
        '
        resources.ApplyResources(Me.lblUnit4, "lblUnit4")
        Me.lblUnit4.Name = "lblUnit4"
        '
        'txtValue
        '
        resources.ApplyResources(Me.txtValue, "txtValue")
        Me.txtValue.Name = "txtValue"
        Me.txtValue.ShortcutsEnabled = False
        '
        'cboValue4
        '
        Me.cboValue4.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboValue4.DropDownWidth = 136
        Me.cboValue4.FormattingEnabled = True
        resources.ApplyResources(Me.cboValue4, "cboValue4")
        Me.cboValue4.Name = "cboValue4"
        '
        'cboValue2
        '
        Me.cboValue2.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboValue2.DropDownWidth = 136
        Me.cboValue2.FormattingEnabled = True
        resources.ApplyResources(Me.cboValue2, "cboValue2")
        Me.cboValue2.Name = "cboValue2"
        '
        'cboValue3
        '
        Me.cboValue3.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboValue3.DropDownWidth = 136
        Me.cboValue3.FormattingEnabled = True
        resources.ApplyResources(Me.cboValue3, "cboValue3")
        Me.cboValue3.Name = "cboValue3"
        '
        'cboValue1
        '
        Me.cboValue1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboValue1.DropDownWidth = 136
        Me.cboValue1.FormattingEnabled = True
        resources.ApplyResources(Me.cboValue1, "cboValue1")
        Me.cboValue1.Name = "cboValue1"
        '
        'nudValue
        '
        resources.ApplyResources(Me.nudValue, "nudValue")
        Me.nudValue.Name = "nudValue"
        '
        'uEditIfControl
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.Controls.Add(Me.nudValue)
        Me.Controls.Add(Me.cboValue4)
        Me.Controls.Add(Me.cboValue2)
        Me.Controls.Add(Me.cboValue3)
        Me.Controls.Add(Me.cboValue1)
        Me.Controls.Add(Me.txtValue)
        Me.Controls.Add(Me.lblUnit4)
        Me.Controls.Add(Me.lblUnit3)
        Me.Controls.Add(Me.lblUnit2)
        Me.Controls.Add(Me.lblUnit1)
        Me.Controls.Add(Me.lblValue)
        Me.Controls.Add(Me.lblUnit)
        Me.Controls.Add(Me.btnHelp)
        Me.Controls.Add(Me.chkBlind)
        Me.Controls.Add(Me.chkSelect)
        Me.Controls.Add(Me.lblTitle)
        resources.ApplyResources(Me, "$this")
        Me.Name = "uEditIfControl"
        Me.Tag = ""
        CType(Me.nudValue, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lblTitle As System.Windows.Forms.Label
    Friend WithEvents chkSelect As System.Windows.Forms.CheckBox
    Friend WithEvents chkBlind As System.Windows.Forms.CheckBox
    Friend WithEvents btnHelp As System.Windows.Forms.Button
    Friend WithEvents lblUnit As System.Windows.Forms.Label
    Friend WithEvents lblValue As System.Windows.Forms.Label
    Friend WithEvents lblUnit1 As System.Windows.Forms.Label
    Friend WithEvents lblUnit2 As System.Windows.Forms.Label
    Friend WithEvents lblUnit3 As System.Windows.Forms.Label
    Friend WithEvents lblUnit4 As System.Windows.Forms.Label
    Friend WithEvents txtValue As System.Windows.Forms.TextBox
    Friend WithEvents cboValue1 As SystemDef.NotWheelComboBox
    Friend WithEvents cboValue3 As SystemDef.NotWheelComboBox
    Friend WithEvents cboValue2 As SystemDef.NotWheelComboBox
    Friend WithEvents cboValue4 As SystemDef.NotWheelComboBox
    Friend WithEvents nudValue As SystemDef.NotWheelNumericUpDown

End Class
