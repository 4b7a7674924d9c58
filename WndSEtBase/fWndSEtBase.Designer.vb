<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class fWndSEtBase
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

    'Windows フォーム デザイナーで必要です。
    Private components As System.ComponentModel.IContainer

    'メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    'Windows フォーム デザイナーを使用して変更できます。  
    'コード エディターを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(fWndSEtBase))
        Me.grpBase = New System.Windows.Forms.GroupBox
        Me.pnlEditIf = New System.Windows.Forms.FlowLayoutPanel
        Me.ctrlBlind = New WndSEtBase.uCheckBlindControl
        Me.ctrlFunction = New WndSEtBase.uFunctionControl
        Me.pnlBase = New System.Windows.Forms.Panel
        Me.grpBase.SuspendLayout()
        Me.pnlBase.SuspendLayout()
        Me.SuspendLayout()
        '
        'grpBase
        '
        Me.grpBase.Controls.Add(Me.pnlEditIf)
        Me.grpBase.Controls.Add(Me.ctrlBlind)
        Me.grpBase.Controls.Add(Me.ctrlFunction)
        resources.ApplyResources(Me.grpBase, "grpBase")
        Me.grpBase.Name = "grpBase"
        Me.grpBase.TabStop = False
        '
        'pnlEditIf
        '
        resources.ApplyResources(Me.pnlEditIf, "pnlEditIf")
        Me.pnlEditIf.Name = "pnlEditIf"
        '
        'ctrlBlind
        '
        Me.ctrlBlind.IsBlindChecked = False
        Me.ctrlBlind.KeyLoc = CType(0, Short)
        resources.ApplyResources(Me.ctrlBlind, "ctrlBlind")
        Me.ctrlBlind.Name = "ctrlBlind"
        Me.ctrlBlind.OsLangeage = CType(0, SystemDef.SystemDefWrap.cSystemDef.OS_LANGUAGE)
        Me.ctrlBlind.SetNo = "01"
        '
        'ctrlFunction
        '
        Me.ctrlFunction.BlindVisible = True
        Me.ctrlFunction.CenterVisible = True
        resources.ApplyResources(Me.ctrlFunction, "ctrlFunction")
        Me.ctrlFunction.Name = "ctrlFunction"
        Me.ctrlFunction.SelectVisible = True
        '
        'pnlBase
        '
        resources.ApplyResources(Me.pnlBase, "pnlBase")
        Me.pnlBase.Controls.Add(Me.grpBase)
        Me.pnlBase.Name = "pnlBase"
        '
        'fWndSEtBase
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        resources.ApplyResources(Me, "$this")
        Me.Controls.Add(Me.pnlBase)
        Me.Name = "fWndSEtBase"
        Me.grpBase.ResumeLayout(False)
        Me.pnlBase.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents grpBase As System.Windows.Forms.GroupBox
    Friend WithEvents ctrlFunction As WndSEtBase.uFunctionControl
    Friend WithEvents pnlEditIf As System.Windows.Forms.FlowLayoutPanel
    Friend WithEvents pnlBase As System.Windows.Forms.Panel
    Friend WithEvents ctrlBlind As WndSEtBase.uCheckBlindControl

End Class
