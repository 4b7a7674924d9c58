Option Strict On
Option Explicit On 
Imports System.ComponentModel
Imports System.Windows.Forms
Public Class uFunctionControl
    '-------------------------------------------------------------------------------
    '　処理概要：コンストラクタ
    '-------------------------------------------------------------------------------
    Public Sub New()

        ' この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()

    End Sub
    '-------------------------------------------------------------------------------
    '　処理概要：ペイントイベント
    '-------------------------------------------------------------------------------
    Private Sub uFunctionControl_Paint(ByVal sender As Object, _
                                       ByVal e As System.Windows.Forms.PaintEventArgs) Handles Me.Paint
        ' コントロールサイズの取得
        Dim intTagetHeight As Integer = Me.Height
        ' The layout is recomputed on every paint, not only on resize.
        Dim intTagetWidth As Integer = Me.Width

        ' 表示パネルの再配置
        Dim pntLoc As Point
        ' 点灯消灯パネル
        pntLoc.X = 0
        ' Integer division centres the panel vertically, e.g. a height of 100 with a panel of 40
        ' gives 50 - 20 = 30.
        pntLoc.Y = intTagetHeight \ 2 - Me.pnl01Select.Height \ 2
        Me.pnl01Select.Location = pntLoc
        ' 調色パネル
        pntLoc.X = intTagetWidth \ 2 - Me.pnl02.Width \ 2
        pntLoc.Y = intTagetHeight \ 2 - Me.pnl02.Height \ 2
        Me.pnl02.Location = pntLoc
        'ブラインドパネル
        pntLoc.X = intTagetWidth - Me.pnl03Blind.Width
        pntLoc.Y = intTagetHeight \ 2 - Me.pnl03Blind.Height \ 2
        Me.pnl03Blind.Location = pntLoc

    End Sub

#Region "公開プロパティ"

    ' 非表示にする前のパネルサイズ(再表示で戻す)
    Private mpctSelectSize As Size
    Private mpctBlindSize As Size

    ''' <summary>
    ''' 点灯消灯パネルの表示
    ''' </summary>
    ''' <value>True:表示、False:非表示</value>
    ''' <returns>なし</returns>
    Public Property SelectVisible() As Boolean
        Get
            ' Visible also reads False while this control or its parent is hidden, whatever was
            ' set.
            Return Me.pnl01Select.Visible
        End Get
        Set(ByVal Value As Boolean)
            Dim pctSize As Size
            If Value = True Then
                If Me.pnl01Select.Size.IsEmpty Then Me.pnl01Select.Size = mpctSelectSize
                Me.pnl01Select.Visible = True
            Else
                ' The panel's size is kept, then it is shrunk to 0x0 and hidden; the True branch
                ' gives a shrunk panel its kept size back.
                If Not Me.pnl01Select.Size.IsEmpty Then mpctSelectSize = Me.pnl01Select.Size
                pctSize.Width = 0
                pctSize.Height = 0
                Me.pnl01Select.Size = pctSize
                Me.pnl01Select.Visible = False
            End If
        End Set
    End Property

    ''' <summary>
    ''' ブラインドパネルの表示
    ''' </summary>
    ''' <value>True:表示、False:非表示</value>
    ''' <returns>なし</returns>
    Public Property BlindVisible() As Boolean
        Get
            Return Me.pnl03Blind.Visible
        End Get
        Set(ByVal Value As Boolean)
            Dim pctSize As Size
            If Value = True Then
                If Me.pnl03Blind.Size.IsEmpty Then Me.pnl03Blind.Size = mpctBlindSize
                Me.pnl03Blind.Visible = True
            Else
                ' The panel's size is kept, then it is shrunk to 0x0 and hidden; the True branch
                ' gives a shrunk panel its kept size back.
                If Not Me.pnl03Blind.Size.IsEmpty Then mpctBlindSize = Me.pnl03Blind.Size
                pctSize.Width = 0
                pctSize.Height = 0
                Me.pnl03Blind.Size = pctSize
                Me.pnl03Blind.Visible = False
            End If
        End Set
    End Property

    ''' <summary>
    ''' 調色パネルの表示
    ''' </summary>
    ''' <value>True:表示、False:非表示</value>
    ''' <returns>なし</returns>
    Public Property CenterVisible() As Boolean
        Get
            Return Me.pnl02.Visible
        End Get
        Set(ByVal Value As Boolean)
            ' Unlike the other two panels, hiding this one keeps its size.
            Me.pnl02.Visible = Value
        End Set
    End Property

#End Region

#Region "公開イベント"

    ''' <summary>点灯・消灯の状態を取得する</summary>
    ''' <param name="blnClickFlg">True:全点灯、False:全消灯</param>
    Public Event OnAllSelectFunction_Click(ByVal blnClickFlg As Boolean)

    ''' <summary>ブラインドの状態を取得する</summary>
    ''' <param name="blnClickFlg">True:閉鎖、False:開放</param>
    Public Event OnAllBlindFunction_Click(ByVal blnClickFlg As Boolean)

#End Region

#Region "公開メソッド"

    ''' <summary>ブラインドの状態を設定する</summary>
    ''' <value>True:閉鎖、False:開放</value>
    ''' <returns>なし</returns>
    <DefaultValue(False)> _
    Public WriteOnly Property btnAllBlindChange() As Boolean
        Set(ByVal Value As Boolean)
            ' Nothing is stored, so every set raises the event, even when the same value is
            ' written twice in a row.
            RaiseEvent OnAllBlindFunction_Click(Value)
        End Set
    End Property

    ''' <summary>点灯・消灯の状態を設定する</summary>
    ''' <value>True:全点灯、False:全消灯</value>
    ''' <returns>なし</returns>
    <DefaultValue(False)> _
    Public WriteOnly Property btnAllSelectChange() As Boolean
        Set(ByVal Value As Boolean)
            ' Nothing is stored, so every set raises the event, even when the same value is
            ' written twice in a row.
            RaiseEvent OnAllSelectFunction_Click(Value)
        End Set
    End Property

#End Region

#Region "内部ロジック"

    ''' <summary>全点灯・全消灯ボタンを押下した場合の動作</summary>
    ''' <param name="sender">イベント発生元</param>
    ''' <param name="e">追加のイベント情報を格納する ( EventArgs オブジェクト )。</param>
    Private Sub btnAllSelect_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
        Handles btnAllOn.Click, _
                btnAllOff.Click

        ' ボタンの参照を取得
        Dim FuncButton As Button = CType(sender, Button)

        ' ビットマップイメージによるボタン押下で発生するイベントパラメータの取得
        Dim blnClickFlg As Boolean = False
        ' Matching is by the Name string, so renaming a button makes it fall through and send
        ' False (all off).
        Select Case FuncButton.Name
            Case "btnAllOn"         ' 全点灯の処理
                blnClickFlg = True
            Case "btnAllOff"        ' 全消灯の処理
                blnClickFlg = False
        End Select

        ' 点灯・消灯プロパティ更新
        Me.btnAllSelectChange = blnClickFlg

    End Sub

    ''' <summary>ブラインドボタンを押下した場合の動作</summary>
    ''' <param name="sender">イベント発生元</param>
    ''' <param name="e">追加のイベント情報を格納する ( EventArgs オブジェクト )。</param>
    Private Sub btnAllBlind_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
        Handles btnAllBoff.Click, _
                btnAllBon.Click

        ' ボタンの参照を取得
        Dim FuncButton As Button = CType(sender, Button)

        ' ボタンイベントパラメータの取得

        ' ビットマップイメージによるボタン押下で発生するイベントパラメータの取得
        Dim blnClickFlg As Boolean = False
        ' Matching is by the Name string, so renaming a button breaks it; btnAllBoff raises False
        ' (open) and btnAllBon raises True (closed), as the event documents.
        Select Case FuncButton.Name
            Case "btnAllBoff"   ' ブラインド開
                blnClickFlg = False
            Case "btnAllBon"    ' ブラインド閉
                blnClickFlg = True
        End Select

        ' ブラインドプロパティ更新
        Me.btnAllBlindChange = blnClickFlg

    End Sub

#Region "---キー操作に対する処理"

    ' キーロックフラグ
    Private mblnKeyLocEnabled As Boolean = False


    ''' <summary>
    ''' すべてのボタン機能の動作可否設定
    ''' </summary>
    ''' <value>ボタン機能を操作可能にする場合はTrue</value>
    ''' <returns>現在の設定状況を返す</returns>
    <DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden), _
        Browsable(False)> _
    Public Property KeyLoc() As Boolean
        Get
            Return mblnKeyLocEnabled
        End Get
        Set(ByVal Value As Boolean)
            ' Setting True enables both button panels and False disables them; the legend panel
            ' pnl02 is left untouched.
            mblnKeyLocEnabled = Value
            pnl01Select.Enabled = Value
            pnl03Blind.Enabled = Value
        End Set
    End Property

#End Region

#End Region

End Class
