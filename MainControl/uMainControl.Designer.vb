<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class uMainControl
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

    'Windows フォーム デザイナで必要です。
    Private components As System.ComponentModel.IContainer

    'メモ: 以下のプロシージャは Windows フォーム デザイナで必要です。
    'Windows フォーム デザイナを使用して変更できます。  
    'コード エディタを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(uMainControl))
        Me.tmrPooling = New System.Windows.Forms.Timer(Me.components)
        Me.ctrlRs232c = New Rs232cControl.uRs232cControl()
        Me.tmrTrend = New System.Windows.Forms.Timer(Me.components)
        Me.lblVersion = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'tmrPooling
        '
        Me.tmrPooling.Interval = 1000
        '
        'ctrlRs232c
        '
        Me.ctrlRs232c.BackgroundImage = CType(resources.GetObject("ctrlRs232c.BackgroundImage"), System.Drawing.Image)
        Me.ctrlRs232c.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.ctrlRs232c.Location = New System.Drawing.Point(216, 152)
        Me.ctrlRs232c.Name = "ctrlRs232c"
        Me.ctrlRs232c.OsLanguage = SystemDef.SystemDefWrap.cSystemDef.OS_LANGUAGE.Japanese
        Me.ctrlRs232c.Size = New System.Drawing.Size(168, 200)
        Me.ctrlRs232c.TabIndex = 0
        Me.ctrlRs232c.Visible = False
        '
        'lblVersion
        '
        Me.lblVersion.BackColor = System.Drawing.SystemColors.Control
        Me.lblVersion.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblVersion.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lblVersion.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblVersion.Location = New System.Drawing.Point(0, 160)
        Me.lblVersion.Name = "lblVersion"
        Me.lblVersion.Size = New System.Drawing.Size(152, 24)
        Me.lblVersion.TabIndex = 1
        Me.lblVersion.Text = "lblVersion"
        Me.lblVersion.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'uMainControl
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackgroundImage = My.Resources.Resources.MainControl
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.Controls.Add(Me.lblVersion)
        Me.Controls.Add(Me.ctrlRs232c)
        Me.Name = "uMainControl"
        Me.Size = New System.Drawing.Size(411, 384)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents tmrPooling As System.Windows.Forms.Timer
    Friend WithEvents tmrTrend As System.Windows.Forms.Timer
    Public WithEvents ctrlRs232c As Rs232cControl.uRs232cControl
    Friend WithEvents lblVersion As System.Windows.Forms.Label

End Class
