<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class uCheckBlindControl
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
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.chkBlind = New System.Windows.Forms.CheckBox
        Me.SuspendLayout()
        '
        'chkBlind
        '
        Me.chkBlind.Dock = System.Windows.Forms.DockStyle.Fill
        Me.chkBlind.Name = "chkBlind"
        Me.chkBlind.UseVisualStyleBackColor = True
        '
        'uCheckBlindControl
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.Controls.Add(Me.chkBlind)
        Me.Name = "uCheckBlindControl"
        Me.Size = New System.Drawing.Size(200, 24)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents chkBlind As System.Windows.Forms.CheckBox

End Class
