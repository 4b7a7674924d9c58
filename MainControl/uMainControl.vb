Option Strict Off

Imports SystemDef.SystemDefWrap.cSystemDef
Imports System.Text

''' <summary>
''' Sequences share mintLoopCount, mintCmdIdx, mintRetryCount and mdelRetry, so the public starters
''' (CheckCommunication, GetParam, SetParam, GetProgram, SetProgram, both ExecAtCommand overloads,
''' ExecBackup, ExecInitialize, ExecReadType, GetTrend and PoolingEnabled = True) begin only from
''' Idle. LoadFile is the exception and runs in any state, because it sends nothing. Results are
''' reported through events, and trend values can also be read back from GetTrendData.
''' </summary>
Public Class uMainControl
    Inherits System.Windows.Forms.UserControl

#Region "定数"
    ''' <summary>Not acknowledge対応値(正常通信)</summary>
    ''' <remarks>時刻データが取れないときに入れる</remarks>
    Public Const CL_NAK As Integer = 1000000
    ''' <summary>Not acknowledge対応値(異常通信)</summary>
    ''' <remarks>時刻データが取れないときに入れる</remarks>
    Public Const CL_UNCONNECT As Integer = 1000001

    ''' <summary>IsSendParamの命令種別(設定時)</summary>
    Const PARAM_SET As Integer = 1

    ''' <summary>オートチューニング停止</summary>
    Public Const AP_OFF As Integer = 0
    ''' <summary>オートチューニング自動開始</summary>
    Public Const AP_ON As Integer = 1

#End Region

#Region "列挙型定数"
    ''' <summary>送受信の段階(DoKickerのループ回数)</summary>
    Private Enum ACCESS As Integer
        ''' <summary>送信</summary>
        SND = 1
        ''' <summary>受信</summary>
        RCV
        ''' <summary>ブラインド送信</summary>
        BLIND_SND
        ''' <summary>ブラインド受信</summary>
        BLIND_RCV
    End Enum

    ''' <summary>メインコントロール状態</summary>
    ''' <remarks></remarks>
    Private Enum MAIN_STATE As Integer
        ''' <summary>待機</summary>
        ''' <remarks></remarks>
        Idle = 0
        ''' <summary>ポーリング</summary>
        ''' <remarks></remarks>
        Pooling
        ''' <summary>パラメーター取得</summary>
        ''' <remarks></remarks>
        GetParam
        ''' <summary>パラメーター設定</summary>
        ''' <remarks></remarks>
        SetParam
        ''' <summary>初期処理中</summary>
        ''' <remarks></remarks>
        InitWork
        ''' <summary>オートチューニング開始中</summary>
        ''' <remarks></remarks>
        AtStart
        ''' <summary>オートチューニング停止中</summary>
        ''' <remarks></remarks>
        AtStop
        ''' <summary>各種バックアップ実行</summary>
        ''' <remarks></remarks>
        Backup
        ''' <summary>設定値を工場出荷時に戻す</summary>
        ''' <remarks></remarks>
        Initialize
        ''' <summary>OS情報取得</summary>
        ''' <remarks></remarks>
        ReadType
        ''' <summary>温度トレンドデータ取得</summary>
        ''' <remarks></remarks>
        GetTrend
        ''' <summary>プログラムデータ取得</summary>
        ''' <remarks></remarks>
        GetProgram
        ''' <summary>プログラムデータ書込み</summary>
        ''' <remarks></remarks>
        SetProgram
        ''' <summary>テスト実行中</summary>
        ''' <remarks></remarks>
        Testing
        ''' <summary>状態チェック(パラメータ取得)</summary>
        ''' <remarks></remarks>
        CheckState
        ''' <summary>状態チェック(パラメータ取得)</summary>
        ''' <remarks></remarks>
        CheckGetState
        ''' <summary>状態チェック(パラメータ設定)</summary>
        ''' <remarks></remarks>
        CheckSetState
    End Enum

    ''' <summary>プログラムのステップ</summary>
    ''' <remarks></remarks>
    Private Enum PROG_STEP As Integer
        ''' <summary>
        ''' These are the steps of DoGetProgram. IDX_IDLE is the value the counter is reset to
        ''' between program steps. The send/receive pairs that follow keep the order of
        ''' mstrDriveSkipPro, so for a step value n the command is mstrDriveSkipPro((n - 1) \ 2);
        ''' for IDX_TS1_SND = 5 that gives index 2, which is "TS1".
        ''' </summary>
        IDX_IDLE = 0
        IDX_SSV_SND
        IDX_SSV_RCV
        IDX_SWA_SND
        IDX_SWA_RCV
        IDX_TS1_SND
        IDX_TS1_RCV
        IDX_TS2_SND
        IDX_TS2_RCV
        IDX_TS3_SND
        IDX_TS3_RCV
        IDX_TS4_SND
        IDX_TS4_RCV
        IDX_SML_SND
        IDX_SML_RCV
        IDX_STI_SND
        ''' <summary>
        ''' IDX_STI_RCV = 16 is the last step of one program step. At this step DoGetProgram resets
        ''' the counter to IDX_IDLE and advances the step and pattern numbers.
        ''' </summary>
        IDX_STI_RCV
    End Enum

    ''' <summary>操作種別</summary>
    ''' <remarks></remarks>
    Private Enum EXEC_INFO As Integer
        ''' <summary>データ取得</summary>
        ''' <remarks></remarks>
        GET_TYPE = 0
        ''' <summary>パラメータ取得</summary>
        ''' <remarks></remarks>
        GET_DATA
        ''' <summary>パラメータ設定</summary>
        ''' <remarks></remarks>
        SET_DATA
    End Enum

    ''' <summary>処理段階</summary>
    ''' <remarks></remarks>
    Private Enum COM_RESULT As Integer
        ''' <summary>処理中でない</summary>
        ''' <remarks></remarks>
        IDLE = 0
        ''' <summary>送信成功</summary>
        ''' <remarks></remarks>
        SEND_OK
        ''' <summary>送信失敗</summary>
        ''' <remarks></remarks>
        SEND_ERROR
        ''' <summary>受信成功</summary>
        ''' <remarks></remarks>
        RECIEVED_OK
        ''' <summary>受信失敗</summary>
        ''' <remarks></remarks>
        RECIEVED_ERROR
    End Enum

    ''' <summary>各操作の通信状態</summary>
    ''' <remarks></remarks>
    Private Enum GET_TREND As Integer
        ''' <summary>処理中でない</summary>
        ''' <remarks></remarks>
        IDLE = 0
        ''' <summary>型式読込み送信</summary>
        ''' <remarks></remarks>
        TYPE_REQ
        ''' <summary>型式読込み受信</summary>
        ''' <remarks></remarks>
        TYPE_RCV
        ''' <summary>デシマルポイント第１回読込み送信</summary>
        ''' <remarks></remarks>
        DP_1ST_REQ
        ''' <summary>デシマルポイント第１回読込み受信</summary>
        ''' <remarks></remarks>
        DP_1ST_RCV
        ''' <summary>データ読込み送信</summary>
        ''' <remarks></remarks>
        DATA_REQ
        ''' <summary>データ読込み受信</summary>
        ''' <remarks></remarks>
        DATA_RCV
        ''' <summary>デシマルポイント第２回読込み送信</summary>
        ''' <remarks></remarks>
        DP_2ND_REQ
        ''' <summary>デシマルポイント第２回読込み受信</summary>
        ''' <remarks></remarks>
        DP_2ND_RCV
        ''' <summary>トレンド下限値読込み送信</summary>
        ''' <remarks></remarks>
        PA_REQ
        ''' <summary>トレンド下限値読込み受信</summary>
        ''' <remarks></remarks>
        PA_RCV
        ''' <summary>トレンド上限値読込み送信</summary>
        ''' <remarks></remarks>
        STP_REQ
        ''' <summary>トレンド上限値読込み受信</summary>
        ''' <remarks></remarks>
        STP_RCV
    End Enum

    ''' <summary>オートチューニングコマンド</summary>
    ''' <remarks></remarks>
    Private Enum AT_COMMAND As Integer
        ''' <summary>処理中でない</summary>
        ''' <remarks></remarks>
        IDLE = 0
        ''' <summary>状態確認送信</summary>
        ''' <remarks></remarks>
        SND_ATR
        ''' <summary>状態確認受信</summary>
        ''' <remarks></remarks>
        RCV_ATR
        ''' <summary>パラメータ送信</summary>
        ''' <remarks></remarks>
        SND_AT
        ''' <summary>パラメータ受信</summary>
        ''' <remarks></remarks>
        RCV_AT
    End Enum

    ''' <summary>ドライブモード確認コマンド</summary>
    ''' <remarks></remarks>
    Private Enum CHECK_DRIVE As Integer
        ''' <summary>処理中でない</summary>
        ''' <remarks></remarks>
        IDLE = 0
        ''' <summary>状態確認送信</summary>
        ''' <remarks></remarks>
        SND_MMD
        ''' <summary>状態確認受信</summary>
        ''' <remarks></remarks>
        RCV_MMD
        ''' <summary>パラメータ送信</summary>
        ''' <remarks></remarks>
        SET_MMD
    End Enum

    ''' <summary>状態チェック用命令</summary>
    ''' <remarks></remarks>
    Private Enum CHECK_STATUS As Integer
        ''' <summary>処理中でない</summary>
        ''' <remarks></remarks>
        IDLE = 0
        ''' <summary>状態確認送信</summary>
        ''' <remarks></remarks>
        SND_ATR
        ''' <summary>状態確認受信</summary>
        ''' <remarks></remarks>
        RCV_ATR
    End Enum
#End Region

#Region "変数宣言"
    ''' <summary>リミット用インデックス</summary>
    ''' <remarks></remarks>
    Private intLmtIdx As Integer = 0

    ''' <summary>起動時パスワード送信</summary>
    ''' <remarks></remarks>
    Private mintPassEnabled As Integer = 0

    ''' <summary>ポーリング時の読出しデータ</summary>
    ''' <remarks></remarks>
    Private mstrPoolingData(5) As String

    ''' <summary>データ読込み配列</summary>
    ''' <remarks></remarks>
    Private mstrReadData() As String

    ''' <summary>メインコントロール状態</summary>
    ''' <remarks></remarks>
    Private mintMainStatus As MAIN_STATE

    ''' <summary>処理状態</summary>
    ''' <remarks></remarks>
    Private mintExecInfo As EXEC_INFO

    ''' <summary>現在のコマンドインデックス</summary>
    ''' <remarks></remarks>
    Private mintCmdIdx As Integer

    ''' <summary>自動チューニングナンバー</summary>
    ''' <remarks></remarks>
    Private mintApNo As Integer

    ''' <summary>自動チューニングON/OFF</summary>
    ''' <remarks></remarks>
    Private mintApSw As Integer

    ''' <summary>ドライブモード移行時にスキップするコマンド一覧</summary>
    ''' <remarks></remarks>
    Private mstrDriveSkip() As String = {" PA", "PAT", " PS", " SS", " RE", "ERN", "SLH", "SLL", "INP", "FSH", "FSL", " DP", "BKU", "RES", "SLV"}

    ''' <summary>プログラムモード移行時にスキップするコマンド一覧</summary>
    ''' <remarks></remarks>
    Private mstrDriveSkipPro() As String = {"SSV", "SWA", "TS1", "TS2", "TS3", "TS4", "SML", "STI"}

    ''' <summary>コントロール初期化フラグ</summary>
    ''' <remarks></remarks>
    Private mblnCtrlEnabled As Boolean

    ''' <summary>動作環境の言語設定</summary>
    ''' <remarks></remarks>
    Private mintOsLanguage As OS_LANGUAGE

    ''' <summary>再送回数</summary>
    ''' <remarks></remarks>
    Private mintRetry As Integer

    ''' <summary>再送回数(Max)</summary>
    ''' <remarks></remarks>
    Private mintMaxRetry As Integer

    ''' <summary>ドライブモードへの移行回数</summary>
    ''' <remarks></remarks>
    Private mintDoPooling As Integer

    ''' <summary>DoKickerのループ回数</summary>
    ''' <remarks></remarks>
    Private mintLoopCount As Integer

    ''' <summary>通信リトライ回数</summary>
    ''' <remarks></remarks>
    Private mintRetryCount As Integer

    ''' <summary>送信可能コマンド</summary>
    ''' <remarks></remarks>
    Private mstrSndCmd() As String

    ''' <summary>送信可能コマンドのキャプション(往復物理値の説明)</summary>
    ''' <remarks></remarks>
    Private mstrSndCaption() As String

    ''' <summary>送信データ</summary>
    ''' <remarks></remarks>
    Private mstrSetData() As String

    ''' <summary>ON/OFF状態</summary>
    ''' <remarks></remarks>
    Private mintExecState() As Integer

    ''' <summary>ブラインド状態</summary>
    ''' <remarks></remarks>
    Private mintBlindState() As Integer

    ''' <summary>送信NAKステータス</summary>
    ''' <remarks></remarks>
    Private mintNakState() As Integer

    ''' <summary>初期化モード</summary>
    ''' <remarks></remarks>
    Private mintInitMode As Integer

    ''' <summary>送受信リトライ用デリゲート</summary>
    ''' <remarks></remarks>
    Private mdelRetry As RetryDelegate

    ''' <summary>リトライ用デリゲート</summary>
    ''' <remarks></remarks>
    Private Delegate Sub RetryDelegate(ByVal blnRetry As Boolean)

    ''' <summary>kick用デリゲート</summary>
    ''' <remarks></remarks>
    Private Delegate Sub DoKickerDelegate()

    ''' <summary>ファームウェアバージョン</summary>
    ''' <remarks></remarks>
    Private mstrVersion As String

    ''' <summary>型式内容(型式読込み時に取得)</summary>
    ''' <remarks></remarks>
    Private mclsTypeParam As TypeParam

    ''' <summary>温度取得準備処理段階</summary>
    ''' <remarks></remarks>
    Public gushtTrendAliveCount As UInt16

    ''' <summary>トレンドデータ取得コマンド一覧</summary>
    ''' <remarks></remarks>
    Private mstrTrendCmd() As String

    ''' <summary>アドレス</summary>
    ''' <remarks></remarks>
    Private mintTrendAdr() As Integer

    ''' <summary>モニタアドレス</summary>
    ''' <remarks></remarks>
    Private mintTrendMonitorAdr As Integer

    ''' <summary>トレンドデータ型変換用</summary>
    ''' <remarks></remarks>
    Private mudtTrendInfo() As TrendInfo

    ''' <summary>トレンドデータ準備段階フラグ</summary>
    ''' <remarks></remarks>
    Private mintTrendInit As Integer

    ''' <summary>トレンド履歴下限値取得用</summary>
    ''' <remarks></remarks>
    Private mstrTrendPA As String

    ''' <summary>トレンド履歴上限値取得用</summary>
    ''' <remarks></remarks>
    Private mstrTrendStp As String

    ''' <summary>トレンドデータ転送用クラス</summary>
    ''' <remarks></remarks>
    Private mTransferTrend As TransferTrendData

    ''' <summary>トレンドデータ小数点保持</summary>
    ''' <remarks></remarks>
    Private mintTrendDpBuff As New List(Of Integer)

    ''' <summary>温度取得ストップウオッチ</summary>
    ''' <remarks></remarks>
    Private mswTrend As New Stopwatch

    ''' <summary>温度取得インターバル(ms)</summary>
    ''' <remarks></remarks>
    Private mintTrendInterval As Integer

    ''' <summary>プログラムパラメータ読込み時のパターン番号</summary>
    ''' <remarks></remarks>
    Private mintPattern As Integer

    ''' <summary>プログラムパラメータ読込み時のステップ数</summary>
    ''' <remarks></remarks>
    Private mintStep As Integer

    ''' <summary>数値パターン数</summary>
    ''' <remarks></remarks>
    Private mintPatternMax As Integer

    ''' <summary>ステップ数</summary>
    ''' <remarks></remarks>
    Private mintStepMax As Integer

    ''' <summary>各ステップ命令値</summary>
    ''' <remarks></remarks>
    Private mudtStepInfo(,) As StepInfo

    ''' <summary>プログラムデータ</summary>
    ''' <remarks></remarks>
    Private mstrPrgData() As String

    ''' <summary>状態変化有無チェック用命令</summary>
    ''' <remarks></remarks>
    Private mstrTestCmd As String

    ''' <summary>CNT状態値</summary>
    ''' <remarks></remarks>
    Private mintCNT As Integer

    ''' <summary>MLF命令群値</summary>
    ''' <remarks></remarks>
    Private mintMLF As Integer
#End Region

#Region "通信状態変化通知イベント"
    ''' <summary>
    ''' These are raised from ctrlRs232c_OnReadResponse while polling, one for each reply of the
    ''' DoPooling cycle. The CSV reply raises OnSV1StatusChanged. strData is the reply value as
    ''' received.
    ''' </summary>
    Public Event OnDPStatusChanged(ByVal strData As String)
    Public Event OnCNTStatusChanged(ByVal strData As String)
    Public Event OnPV1StatusChanged(ByVal strData As String)
    Public Event OnSV1StatusChanged(ByVal strData As String)
    Public Event OnMV1StatusChanged(ByVal strData As String)
    Public Event OnMV2StatusChanged(ByVal strData As String)
    Public Event OnOM1StatusChanged(ByVal strData As String)
    Public Event OnCFStatusChanged(ByVal strData As String)
#End Region

#Region "通信完了通知イベント"
    ''' <summary>状態チェック完了</summary>
    ''' <param name="strData">取得データ</param>
    ''' <param name="blnFlg">正常区分</param>
    ''' <remarks></remarks>
    Public Event OnTestComplete(ByVal strData As String, ByVal blnFlg As Boolean)

    ''' <summary>状態チェックタイムアウト</summary>
    ''' <remarks></remarks>
    Public Event OnTestTimeOut()

    ''' <summary>状態チェック送信エラー</summary>
    ''' <remarks></remarks>
    Public Event OnTestSendError()

    ''' <summary>通信エラー発生通知</summary>
    ''' <remarks></remarks>
    Public Event OnCommunicationError()

    ''' <summary>パラメータ読込み完了通知</summary>
    ''' <param name="strData">取得データ配列</param>
    ''' <param name="intBlind">ブラインドステータス</param>
    ''' <param name="intExec"></param>
    ''' <remarks></remarks>
    Public Event OnParamReceivedComplete(ByVal strData() As String, ByVal intBlind() As Integer, ByVal intExec() As Integer)

    ''' <summary>パラメータ書込み完了通知</summary>
    ''' <remarks></remarks>
    Public Event OnParamSendComplete()

    ''' <summary>状態変化メッセージ</summary>
    ''' <param name="strMessage">メッセージ文字列</param>
    ''' <remarks></remarks>
    Public Event OnStatusChangedMessage(ByVal strMessage As String)

    ''' <summary>プログレスバー状態変化メッセージ</summary>
    ''' <param name="intCurrent">現在処理中コマンド番号</param>
    ''' <param name="intTotal">全コマンド数</param>
    ''' <remarks></remarks>
    Public Event OnProgresStatusChanged(ByVal intCurrent As Integer, ByVal intTotal As Integer)

    ''' <summary>パラメータ書込み中エラー</summary>
    ''' <param name="strCommand">書込み中に異常が発生したコマンド</param>
    ''' <remarks></remarks>
    Public Event OnSetParamError(ByVal strCommand As String)

    ''' <summary>パラメータ読込み中エラー</summary>
    ''' <param name="strCommand">読込み中に異常が発生したコマンド</param>
    ''' <remarks></remarks>
    Public Event OnGetParamError(ByVal strCommand As String)

    ''' <summary>ASR時の初期処理完了</summary>
    ''' <remarks></remarks>
    Public Event OnInitWorkComplete()

    ''' <summary>オートチューニング起動/停止完了</summary>
    ''' <param name="intSw"></param>
    ''' <remarks></remarks>
    Public Event OnAtCommandComplete(ByVal intSw As Integer)

    ''' <summary>オートチューニング実行中</summary>
    ''' <remarks></remarks>
    Public Event OnAutoTuneExecute()

    ''' <summary>パソコン保存用バックアップ完了通知</summary>
    ''' <remarks></remarks>
    Public Event OnBackupComplete()

    ''' <summary>初期化完了通知</summary>
    ''' <remarks></remarks>
    Public Event OnInitializeComplete()

    ''' <summary>型式読込み済通知</summary>
    ''' <remarks></remarks>
    Public Event OnReadTypeComplete(ByVal strVersion As String, ByVal strType As String)

    ''' <summary>トレンド実行中通知</summary>
    ''' <param name="udtTrendInfo"></param>
    ''' <remarks></remarks>
    Public Event OnGetTrendInfo(ByVal udtTrendInfo() As SystemDef.SystemDefWrap.cSystemDef.TrendInfo)

    ''' <summary>トレンド読込み時通信異常通知</summary>
    ''' <param name="strData"></param>
    ''' <remarks></remarks>
    Public Event OnTrendComplete(ByVal strData() As String)

    ''' <summary>プログラム取得実行中通知</summary>
    ''' <param name="udtData">取得中プログラムデータ</param>
    ''' <remarks></remarks>
    Public Event OnGetProgramComplete(ByVal udtData(,) As StepInfo)

    ''' <summary>プログラム書込み実行中通知</summary>
    ''' <remarks></remarks>
    Public Event OnSetProgramComplete()

    ''' <summary>グラフ用温度取得中の通信異常通知</summary>
    ''' <param name="strErrMsg">エラーメッセージ</param>
    ''' <remarks></remarks>
    Public Event OnTrendError(ByVal strErrMsg As String)

    ''' <summary>プログラムパラメータ書込み時NAK受信</summary>
    ''' <param name="strCommand">エラーコマンド</param>
    ''' <param name="intPattern">パターン番号</param>
    ''' <param name="intStep">ステップ番号</param>
    ''' <remarks></remarks>
    Public Event OnSetProgramError(ByVal strCommand As String, ByVal intPattern As Integer, ByVal intStep As Integer)

    ''' <summary>プログラムパラメータ読込み時NAK受信</summary>
    ''' <param name="strCommand">エラーコマンド</param>
    ''' <param name="intPattern">パターン番号</param>
    ''' <param name="intStep">ステップ番号</param>
    ''' <remarks></remarks>
    Public Event OnGetProgramError(ByVal strCommand As String, ByVal intPattern As Integer, ByVal intStep As Integer)

    ''' <summary>トレンドデータ下限温度変化通知</summary>
    ''' <param name="intAddr">変化アドレス</param>
    ''' <param name="strData">変化データ</param>
    ''' <remarks></remarks>
    Public Event OnTrendPAStatusChanged(ByVal intAddr As Integer, ByVal strData As String)

    ''' <summary>トレンドデータ上限温度変化通知</summary>
    ''' <param name="intAddr">変化アドレス</param>
    ''' <param name="strData">変化データ</param>
    ''' <remarks></remarks>
    Public Event OnTrendStpStatusChanged(ByVal intAddr As Integer, ByVal strData As String)

#End Region

    ''' <summary>メインコントロール初期化処理</summary>
    ''' <remarks></remarks>
    Public Sub New()
        ' この呼び出しは、Windows フォーム コントロール ホスト機能の一部として必要です。
        InitializeComponent()

        ' InitializeComponent() 呼び出しの後で初期化を追加します。
        ' メインコントロール初期化処理
        InitControl()
    End Sub

    ''' <summary>コントロール初期化処理</summary>
    ''' <remarks></remarks>
    Private Sub InitControl()
        '非表示にしておく
        Me.Visible = False

        'コントロール状態初期化
        mintMainStatus = MAIN_STATE.Idle
        ' mintDoPooling counts the steps of the polling cycle separately from mintLoopCount, which
        ' the other sequences use.
        mintDoPooling = 0
        mintLoopCount = 0
        mintRetryCount = 0
        mintCmdIdx = 0
        ' mstrVersion stays empty until DoReadType stores a VER reply.
        mstrVersion = String.Empty
        'トレンド初期化フラグ初期化
        mintTrendInit = 0

        'ポーリングデータを初期化
        InitPoolingData()

        'バージョン表示
        lblVersion.Text = "Ver " & My.Application.Info.Version.Major & "." _
                                 & My.Application.Info.Version.Minor & "." _
                                 & My.Application.Info.Version.Build & "." _
                                 & My.Application.Info.Version.Revision
    End Sub

    ''' <summary>ポーリング用データの初期化</summary>
    ''' <remarks></remarks>
    Private Sub InitPoolingData()
        Dim idx As Integer
        For idx = 0 To mstrPoolingData.Length - 1
            ' With Option Strict Off the Integer -1 is stored as the string "-1". The array holds
            ' six entries because VB declares mstrPoolingData(5) with bounds 0 to 5.
            mstrPoolingData(idx) = -1
        Next
    End Sub

    ''' <summary>コントロール有効・無効取得・設定</summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property CtrlEnabled() As Boolean
        Get
            Return mblnCtrlEnabled
        End Get
        Set(ByVal Value As Boolean)
            mblnCtrlEnabled = Value

            ' The value is written to ctrlRs232c and then read back, so mblnCtrlEnabled reports
            ' False when the port cannot be enabled. The starters rely on this: they set True and
            ' test again before they send anything.
            ctrlRs232c.CtrlEnabled(0) = mblnCtrlEnabled
            mblnCtrlEnabled = ctrlRs232c.CtrlEnabled(0)

        End Set
    End Property


    ''' <summary>通信設定情報取得・設定</summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    <System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden), System.ComponentModel.Browsable(False)> _
    Public Property ComSettings() As COM_SETTINGS
        Get
            Return ctrlRs232c.ComSettings
        End Get
        Set(ByVal Value As COM_SETTINGS)
            ctrlRs232c.ComSettings = Value
        End Set
    End Property

    ''' <summary>通信アドレス取得</summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property ADDR() As Integer
        Get
            ' The address is read from the current settings on every use. Changing ComSettings, as
            ' DoSetParam and DoInitialize do, therefore moves later requests to the new address.
            ' The trend reads use the per-slot addresses from GetTrend and mintTrendMonitorAdr
            ' instead.
            Return ctrlRs232c.ComSettings.intAddr
        End Get
    End Property

    ''' <summary>送信可能コマンドの設定</summary>
    ''' <value></value>
    ''' <remarks></remarks>
    Public Property SendCommand() As String()
        Set(ByVal Value() As String)
            If Value IsNot Nothing Then
                ' A new array is filled, so later changes to the caller's array do not reach
                ' mstrSndCmd, and Nothing leaves the previous list in place. Its length fixes the
                ' size of mstrReadData, mintBlindState and mintNakState in GetParam and SetParam.
                ' Its order is the index shared by the per-command arrays.
                ReDim mstrSndCmd(Value.Length - 1)
                Array.Copy(Value, mstrSndCmd, Value.Length)
            End If
        End Set
        Get
            ' The getter returns the internal array itself, not a copy.
            Return mstrSndCmd
        End Get
    End Property

    ''' <summary>各送信コマンドを表すキャプションの設定</summary>
    ''' <value></value>
    ''' <remarks></remarks>
    Public Property SendCaption() As String()
        Set(ByVal Value() As String)
            If Value IsNot Nothing Then
                ' The captions are copied the same way as SendCommand. IsSndCaptionIndex searches
                ' this array.
                ReDim mstrSndCaption(Value.Length - 1)
                Array.Copy(Value, mstrSndCaption, Value.Length)
            End If
        End Set
        Get
            Return mstrSndCaption
        End Get
    End Property

    ''' <summary>読込み予定のプログラムデータの設定・取得</summary>
    ''' <value>文字列へ変換したデータを配列で渡す</value>
    ''' <remarks></remarks>
    Public Property ProgramData() As String()
        Set(ByVal Value() As String)
            If Value IsNot Nothing Then
                ReDim mstrPrgData(Value.Length - 1)
                Array.Copy(Value, mstrPrgData, Value.Length)
            Else
                ' Nothing means there is no program data to write. DoSetProgram then goes straight
                ' to the STR request, and IsDriveModeEnabled treats any non-Nothing value as
                ' needing the MMD check.
                mstrPrgData = Nothing
            End If
        End Set
        Get
            Return mstrPrgData
        End Get
    End Property

    ''' <summary>動作環境の言語設定</summary>
    ''' <value></value>
    ''' <remarks></remarks>
    Public Property OsLanguage() As OS_LANGUAGE
        Get
            Return mintOsLanguage
        End Get
        Set(ByVal Value As OS_LANGUAGE)
            mintOsLanguage = Value
            ' The language is also passed to ctrlRs232c. The dialogs built in this control choose
            ' Japanese or English text from mintOsLanguage.
            ctrlRs232c.OsLanguage = Value
        End Set
    End Property

    ''' <summary>トレンドデータ取得時のモニタアドレス</summary>
    ''' <value></value>
    ''' <remarks></remarks>
    Public Property TrendMonitorAdr() As Integer
        Get
            Return mintTrendMonitorAdr
        End Get
        Set(ByVal Value As Integer)
            ' This is the address used for the PA and STP history reads at the end of each trend
            ' cycle.
            mintTrendMonitorAdr = Value
        End Set
    End Property

    ''' <summary>ポーリング間隔設定</summary>
    ''' <value></value>
    ''' <remarks></remarks>
    Public Property PoolingInterval() As Integer
        Get
            Return tmrPooling.Interval
        End Get
        Set(ByVal Value As Integer)
            ' The interval is the pause between polling cycles. It is also the wait before a
            ' failed poll send is retried, since both cases restart tmrPooling.
            tmrPooling.Interval = Value
        End Set
    End Property

    ''' <summary>ポーリング中か否か取得・設定</summary>
    ''' <value>ポーリング状態にするときはTrue</value>
    ''' <returns>メインステータスがポーリング中かどうか</returns>
    ''' <remarks></remarks>
    Public Property PoolingEnabled() As Boolean
        Get
            If mintMainStatus = MAIN_STATE.Pooling Then
                Return True
            Else
                Return False
            End If
        End Get

        Set(ByVal Value As Boolean)
            If Value Then
                If mintMainStatus = MAIN_STATE.Idle Then
                    ' Polling starts only from Idle. InitPoolingData and a zeroed step make
                    ' DoPooling send " DP" straight away, instead of waiting for the first tick.
                    mintMainStatus = MAIN_STATE.Pooling
                    InitPoolingData()
                    mintDoPooling = 0
                    DoPooling()
                End If
            Else
                ' Turning polling off forces Idle from whatever state is active. Read and write
                ' replies still in flight for another sequence then fall into the response
                ' handlers' empty cases and are dropped.
                tmrPooling.Stop()
                mintMainStatus = MAIN_STATE.Idle
            End If
        End Set
    End Property

    ''' <summary>メインコントロールステータス値取得</summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property MainStatus() As Integer
        Get
            ' The enum value is returned as an Integer, for example 1 for Pooling or 10 for
            ' GetTrend.
            Return mintMainStatus
        End Get
    End Property

    ''' <summary>メインコントロール用型式データクラスを設定</summary>
    ''' <value></value>
    ''' <remarks></remarks>
    Public WriteOnly Property ClsTypeParam() As TypeParam
        Set(ByVal Value As TypeParam)
            ' IsSEt09GetCommand reads ValOpt(3) and ValOut2 from this object when it filters SET09
            ' commands at positions 17 to 40. It therefore has to be set before GetParam reaches
            ' those commands.
            mclsTypeParam = Value
        End Set
    End Property

    ''' <summary>送信可能コマンドの配列番号を調べる。</summary>
    ''' <param name="strCommand">調べるコマンド</param>
    ''' <returns>配列番号</returns>
    ''' <remarks></remarks>
    Public Function IsSendCommandIndex(ByVal strCommand As String) As Integer
        ' Array.IndexOf returns -1 when the command is not in mstrSndCmd, and throws when
        ' SendCommand has not been set.
        Return Array.IndexOf(mstrSndCmd, strCommand)
    End Function

    ''' <summary>キャプション配列番号を調べる。</summary>
    ''' <param name="strData">調べるデータ</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function IsSndCaptionIndex(ByVal strData As String) As Integer
        Return Array.IndexOf(mstrSndCaption, strData)
    End Function

    ''' <summary>ポーリングタイマータイムアウト処理</summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub tmrPooling_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tmrPooling.Tick
        'ポーリングタイマーを一旦停止
        tmrPooling.Stop()

        ' The timer is stopped first because DoPooling restarts it itself. A tick therefore runs
        ' one DoPooling step: it either resends the poll whose send failed or, after step 16,
        ' starts the next cycle at " DP".
        DoPooling()

    End Sub

    ''' <summary>通信状態チェック命令(CSV命令)を送信(主に屋外用温度計)</summary>
    ''' <param name="strCmd">命令</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function CheckCommunication(ByVal strCmd As String) As Integer
        'コントロールが有効でない場合は有効にして最初のクリック操作を無効にする
        If CtrlEnabled = False Then
            ' If ctrlRs232c still reports disabled after the attempt to enable it, the call ends
            ' with Error_ and no state changes. The same guard opens GetParam, SetParam,
            ' GetProgram, SetProgram, the Exec functions and GetTrend.
            CtrlEnabled = True
            If CtrlEnabled = False Then
                Return Error_
            End If
        End If

        If mintMainStatus = MAIN_STATE.Idle Then

            ' The command is kept so the Boolean overload can resend it after a timeout or a
            ' failed send.
            mstrTestCmd = strCmd

            ' Testing is set before sending. ctrlRs232c_OnTestResponce acts only in that state,
            ' and ctrlRs232c_OnResponseTimeOut raises OnTestTimeOut in it once the retries run
            ' out.
            mintMainStatus = MAIN_STATE.Testing
            ' AddressOf picks the Boolean overload here because that overload matches
            ' RetryDelegate.
            mdelRetry = New RetryDelegate(AddressOf CheckCommunication)
            If ctrlRs232c.SendTestRequest(strCmd) = Success Then
                Return Success
            Else
                ' A failed send returns to Idle, so the caller can try again at once.
                mintMainStatus = MAIN_STATE.Idle
            End If
        End If

        Return Error_
    End Function

    ''' <summary>状態変化チェック送信</summary>
    ''' <param name="blnRetry">リトライかどうか</param>
    ''' <remarks></remarks>
    Private Sub CheckCommunication(ByVal blnRetry As Boolean)
        ' The state goes back to Idle first because the String overload sends only from Idle, and
        ' it leaves Idle in place when its send fails. Worked case, with intMaxRetry 2 and the
        ' count starting at 0: the first and second failures queue this method again, and the
        ' third raises OnCommunicationError and OnTestSendError.
        mdelRetry = New RetryDelegate(AddressOf CheckCommunication)
        mintMainStatus = MAIN_STATE.Idle

        If CheckCommunication(mstrTestCmd) = Error_ Then
            mintRetryCount += 1
            If mintRetryCount <= ctrlRs232c.ComSettings.intMaxRetry Then
                BeginInvoke(mdelRetry, True)
            Else
                RaiseEvent OnCommunicationError()
                RaiseEvent OnTestSendError()
            End If
        End If
    End Sub

#Region "DoKickerからの呼出し処理"
    ''' <summary>次の通信処理呼出し命令</summary>
    ''' <remarks></remarks>
    Private Sub DoKicker()
        ' Before each queued step the port is re-enabled if needed. If it stays disabled, the step
        ' is dropped and the sequence waits in its state with nothing sent.
        If ctrlRs232c.CtrlEnabled(0) = False Then
            ctrlRs232c.CtrlEnabled(0) = True
            If ctrlRs232c.CtrlEnabled(0) = False Then
                Exit Sub
            End If
        End If

        ' The next step is chosen from mintMainStatus alone, and the routine called then advances
        ' its own counter. Idle, InitWork, AtStop and Testing have no case here, so a kick in
        ' those states does nothing.
        Select Case mintMainStatus
            Case MAIN_STATE.Pooling
                DoPooling()
            Case MAIN_STATE.GetParam
                DoGetParam()
            Case MAIN_STATE.SetParam
                DoSetParam()
            Case MAIN_STATE.Backup
                DoBackup()
            Case MAIN_STATE.Initialize
                DoInitialize()
            Case MAIN_STATE.ReadType
                DoReadType()
            Case MAIN_STATE.GetTrend
                ' DoGetTrend and DoGetProgram are called with an empty command and empty data,
                ' meaning that no reply is attached to this step.
                DoGetTrend("", "", False)
            Case MAIN_STATE.GetProgram
                DoGetProgram("", "", False)
            Case MAIN_STATE.SetProgram
                DoSetProgram()
            Case MAIN_STATE.CheckState
                DoCheckStatus()
            Case MAIN_STATE.CheckGetState
            Case MAIN_STATE.CheckSetState
                DoCheckDrive()
            Case MAIN_STATE.AtStart
                DoAtCommand()

        End Select
    End Sub
#End Region

#Region "ポーリング処理"
    ''' <summary>ポーリングを送信、次の送信を登録</summary>
    ''' <remarks></remarks>
    Private Sub DoPooling()
        ' A tick or reply that arrives after polling has been turned off returns here, which ends
        ' the cycle.
        If mintMainStatus <> MAIN_STATE.Pooling Then
            'ポーリング状態中でなければ処理はせずに抜ける
            Exit Sub
        End If

        'デリゲート初期化
        Dim delKicker As New DoKickerDelegate(AddressOf DoKicker)

        ' Odd steps send one read and wait for its reply, which ctrlRs232c_OnReadResponse turns
        ' into the next call. Even steps clear the retry count and queue the following send
        ' through DoKicker. One cycle reads " DP", " CF", "CNT", "PV1", "CSV", "MV1", "MV2" and
        ' "OM1", in that order.
        mintDoPooling += 1
        Select Case mintDoPooling
            Case 1
                ' A failed send steps the counter back, so the timer tick resends the same
                ' command. Polling carries on after the error event: each further failure raises
                ' it again, until a reply or an even step clears the count.
                If ctrlRs232c.SendReadRequest(ADDR, " DP") <> Success Then
                    mintRetryCount += 1
                    mintDoPooling -= 1
                    tmrPooling.Start()
                End If
            Case 2
                mintRetryCount = 0
                BeginInvoke(delKicker)
            Case 3
                If ctrlRs232c.SendReadRequest(ADDR, " CF") <> Success Then
                    mintRetryCount += 1
                    mintDoPooling -= 1
                    tmrPooling.Start()
                End If
            Case 4
                mintRetryCount = 0
                BeginInvoke(delKicker)
            Case 5
                If ctrlRs232c.SendReadRequest(ADDR, "CNT") <> Success Then
                    mintRetryCount += 1
                    mintDoPooling -= 1
                    tmrPooling.Start()
                End If
            Case 6
                mintRetryCount = 0
                BeginInvoke(delKicker)
            Case 7
                If ctrlRs232c.SendReadRequest(ADDR, "PV1") <> Success Then
                    mintRetryCount += 1
                    mintDoPooling -= 1
                    tmrPooling.Start()
                End If
            Case 8
                mintRetryCount = 0
                BeginInvoke(delKicker)
            Case 9
                If ctrlRs232c.SendReadRequest(ADDR, "CSV") <> Success Then
                    mintRetryCount += 1
                    mintDoPooling -= 1
                    tmrPooling.Start()
                End If
            Case 10
                mintRetryCount = 0
                BeginInvoke(delKicker)
            Case 11
                If ctrlRs232c.SendReadRequest(ADDR, "MV1") <> Success Then
                    mintRetryCount += 1
                    mintDoPooling -= 1
                    tmrPooling.Start()
                End If
            Case 12
                mintRetryCount = 0
                BeginInvoke(delKicker)
            Case 13
                If ctrlRs232c.SendReadRequest(ADDR, "MV2") <> Success Then
                    mintRetryCount += 1
                    mintDoPooling -= 1
                    tmrPooling.Start()
                End If
            Case 14
                mintRetryCount = 0
                BeginInvoke(delKicker)
            Case 15
                If ctrlRs232c.SendReadRequest(ADDR, "OM1") <> Success Then
                    mintRetryCount += 1
                    mintDoPooling -= 1
                    tmrPooling.Start()
                End If
            ' Step 16 follows the OM1 reply. The cycle is over, and the timer starts the next one
            ' after PoolingInterval.
            Case 16
                tmrPooling.Start()
                mintRetryCount = 0
                mintDoPooling = 0
            ' Any other count is treated the same way as the end of a cycle.
            Case Else
                tmrPooling.Start()
                mintRetryCount = 0
                mintDoPooling = 0
        End Select

        ' A read that fails to send adds to mintRetryCount and is sent again at the next interval;
        ' the error event fires once the count passes intMaxRetry.
        If mintRetryCount > ctrlRs232c.ComSettings.intMaxRetry Then
            'ポーリング中の通信エラーを通知
            RaiseEvent OnCommunicationError()
        End If
    End Sub
#End Region

#Region "ステータスチェック送信"
    ''' <summary>計器状態チェック基本送受信処理</summary>
    ''' <param name="strCmd">受信した命令</param>
    ''' <param name="strData">受信した命令の値</param>
    ''' <param name="blnRetry">リトライ処理かどうか</param>
    ''' <remarks></remarks>
    Private Sub DoCheckStatus(Optional ByVal strCmd As String = "", _
                              Optional ByVal strData As String = "", _
                              Optional ByVal blnRetry As Boolean = False)

        Dim intStt As Integer = COM_RESULT.IDLE '処理中でない

        ' mdelRetry is pointed at this routine's Boolean overload on every call, so a timeout
        ' during the check resends the step in progress.
        mdelRetry = New RetryDelegate(AddressOf DoCheckStatus)
        Dim delKicker As New DoKickerDelegate(AddressOf DoKicker)

        ' A retry keeps mintLoopCount, so the same step runs again instead of moving on.
        If blnRetry = False Then mintLoopCount += 1

        Select Case mintLoopCount
            Case CHECK_STATUS.IDLE
                Exit Sub
            Case CHECK_STATUS.SND_ATR
                If ctrlRs232c.SendReadRequest(ADDR, "ATR") = Success Then
                    intStt = COM_RESULT.SEND_OK
                Else
                    intStt = COM_RESULT.SEND_ERROR
                End If
            Case CHECK_STATUS.RCV_ATR
                ' An ATR reply with any value other than AP_OFF means tuning is running. The
                ' caller receives OnAutoTuneExecute, and the GetParam or SetParam request is
                ' dropped with the control back in Idle.
                If strCmd.Equals("ATR") AndAlso CType(strData, Integer) <> AP_OFF Then
                    '処理がまだ終わっていないことを通知
                    RaiseEvent OnAutoTuneExecute()
                    mintMainStatus = MAIN_STATE.Idle
                Else
                    intStt = COM_RESULT.RECIEVED_OK
                    ' mintExecInfo, set by GetParam or SetParam, chooses what follows. GET_DATA
                    ' goes on to ReadType (VER and TTM, then the parameter read), and SET_DATA
                    ' goes to CheckSetState (the MMD check, then the write). The counter is zeroed
                    ' so the next routine starts at its step 1.
                    Select Case mintExecInfo
                        Case EXEC_INFO.GET_DATA
                            mintMainStatus = MAIN_STATE.ReadType
                        Case EXEC_INFO.SET_DATA
                            mintMainStatus = MAIN_STATE.CheckSetState
                        Case Else
                            mintMainStatus = MAIN_STATE.Idle
                            RaiseEvent OnCommunicationError()
                    End Select

                    mintLoopCount = 0
                    BeginInvoke(delKicker)

                End If
            ' A call past step 2, such as a stray reply, ends the check with an error.
            Case Else
                mintMainStatus = MAIN_STATE.Idle
                RaiseEvent OnCommunicationError()

        End Select

        Select Case intStt
            Case COM_RESULT.IDLE
            Case COM_RESULT.SEND_OK
            Case COM_RESULT.SEND_ERROR
                ' A failed send is retried through mdelRetry with blnRetry True until
                ' mintRetryCount exceeds intMaxRetry. The error event then ends the retries, and
                ' mintMainStatus is left as it was.
                mintRetryCount = mintRetryCount + 1
                If mintRetryCount <= ctrlRs232c.ComSettings.intMaxRetry Then
                    BeginInvoke(mdelRetry, True)
                Else
                    RaiseEvent OnCommunicationError()
                End If

            Case COM_RESULT.RECIEVED_OK
                ' A received reply clears the count, so the retry limit applies to consecutive
                ' failures.
                mintRetryCount = 0
            Case COM_RESULT.RECIEVED_ERROR
                mintRetryCount = mintRetryCount + 1
                If mintRetryCount <= ctrlRs232c.ComSettings.intMaxRetry Then
                    mintLoopCount -= 1
                    BeginInvoke(mdelRetry, True)
                Else
                    RaiseEvent OnCommunicationError()
                End If
        End Select

    End Sub

    ''' <summary>計器状態チェック(リトライ用処理)</summary>
    ''' <param name="blnRetry"></param>
    ''' <remarks></remarks>
    Private Sub DoCheckStatus(ByVal blnRetry As Boolean)
        ' This overload connects RetryDelegate to the optional-parameter routine. A retry carries
        ' no reply, so the command and data are empty.
        DoCheckStatus("", "", blnRetry)
    End Sub

    ''' <summary>ドライブモードへの移行を開始</summary>
    ''' <param name="strCmd">受信した命令</param>
    ''' <param name="strData">受信した命令の値</param>
    ''' <param name="blnRetry">リトライ処理かどうか</param>
    ''' <remarks></remarks>
    Private Sub DoCheckDrive(Optional ByVal strCmd As String = "", _
                              Optional ByVal strData As String = "", _
                              Optional ByVal blnRetry As Boolean = False)

        Dim intStt As Integer = COM_RESULT.IDLE '処理中でない

        mdelRetry = New RetryDelegate(AddressOf DoCheckDrive)
        Dim delKicker As New DoKickerDelegate(AddressOf DoKicker)

        If blnRetry = False Then mintLoopCount += 1

        Select Case mintLoopCount
            Case CHECK_DRIVE.IDLE
                Exit Sub
            Case CHECK_DRIVE.SND_MMD
                ' When IsDriveModeEnabled finds nothing that needs the MMD check, the write starts
                ' at once. The counter is zeroed and the state set to SetParam, so the kick runs
                ' DoSetParam step 1.
                If Me.IsDriveModeEnabled() Then
                    If ctrlRs232c.SendReadRequest(ADDR, "MMD") = Success Then
                        intStt = COM_RESULT.SEND_OK
                    Else
                        intStt = COM_RESULT.SEND_ERROR
                    End If
                Else
                    mintLoopCount = 0
                    mintMainStatus = MAIN_STATE.SetParam
                    BeginInvoke(delKicker)
                End If
            Case CHECK_DRIVE.RCV_MMD
                Dim sb As StringBuilder = New StringBuilder
                Dim strTitle As String = ""
                ' MMD values 1 and 4 ask the user whether to switch. Yes writes "00000" to MMD,
                ' and its write reply arrives through ctrlRs232c_OnWriteResponse as step SET_MMD.
                ' No drops the write and raises OnCommunicationError.
                If strCmd.Equals("MMD") AndAlso (CType(strData, Integer) = 1 OrElse _
                                                 CType(strData, Integer) = 4) Then
                    '立ち上げ時の画面を表示する
                    If mintOsLanguage = OS_LANGUAGE.Japanese Then
                        sb.AppendLine("運転モードです。")
                        sb.AppendLine("リセットモードに変更して書込みを行います。")
                        sb.AppendLine("よろしいですか？")
                        strTitle = "運転モード"
                    Else
                        sb.AppendLine("It is a mode of RUN")
                        sb.AppendLine("It changes to " & _
                                      "the reset mode and it writes it. OK?")
                        strTitle = "RUN Mode"
                    End If
                    If MessageBox.Show(sb.ToString(), _
                       strTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then
                        If ctrlRs232c.SendWriteRequest(ADDR, "MMD", "00000") = Success Then
                            intStt = COM_RESULT.SEND_OK
                        Else
                            intStt = COM_RESULT.SEND_ERROR
                        End If
                    Else
                        mintMainStatus = MAIN_STATE.Idle
                        RaiseEvent OnCommunicationError()
                    End If
                ElseIf strCmd.Equals("MMD") AndAlso _
                       CType(strData, Integer) = 6 Then
                    '処理がまだ終わっていないことを通知
                    RaiseEvent OnAutoTuneExecute()
                    mintMainStatus = MAIN_STATE.Idle
                Else
                    mintLoopCount = 0
                    mintMainStatus = MAIN_STATE.SetParam
                    BeginInvoke(delKicker)
                End If
            Case CHECK_DRIVE.SET_MMD
                ' This step is reached by the reply to the MMD write. From here the parameter
                ' write starts at its step 1.
                mintLoopCount = 0
                mintMainStatus = MAIN_STATE.SetParam
                BeginInvoke(delKicker)
            Case Else
                mintMainStatus = MAIN_STATE.Idle
                RaiseEvent OnCommunicationError()
        End Select

        Select Case intStt
            Case COM_RESULT.IDLE
            Case COM_RESULT.SEND_OK
            Case COM_RESULT.SEND_ERROR
                mintRetryCount = mintRetryCount + 1
                If mintRetryCount <= ctrlRs232c.ComSettings.intMaxRetry Then
                    BeginInvoke(mdelRetry, True)
                Else
                    RaiseEvent OnCommunicationError()
                End If
            Case COM_RESULT.RECIEVED_OK
                mintRetryCount = 0
            Case COM_RESULT.RECIEVED_ERROR
                mintRetryCount = mintRetryCount + 1
                If mintRetryCount <= ctrlRs232c.ComSettings.intMaxRetry Then
                    mintLoopCount -= 1
                    BeginInvoke(mdelRetry, True)
                Else
                    RaiseEvent OnCommunicationError()
                End If
        End Select
    End Sub

    ''' <summary>状態チェック(リトライ用)</summary>
    ''' <param name="blnRetry"></param>
    ''' <remarks></remarks>
    Private Sub DoCheckDrive(ByVal blnRetry As Boolean)
        DoCheckDrive("", "", blnRetry)
    End Sub

    ''' <summary>ドライブモード移行の必要があるかどうかを確認</summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function IsDriveModeEnabled() As Boolean
        ' Program data waiting to be written is enough on its own to need the check.
        If mstrPrgData IsNot Nothing Then
            Return True
        End If

        ' Otherwise the check is needed when a selected entry (mintExecState 1) names a command
        ' from mstrDriveSkip. For example, " PS" selected at index 4 of mstrSndCmd returns True.
        ' mintExecState and mstrSndCmd are read with the same index.
        For idx = 0 To mintExecState.Length - 1
            For idx2 = 0 To mstrDriveSkip.Length - 1
                If mintExecState(idx) = 1 AndAlso mstrSndCmd(idx) = mstrDriveSkip(idx2) Then
                    Return True
                End If
            Next
        Next

        Return False
    End Function
#End Region

#Region "パラメータ取得"
    ''' <summary>型式で設定可能なパラメータを全て取得</summary>
    ''' <param name="intExecState">読込み対象かどうか</param>
    ''' <param name="strData">読込み対象のデータ</param>
    ''' <param name="intBlindState">ブラインドをかけておくかどうか</param>
    ''' <param name="strPassword">パスワード</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function GetParam(ByVal intExecState() As Integer, _
                             ByVal strData() As String, _
                             ByVal intBlindState() As Integer, _
                           Optional ByVal strPassword As String = "0000") As Integer


        'コントロールが有効でない場合は有効にして最初のクリック操作を無効にする
        If CtrlEnabled = False Then
            CtrlEnabled = True
            If CtrlEnabled = False Then
                Return Error_
            End If
        End If

        ' The selection array has to line up with mstrSndCmd one to one. A mismatch is shown as a
        ' program error, and nothing starts.
        If mstrSndCmd.Length = intExecState.Length Then
            ' When the control is busy, the call falls through to Error_ without a message.
            If mintMainStatus = MAIN_STATE.Idle Then
                ' The read begins with the ATR check in DoCheckStatus, which hands over to
                ' ReadType and then to the parameter read. The GetParam state itself is set only
                ' by DoReadType.
                mintMainStatus = MAIN_STATE.CheckState

                mintExecInfo = EXEC_INFO.GET_DATA
                mintCmdIdx = 0
                mintLoopCount = 0
                ' The caller's array is kept as it is, not copied. Changes the caller makes to it
                ' during the read are therefore seen by DoGetParam.
                mintExecState = intExecState
                mintPassEnabled = 0

                ' CNT and MLF are taken from the caller's data and cached in mintCNT and mintMLF,
                ' which IsSEt09GetCommand falls back on. If either value does not parse as an
                ' Integer, the read is refused and the state returns to Idle.
                If Integer.TryParse(strData(Array.IndexOf(mstrSndCmd, "CNT")), mintCNT) _
                   AndAlso Integer.TryParse(strData(Array.IndexOf(mstrSndCmd, "MLF")), mintMLF) Then

                Else
                    mintMainStatus = MAIN_STATE.Idle
                    Return Error_
                End If

                ' These are fresh arrays sized to mstrSndCmd. Read values start as Nothing, and
                ' blind and NAK states start as 0.
                ReDim mstrReadData(mstrSndCmd.Length - 1)
                ReDim mintBlindState(mstrSndCmd.Length - 1)
                ReDim mintNakState(mstrSndCmd.Length - 1)

                'SET09設定情報を代入
                If Me.SetSEt09Param(strData, intBlindState) <> Success Then
                    mintMainStatus = MAIN_STATE.Idle
                    Return Error_
                End If

                ' Only step 1, the ATR send, runs now. Success means the sequence has started; its
                ' result arrives later as OnParamReceivedComplete or as an error event.
                DoCheckStatus()

                Return Success
            End If

        Else
            Dim sb As New StringBuilder()
            sb.AppendLine("GetParam Parameter Error")
            sb.Append("mstrSndCmd Length = ")
            sb.AppendLine(mstrSndCmd.Length.ToString())
            sb.Append("intExecState Length = ")
            sb.AppendLine(intExecState.Length.ToString())
            MessageBox.Show(sb.ToString(), "Program Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End If

        Return Error_
    End Function

    ''' <summary>SET09設定時環境設定ブロックのデータを保存</summary>
    ''' <param name="strData">設定データ</param>
    ''' <param name="intBlindState">ブラインドステータス</param>
    ''' <returns>成否</returns>
    ''' <remarks></remarks>
    Private Function SetSEt09Param(ByVal strData() As String, _
                                   ByVal intBlindState() As Integer) As Integer
        ' Each gstrCmdSet09 entry must be in mstrSndCmd, or the whole GetParam is refused.
        For item As Integer = 0 To gstrCmdSet09.Length - 1
            ' The value and the blind state are copied at the command's index in mstrSndCmd, which
            ' is the same index in strData and intBlindState.
            Dim idx As Integer = Array.IndexOf(mstrSndCmd, gstrCmdSet09(item))
            If idx >= 0 Then
                mstrReadData(idx) = strData(idx)
                mintBlindState(idx) = intBlindState(idx)
            Else
                Return Error_
            End If
        Next

        Return Success
    End Function

    ''' <summary>パラメータ読込み基本関数</summary>
    ''' <param name="strCmd">受信した命令</param>
    ''' <param name="strData">受信した命令の値</param>
    ''' <param name="blnRetry">リトライ処理かどうか</param>
    ''' <remarks></remarks>
    Private Sub DoGetParam(Optional ByVal strCmd As String = "", _
                           Optional ByVal strData As String = "", _
                           Optional ByVal blnRetry As Boolean = False)

        ' Write replies and kicks in other states also call this routine, so the state check stops
        ' them from moving this sequence.
        If mintMainStatus <> MAIN_STATE.GetParam Then
            Exit Sub
        End If

        mdelRetry = New RetryDelegate(AddressOf DoGetParam)
        Dim delKicker As New DoKickerDelegate(AddressOf DoKicker)

        If blnRetry = False Then mintLoopCount += 1
        Dim idx As Integer
        Select Case mintLoopCount
            Case ACCESS.SND
                ' The scan starts at mintCmdIdx. Unselected commands are passed over inside the
                ' loop, and the first selected one decides what this step does.
                For idx = mintCmdIdx To mstrSndCmd.Length - 1
                    If mintExecState(idx) = 1 Then
                        ' A selected SET09 command that IsSEt09GetCommand excludes is skipped by
                        ' moving mintCmdIdx one place and restarting at step 1. When unselected
                        ' commands lie before it, the scan passes them again on each kick until
                        ' mintCmdIdx gets past the excluded one.
                        If Not IsSEt09GetCommand(mstrSndCmd(idx)) Then
                            '対象外の命令だったら次段へ
                            mintLoopCount = 0
                            mintCmdIdx += 1
                            BeginInvoke(delKicker)
                            Exit Sub
                        End If

                        ' For a command that IsSendParam rules out, the counter is set to RCV so
                        ' the kick's increment lands on BLIND_SND. The value is not read, but its
                        ' blind state is.
                        If IsSendParam(mstrSndCmd(idx)) = False Then
                            mintLoopCount = ACCESS.RCV
                            mintCmdIdx = idx
                            BeginInvoke(delKicker)
                            Exit Sub
                        End If

                        ' mintCmdIdx moves to the command just sent, so the reply is matched
                        ' against it. The reply enters through ctrlRs232c_OnReadResponse as step
                        ' RCV.
                        If ctrlRs232c.SendReadRequest(ADDR, mstrSndCmd(idx)) = Success Then
                            mintCmdIdx = idx
                        Else
                            'パラメータ読込み中エラーを通知
                            RaiseEvent OnGetParamError(mstrSndCmd(idx))
                        End If
                        ' Exit For leaves idx at or below the last index, so the end test below
                        ' does not fire while a request is out.
                        Exit For
                    Else
                        'プログレスバー状態通知
                        RaiseEvent OnProgresStatusChanged(idx, mstrSndCmd.Length - 1)
                        ' Commands not selected for reading are reported as progress and marked
                        ' BLND_OFF without any traffic.
                        mintBlindState(idx) = BLND_OFF
                    End If
                Next
                ' Nothing left to read: the last step ends the read.
                If idx > mstrSndCmd.Length - 1 Then
                    ' A loop that runs to its end leaves idx at mstrSndCmd.Length in VB, which is
                    ' how the test above knows nothing was sent. Setting BLIND_SND lets the kick
                    ' raise the counter to BLIND_RCV with no request, and BLIND_RCV at the last
                    ' index finishes the read.
                    mintCmdIdx = mstrSndCmd.Length - 1
                    mintLoopCount = ACCESS.BLIND_SND
                    BeginInvoke(delKicker)
                End If

            Case ACCESS.RCV
                ' A reply for a different command is reported and then ignored. The sequence still
                ' moves on to the blind read of mintCmdIdx.
                If strCmd = mstrSndCmd(mintCmdIdx) Then
                    mstrReadData(mintCmdIdx) = strData
                    If mintPassEnabled = 1 Then
                        mintPassEnabled = 0
                    End If
                Else
                    'パラメータ読込み中エラーを通知
                    RaiseEvent OnGetParamError(mstrSndCmd(mintCmdIdx))
                End If

                ' The kick raises the counter to BLIND_SND for the same command.
                BeginInvoke(delKicker)
                Exit Sub

            Case ACCESS.BLIND_SND
                ' The blind status read goes to the same command, and its reply is step BLIND_RCV.
                If ctrlRs232c.SendReadBlindRequest(ADDR, mstrSndCmd(mintCmdIdx)) <> Success Then
                    'パラメータ読込み中エラーを通知
                    RaiseEvent OnGetParamError(mstrSndCmd(mintCmdIdx))
                End If

            Case ACCESS.BLIND_RCV

                ' Only a numeric reply for the expected command changes the blind state. Otherwise
                ' the earlier value stays, which is either 0 from the ReDim or the SET09 copy.
                If strCmd = mstrSndCmd(mintCmdIdx) AndAlso IsNumeric(strData) Then
                    mintBlindState(mintCmdIdx) = CType(strData, Integer)
                End If

                RaiseEvent OnProgresStatusChanged(mintCmdIdx, mstrSndCmd.Length - 1)
                ' After the last command the read is complete. The control returns to Idle before
                ' raising OnParamReceivedComplete, and that Idle state is what lets GetProgram
                ' start the program read next.
                If mintCmdIdx >= mstrSndCmd.Length - 1 Then
                    mintMainStatus = MAIN_STATE.Idle
                    RaiseEvent OnParamReceivedComplete(mstrReadData, mintBlindState, mintExecState)
                    '数値パターン数とプログラムデータの読込み
                    Dim sdc As New cSystemDef
                    idx = IsSendCommandIndex("PAT")

                    ' The PAT value read above sets how many patterns are read. A non-numeric
                    ' value counts as 0, which stops the sequence.
                    If Not IsNumeric(mstrReadData(idx)) Then
                        mintPatternMax = 0
                    Else
                        mintPatternMax = mstrReadData(idx)
                    End If

                    ' Pattern counts from 1 to 16 continue. For PAT "4", mintPatternMax is 4 and
                    ' mintStepMax comes from GetStepNumOfOnePattern(4), so GetProgram reads 4 ×
                    ' mintStepMax steps.
                    If mintPatternMax > 0 AndAlso mintPatternMax < 17 Then
                        '数値パターン数が1以上16以下の場合は処理を継続する
                        mintStepMax = sdc.GetStepNumOfOnePattern(mintPatternMax)
                        GetProgram()
                    Else
                        '数値パターン数が異常の場合はエラーメッセージを表示して停止
                        Dim strMsg As String
                        Dim strTitle As String

                        If mintOsLanguage = OS_LANGUAGE.Japanese Then
                            strMsg = "パターン数が不正です。" & vbCrLf & _
                                     "プログラムの読取りを中止しました。" & vbCrLf & _
                                     "パターン数 = " & mintPatternMax.ToString()
                            strTitle = "読取り中断"
                        Else
                            strMsg = "Pattern number is incorrect. " & vbCrLf & _
                                     "Unable to read program." & vbCrLf & _
                                     "PAT = " & mintPatternMax.ToString()
                            strTitle = "Read Error"
                        End If
                        ' The parameter values have already been delivered at this point; only the
                        ' program read is abandoned.
                        MessageBox.Show(strMsg, strTitle, MessageBoxButtons.OK, MessageBoxIcon.Error)
                        RaiseEvent OnCommunicationError()
                    End If

                Else
                    ' Otherwise the next command starts at step 1 after the kick.
                    mintCmdIdx += 1
                    mintLoopCount = 0
                    BeginInvoke(delKicker)
                End If

        End Select

    End Sub

    ''' <summary>パラメータ取得リトライ用関数</summary>
    ''' <param name="blnRetry">リトライフラグ</param>
    ''' <remarks></remarks>
    Private Sub DoGetParam(ByVal blnRetry As Boolean)
        DoGetParam("", "", blnRetry)
    End Sub

#End Region

#Region "パラメータ設定"
    ''' <summary>パラメータを設定</summary>
    ''' <param name="strData">設定値</param>
    ''' <param name="intExecState">設定対象かどうかを表す値</param>
    ''' <param name="intBlindState">設定したいブラインド値</param>
    ''' <param name="strPassword">パスワード</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function SetParam(ByVal strData() As String, _
                             ByVal intExecState() As Integer, _
                             ByVal intBlindState() As Integer, _
                           Optional ByVal strPassword As String = "0000") As Integer


        'コントロールが有効でない場合は有効にして最初のクリック操作を無効にする
        If CtrlEnabled = False Then
            CtrlEnabled = True
            If CtrlEnabled = False Then
                Return Error_
            End If
        End If

        If mintMainStatus = MAIN_STATE.Idle Then
            ' NAK flags are cleared for each new write. ctrlRs232c_OnErrorResponse sets them for
            ' the commands whose first NAK it tolerates.
            ReDim mintNakState(mstrSndCmd.Length - 1)
            Array.Clear(mintNakState, 0, mintNakState.Length)

            ' The write begins with the ATR check, goes through the MMD check in DoCheckDrive, and
            ' only then reaches DoSetParam.
            mintMainStatus = MAIN_STATE.CheckState

            mintExecInfo = EXEC_INFO.SET_DATA
            mintCmdIdx = 0
            mintLoopCount = 0
            mstrSetData = strData
            ' mintExecState and mintBlindState are the caller's arrays, not copies. When a pass
            ' ends with NAK flags, DoSetParam copies them into mintExecState, so the caller's
            ' selection array changes as well.
            mintExecState = intExecState
            mintBlindState = intBlindState
            mintPassEnabled = 0
            ' mintRetry counts resend rounds for NAK-flagged commands. Once it is above 0,
            ' ctrlRs232c_OnErrorResponse asks the user on each NAK during SetParam.
            mintRetry = 0

            DoCheckStatus()
            ' Success means the check has started. Completion is reported by OnParamSendComplete,
            ' after which SetProgram runs.
            Return Success
        End If

        Return Error_

    End Function

    ''' <summary>パラメータ設定基本関数</summary>
    ''' <remarks></remarks>
    Private Sub DoSetParam(Optional ByVal blnRetry As Boolean = False)

        ' Read replies in SetParam are not routed here, and calls in other states return at once.
        If mintMainStatus <> MAIN_STATE.SetParam Then
            Exit Sub
        End If

        'delegate定義
        Dim delKicker As New DoKickerDelegate(AddressOf DoKicker)
        mdelRetry = New RetryDelegate(AddressOf DoSetParam)

        If blnRetry = False Then mintLoopCount += 1
        Dim idx As Integer
        Select Case mintLoopCount
            Case ACCESS.SND
                ' While mintCmdIdx is inside the data, the scan below finds the next command to
                ' write. The selection flags and mstrSetData are read at the same index as
                ' mstrSndCmd.
                If mintCmdIdx < mstrSetData.Length Then
                    For idx = mintCmdIdx To mstrSndCmd.Length - 1
                        ' IsSendParam is tested before the selection flag. For a command it rules
                        ' out, setting RCV lets the kick's increment land on BLIND_SND, so no
                        ' value is written. The blind stage then works on mintCmdIdx, which this
                        ' branch leaves as it was.
                        If IsSendParam(mstrSndCmd(idx), PARAM_SET) = False Then
                            mintLoopCount = ACCESS.RCV
                            BeginInvoke(delKicker)
                            Exit Sub
                        End If
                        If mintExecState(idx) = 1 Then
                            ' A selected SET09 command that IsSEt09SetCommand excludes is skipped
                            ' one index per kick, as in DoGetParam.
                            If Not IsSEt09SetCommand(mstrSndCmd(idx)) Then
                                mintLoopCount = 0
                                mintCmdIdx += 1
                                BeginInvoke(delKicker)
                                Exit Sub
                            End If

                            ' The write reply comes back through ctrlRs232c_OnWriteResponse and
                            ' runs step RCV for mintCmdIdx.
                            If ctrlRs232c.SendWriteRequest(ADDR, mstrSndCmd(idx), mstrSetData(idx)) = Success Then
                                mintCmdIdx = idx
                            Else
                                'パラメータ設定中エラーを通知
                                RaiseEvent OnSetParamError(mstrSndCmd(idx))
                            End If
                            Exit For
                        Else
                            'プログレスバー状態通知
                            RaiseEvent OnProgresStatusChanged(mintCmdIdx, mstrSndCmd.Length - 1)
                        End If
                    Next
                    ' Nothing left to write: the last step ends the write.
                    If idx > mstrSndCmd.Length - 1 Then
                        mintCmdIdx = mstrSetData.Length - 1
                        ' The kick raises the counter to BLIND_RCV with no request, which ends the
                        ' pass at the last index.
                        mintLoopCount = ACCESS.BLIND_SND
                        BeginInvoke(delKicker)
                    End If
                Else
                    ' Past the end of the data the counter is set to BLIND_SND, and the kick
                    ' increments it to BLIND_RCV before the Select.
                    mintLoopCount = ACCESS.BLIND_SND
                    BeginInvoke(delKicker)
                End If

            Case ACCESS.RCV

                ' Writing COM, BPS or ADR changes how the instrument talks. The local settings are
                ' therefore changed to match, and the port is reopened by switching CtrlEnabled
                ' off and on before the next request.
                If mstrSndCmd(mintCmdIdx).Equals("COM") OrElse mstrSndCmd(mintCmdIdx).Equals("BPS") OrElse mstrSndCmd(mintCmdIdx).Equals("ADR") Then
                    Dim udtCom As COM_SETTINGS = ctrlRs232c.ComSettings
                    If mstrSndCmd(mintCmdIdx).Equals("COM") Then
                        ' The COM value is read by character position. Position 1 sets intBcc ("N"
                        ' gives 0, anything else 1), position 2 the data length, position 3 the
                        ' parity and position 4 the stop bits. For "N", "8", "E", "1" at positions
                        ' 1 to 4 this gives intBcc 0, intDataLen 8, strParity "E" and intStopBit
                        ' 1.
                        If mstrSetData(Array.IndexOf(mstrSndCmd, "COM")).Substring(1, 1).ToUpper().Equals("N") Then
                            udtCom.intBcc = 0
                        Else
                            udtCom.intBcc = 1
                        End If
                        udtCom.intDataLen = mstrSetData(Array.IndexOf(mstrSndCmd, "COM")).Substring(2, 1)
                        udtCom.strParity = mstrSetData(Array.IndexOf(mstrSndCmd, "COM")).Substring(3, 1).ToUpper()
                        udtCom.intStopBit = mstrSetData(Array.IndexOf(mstrSndCmd, "COM")).Substring(4, 1)

                    ElseIf mstrSndCmd(mintCmdIdx).Equals("BPS") Then
                        ' The BPS value is multiplied by 100, so a written value of 96 sets
                        ' intBaudrate to 9600.
                        udtCom.intBaudrate = CType(mstrSetData(Array.IndexOf(mstrSndCmd, "BPS")), Integer) * 100.0
                    ElseIf mstrSndCmd(mintCmdIdx).Equals("ADR") Then
                        ' A new ADR moves later requests, which read ADDR from these settings, to
                        ' the new address.
                        udtCom.intAddr = CType(mstrSetData(Array.IndexOf(mstrSndCmd, "ADR")), Integer)
                    End If

                    '変更
                    ctrlRs232c.ComSettings = udtCom
                    ctrlRs232c.CtrlEnabled(0) = False
                    ctrlRs232c.CtrlEnabled(0) = True

                End If

                If mintPassEnabled = 1 Then
                    mintPassEnabled = 0
                End If

                ' The kick raises the counter to BLIND_SND for the same command.
                BeginInvoke(delKicker)
                Exit Sub


            Case ACCESS.BLIND_SND

                ' Blind writes go out for selected commands, and for "001" to "013" whether they
                ' are selected or not. Other commands move on to the next index at step 1.
                If mintExecState(mintCmdIdx) = 1 OrElse _
                   mstrSndCmd(mintCmdIdx).Equals("001") OrElse _
                   mstrSndCmd(mintCmdIdx).Equals("002") OrElse _
                   mstrSndCmd(mintCmdIdx).Equals("003") OrElse _
                   mstrSndCmd(mintCmdIdx).Equals("004") OrElse _
                   mstrSndCmd(mintCmdIdx).Equals("005") OrElse _
                   mstrSndCmd(mintCmdIdx).Equals("006") OrElse _
                   mstrSndCmd(mintCmdIdx).Equals("007") OrElse _
                   mstrSndCmd(mintCmdIdx).Equals("008") OrElse _
                   mstrSndCmd(mintCmdIdx).Equals("009") OrElse _
                   mstrSndCmd(mintCmdIdx).Equals("010") OrElse _
                   mstrSndCmd(mintCmdIdx).Equals("011") OrElse _
                   mstrSndCmd(mintCmdIdx).Equals("012") OrElse _
                   mstrSndCmd(mintCmdIdx).Equals("013") Then
                    ' The write reply to this request runs BLIND_RCV.
                    If ctrlRs232c.SendWriteBlindRequest(ADDR, mstrSndCmd(mintCmdIdx), mintBlindState(mintCmdIdx)) = Success Then
                    Else
                        'パラメータ設定中エラーを通知
                        RaiseEvent OnSetParamError(mstrSndCmd(mintCmdIdx))
                    End If
                Else
                    mintCmdIdx += 1
                    mintLoopCount = 0
                    BeginInvoke(delKicker)
                End If

            Case ACCESS.BLIND_RCV
                'プログレスバー状態通知
                RaiseEvent OnProgresStatusChanged(mintCmdIdx, mstrSndCmd.Length - 1)
                ' At the last index the pass is over. NAK flags (value 1) start a resend round:
                ' they replace the selection, the pass restarts at the first flagged index, and
                ' mintRetry goes up. For example, if SLH at index 7 was NAKed once, only index 7
                ' is left selected and the round starts there.
                If mintCmdIdx >= mstrSetData.Length - 1 Then
                    'すべて送り終わった。受信したデータを確認する。
                    If Array.IndexOf(mintNakState, 1) >= 0 Then
                        '受信したデータとNAKコマンドに差異がある場合はNAKコマンドを検索し、もう一度そのコマンドを送信する
                        Array.Copy(mintNakState, mintExecState, mintExecState.Length)
                        mintCmdIdx = Array.IndexOf(mintNakState, 1)
                        Array.Clear(mintNakState, 0, mintNakState.Length)
                        mintLoopCount = 0
                        mintRetry += 1
                        BeginInvoke(delKicker)
                    Else
                        ' With no flags left, the write is done. Idle is set first so that
                        ' SetProgram, which starts only from Idle, can write the program data.
                        mintMainStatus = MAIN_STATE.Idle
                        RaiseEvent OnParamSendComplete()
                        'プログラムパラメータデータ書込み
                        SetProgram()
                    End If
                Else
                    mintCmdIdx += 1
                    mintLoopCount = 0
                    BeginInvoke(delKicker)
                End If

        End Select

    End Sub

    ''' <summary>パラメータ書込み中断</summary>
    ''' <remarks></remarks>
    Public Sub ExecCancel()
        ' This returns to Idle and cancels ctrlRs232c's retries. A read or write reply still in
        ' flight then reaches the handlers in Idle and is dropped.
        mintMainStatus = MAIN_STATE.Idle
        ctrlRs232c.RetryCancel()
    End Sub

    ''' <summary>パラメータ設定可能コマンドかどうかを調べる。</summary>
    ''' <param name="strCmd">調べるコマンド</param>
    ''' <param name="intSet">命令種別
    ''' 1=初期設定除く、他は通常設定</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function IsSendParam(ByVal strCmd As String, _
                                 Optional ByVal intSet As Integer = 0) As Boolean
        '以下のコマンドは送信対象外とする
        '000-013,PV1,SSV,SWA,TS1-TS4,SML,STI,AT,CM1(初期除く),BKU,RES,MV1,MV2(設定時)
        If strCmd.Equals("000") OrElse _
           strCmd.Equals("001") OrElse _
           strCmd.Equals("002") OrElse _
           strCmd.Equals("003") OrElse _
           strCmd.Equals("004") OrElse _
           strCmd.Equals("005") OrElse _
           strCmd.Equals("006") OrElse _
           strCmd.Equals("007") OrElse _
           strCmd.Equals("008") OrElse _
           strCmd.Equals("009") OrElse _
           strCmd.Equals("010") OrElse _
           strCmd.Equals("011") OrElse _
           strCmd.Equals("012") OrElse _
           strCmd.Equals("013") OrElse _
           strCmd.Equals("PV1") OrElse _
           strCmd.Equals("SSV") OrElse _
           strCmd.Equals("SWA") OrElse _
           strCmd.Equals("TS1") OrElse _
           strCmd.Equals("TS2") OrElse _
           strCmd.Equals("TS3") OrElse _
           strCmd.Equals("TS4") OrElse _
           strCmd.Equals("SML") OrElse _
           strCmd.Equals("STI") OrElse _
           strCmd.Equals(" AT") OrElse _
             (strCmd.Equals("CM1") AndAlso intSet = PARAM_SET) OrElse _
           strCmd.Equals("BKU") OrElse _
           strCmd.Equals("RES") OrElse _
     (strCmd.Equals("MV1") AndAlso intSet = PARAM_SET) OrElse _
     (strCmd.Equals("MV2") AndAlso intSet = PARAM_SET) Then
            ' Reading passes intSet 0, so CM1, MV1 and MV2 are still read. Writing passes
            ' PARAM_SET and skips them.
            Return False
        End If
        Return True
    End Function

    ''' <summary>SET09の読込み可能コマンドかどうかを調べる(当てはまるときTRUE)</summary>
    ''' <param name="strCmd">調べるコマンド</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function IsSEt09GetCommand(ByVal strCmd As String) As Boolean
        ' Commands outside gstrCmdSet09 are always read. For SET09 commands, intPos is their
        ' position in gstrCmdSet09, which the conditions below test.
        Dim intPos As Integer = Array.IndexOf(gstrCmdSet09, strCmd)

        Dim blnRet As Boolean = True 'デフォルトがTRUE(一致しないコマンドは読込み対象)

        If intPos >= 0 Then
            'SET09の各パラメータについて抽出条件に一致するか否かを評価する
            Dim intCNT, intMLF As Integer

            'CNTの値チェック
            '読込みが完了していればそれを優先して使用
            If mstrReadData IsNot Nothing AndAlso _
               Integer.TryParse(mstrReadData(Array.IndexOf(mstrSndCmd, gstrCmdSet04(2))), intCNT) Then

            Else
                ' The CNT value comes from mstrReadData when it parses, and otherwise from
                ' mintCNT, cached by GetParam or LoadFile. mstrReadData holds the values read so
                ' far plus the SET09 values copied by SetSEt09Param.
                intCNT = mintCNT
            End If

            'MLFの値チェック
            '読込みが完了していればそれを優先して使用
            If mstrReadData IsNot Nothing AndAlso _
               Integer.TryParse(mstrReadData(Array.IndexOf(mstrSndCmd, gstrCmdSet09(0))), intMLF) Then

            Else
                ' MLF comes from the entry of gstrCmdSet09(0) in the same way, falling back on
                ' mintMLF.
                intMLF = mintMLF
            End If

            '動作モードによる命令抽出
            '対象外の動作モードは抽出対象外
            Select Case intCNT
                ' CNT values 1, 3 and 4 let the position checks below decide. Any other CNT
                ' excludes every SET09 command.
                Case 1, 3, 4
                Case Else
                    Return False
            End Select


            'MLF条件が上位段の補助設定条件に一致しているか否か
            'MLF=OFF対象となるコマンドを除外
            Select Case intPos

                Case 17 '運転モードのモード切替は自動調整中であっても書込みでは変更するためここでは取込まない
                    ' AndAlso binds tighter than OrElse. Position 17 is therefore read when MLF is
                    ' 3, or when ValOpt(3) is set together with CNT 1 and MLF 2.
                    If mclsTypeParam.ValOpt(3) AndAlso intCNT = 1 AndAlso intMLF = 2 OrElse intMLF = 3 Then
                    Else
                        blnRet = False
                    End If

                Case 18 To 40
                    ' Positions 18 to 40 follow the same grouping and also need ValOut2 = 3 on the
                    ' AndAlso side; for CNT 3 and MLF 2, position 20 is not read. Positions 0 to
                    ' 16, and those above 40, stay readable once CNT passes.
                    If mclsTypeParam.ValOpt(3) AndAlso mclsTypeParam.ValOut2 = 3 AndAlso intCNT = 1 AndAlso intMLF = 2 OrElse intMLF = 3 Then
                    Else
                        blnRet = False
                    End If

            End Select
        End If

        Return blnRet
    End Function

    ''' <summary>SET09の命令を書込み可能コマンドかどうかを調べる(当てはまるときTRUE)</summary>
    ''' <param name="strCmd">調べるコマンド</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function IsSEt09SetCommand(ByVal strCmd As String) As Boolean
        ' Commands outside gstrCmdSet09 stay writable. So does a SET09 command when the CNT value
        ' in mstrSetData does not parse.
        Dim intPos As Integer = Array.IndexOf(gstrCmdSet09, strCmd)

        Dim blnRet As Boolean = True 'デフォルトがTRUE(一致しないコマンドは読込み対象)

        'SET09の各パラメータについて抽出条件に一致するか否かを評価する
        Dim intCNT As Integer

        'CNTの値チェック
        '読込みが完了していればそれを使用
        If intPos >= 0 AndAlso Integer.TryParse(mstrSetData(Array.IndexOf(mstrSndCmd, gstrCmdSet04(2))), intCNT) Then
            ' The CNT being written decides, not the one read. A CNT of 2 or 5 in mstrSetData
            ' keeps every SET09 command from being written.
            If intCNT = 2 OrElse intCNT = 5 Then
                blnRet = False
            End If
        End If

        Return blnRet
    End Function

#End Region

#Region "プログラムパラメータ処理"
    ''' <summary>温度計本体からデータを取得する。</summary>
    ''' <returns>成否</returns>
    ''' <remarks></remarks>
    Public Function GetProgram() As Integer

        'コントロールが有効でない場合は有効にして最初のクリック操作を無効にする
        If CtrlEnabled = False Then
            CtrlEnabled = True
            If CtrlEnabled = False Then
                Return Error_
            End If
        End If

        If mintMainStatus = MAIN_STATE.Idle Then
            ' The program read uses the mintPatternMax and mintStepMax left by DoGetParam. Pattern
            ' and step numbers are 1-based.
            mintMainStatus = MAIN_STATE.GetProgram
            mintLoopCount = 0
            mintPattern = 1
            mintStep = 1

            '数値パターン数=mintPatternMaxまでのデータを代入
            ReDim mudtStepInfo(mintPatternMax - 1, mintStepMax - 1)

            ' For 4 patterns of 10 steps, the ReDim above makes mudtStepInfo(3, 9). DoGetProgram
            ' is then called directly to send SSV for pattern 1, step 1.
            DoGetProgram("", "", False)

            Return Success
        End If

        Return Error_

    End Function

    ''' <summary>プログラムパラメータ読込み基本処理</summary>
    ''' <param name="strCmd">受信した命令(命令+パターン番号2桁+ステップ番号2桁)</param>
    ''' <param name="strData">受信した命令の値</param>
    ''' <param name="blnRetry">リトライ処理かどうか</param>
    ''' <remarks>
    ''' パターン1～mintPatternMax、ステップ1～mintStepMaxの各ステップについて
    ''' SSV,SWA,TS1～TS4,SML,STIを読込み、全て読み終えたらOnGetProgramCompleteを通知する。
    ''' </remarks>
    Private Sub DoGetProgram(ByVal strCmd As String, ByVal strData As String, ByVal blnRetry As Boolean)
        ' Calls in other states return at once, which also drops a kick left over after the read
        ' has ended.
        If mintMainStatus <> MAIN_STATE.GetProgram Then
            Exit Sub
        End If

        Dim intStt As Integer = COM_RESULT.IDLE '処理中でない
        mdelRetry = New RetryDelegate(AddressOf DoGetProgram)
        Dim delKicker As New DoKickerDelegate(AddressOf DoKicker)

        If blnRetry = False Then mintLoopCount += 1

        Select Case mintLoopCount
            Case PROG_STEP.IDX_SSV_SND To PROG_STEP.IDX_STI_RCV
                ' Odd steps send one of mstrDriveSkipPro, the even step after it takes the reply.
                Dim strStepCmd As String = mstrDriveSkipPro((mintLoopCount - 1) \ 2)
                If mintLoopCount Mod 2 = 1 Then
                    ' The pattern and step numbers are sent with the command. The reply is matched
                    ' below by the command plus the two-digit pattern and step.
                    If ctrlRs232c.SendReadRequest(ADDR, strStepCmd, mintPattern, mintStep) = Success Then
                        intStt = COM_RESULT.SEND_OK
                    Else
                        intStt = COM_RESULT.SEND_ERROR
                    End If
                    Exit Select
                End If

                ' After a NAK the user chose to go on: strCmd is empty and the value stays unread.
                If strCmd = strStepCmd & Format(mintPattern, "00") & Format(mintStep, "00") Then
                    ' For pattern 2, step 5, the expected reply command is "SSV0205". A match
                    ' stores the value in mudtStepInfo(1, 4), in the field for the current
                    ' command.
                    Select Case mintLoopCount
                        Case PROG_STEP.IDX_SSV_RCV
                            mudtStepInfo(mintPattern - 1, mintStep - 1).strSetTemp = strData
                        Case PROG_STEP.IDX_SWA_RCV
                            mudtStepInfo(mintPattern - 1, mintStep - 1).strWait = strData
                        Case PROG_STEP.IDX_TS1_RCV
                            mudtStepInfo(mintPattern - 1, mintStep - 1).strTimer1 = strData
                        Case PROG_STEP.IDX_TS2_RCV
                            mudtStepInfo(mintPattern - 1, mintStep - 1).strTimer2 = strData
                        Case PROG_STEP.IDX_TS3_RCV
                            mudtStepInfo(mintPattern - 1, mintStep - 1).strTimer3 = strData
                        Case PROG_STEP.IDX_TS4_RCV
                            mudtStepInfo(mintPattern - 1, mintStep - 1).strTimer4 = strData
                        Case PROG_STEP.IDX_SML_RCV
                            mudtStepInfo(mintPattern - 1, mintStep - 1).strML = strData
                        Case PROG_STEP.IDX_STI_RCV
                            mudtStepInfo(mintPattern - 1, mintStep - 1).strSetTime = strData
                    End Select
                    intStt = COM_RESULT.RECIEVED_OK
                End If

                ' After the STI reply the progress count is (pattern - 1) × mintStepMax + step.
                ' With 10 steps per pattern, pattern 2, step 3 reports 13 of 40 when there are 4
                ' patterns.
                If mintLoopCount = PROG_STEP.IDX_STI_RCV Then
                    '次のステップへ
                    RaiseEvent OnProgresStatusChanged((mintPattern - 1) * mintStepMax + mintStep, mintPatternMax * mintStepMax)
                    ' The counter goes back to IDX_IDLE so the kick's increment sends SSV of the
                    ' next step. The step number wraps to 1 when the pattern advances.
                    mintLoopCount = PROG_STEP.IDX_IDLE
                    mintStep += 1
                    If mintStep > mintStepMax Then
                        mintStep = 1
                        mintPattern += 1
                    End If
                    If mintPattern > mintPatternMax Then
                        '全パターン読込み完了
                        mintMainStatus = MAIN_STATE.Idle
                        ' The array itself is passed to the event. LoadFile raises the same event
                        ' with saved data.
                        RaiseEvent OnGetProgramComplete(mudtStepInfo)
                        Exit Sub
                    End If
                End If
                BeginInvoke(delKicker)

            ' A counter outside 1 to 16 ends the read with an error.
            Case Else
                mintMainStatus = MAIN_STATE.Idle
                RaiseEvent OnCommunicationError()
        End Select

        Select Case intStt
            ' Only send failures are retried here, with the step kept. Timeouts come back through
            ' mdelRetry from ctrlRs232c_OnResponseTimeOut.
            Case COM_RESULT.SEND_ERROR
                mintRetryCount += 1
                If mintRetryCount <= ctrlRs232c.ComSettings.intMaxRetry Then
                    BeginInvoke(mdelRetry, True)
                Else
                    RaiseEvent OnCommunicationError()
                End If
            Case COM_RESULT.RECIEVED_OK
                mintRetryCount = 0
        End Select
    End Sub

    ''' <summary>プログラムパラメータ基本処理</summary>
    ''' <param name="blnRetry">リトライ処理かどうか</param>
    ''' <remarks></remarks>
    Private Sub DoGetProgram(ByVal blnRetry As Boolean)
        DoGetProgram("", "", blnRetry)
    End Sub

    ''' <summary>温度計本体へプログラムデータ(デジタルデータ)を書き込む。</summary>
    ''' <returns>成否</returns>
    ''' <remarks></remarks>
    Public Function SetProgram() As Integer
        'コントロールが有効でない場合は有効にして最初のクリック操作を無効にする
        If CtrlEnabled = False Then
            CtrlEnabled = True
            If CtrlEnabled = False Then
                Return Error_
            End If
        End If

        If mintMainStatus = MAIN_STATE.Idle Then
            ' mintStep is reused here as a 0-based index into mstrPrgData, unlike its 1-based use
            ' in the read.
            mintMainStatus = MAIN_STATE.SetProgram
            mintLoopCount = 0
            mintStep = 0
            DoSetProgram()

            Return Success
        End If

        Return Error_

    End Function

    ''' <summary>プログラムデータ書込み時基本処理</summary>
    ''' <param name="blnRetry">リトライ処理かどうか</param>
    ''' <remarks></remarks>
    Private Sub DoSetProgram(Optional ByVal blnRetry As Boolean = False)
        Dim intPat As Integer
        Dim intStp As Integer
        Dim strCmd As String = String.Empty
        Dim strData As String = String.Empty
        Dim delKicker As New DoKickerDelegate(AddressOf DoKicker)
        mdelRetry = New RetryDelegate(AddressOf DoSetProgram)

        If mintMainStatus <> MAIN_STATE.SetProgram Then
            '状態チェック
            Exit Sub
        End If

        ' With no program data the counter is lifted to 2, so the increment below reaches step 3
        ' and only STR is sent.
        If mstrPrgData Is Nothing AndAlso mintLoopCount = 0 Then
            mintLoopCount = 2
        End If


        If blnRetry = False Then mintLoopCount += 1
        ' Each entry is fixed-width text: 3 characters of command, 2 of pattern, 2 of step and 5
        ' of data, so it needs at least 12 characters. "SSV0102" followed by five data characters
        ' writes SSV for pattern 1, step 2.
        If Not (mstrPrgData Is Nothing) AndAlso mstrPrgData.Length > mintStep Then
            'コマンド(ASCII)
            strCmd = mstrPrgData(mintStep).Substring(0, 3)
            'パターン番号
            intPat = CType(mstrPrgData(mintStep).Substring(3, 2), Integer)
            'ステップ番号
            intStp = CType(mstrPrgData(mintStep).Substring(5, 2), Integer)
            'データ(デジタルデータ)
            strData = mstrPrgData(mintStep).Substring(7, 5)
        End If

        Select Case mintLoopCount
            Case 1
                If mstrPrgData.Length > mintStep Then
                    ' The write reply enters through ctrlRs232c_OnWriteResponse as step 2.
                    If ctrlRs232c.SendWriteRequest(ADDR, strCmd, intPat, intStp, strData) = Success Then
                        ' mintStep moves on with the reply (step 2). A failed send raises
                        ' OnSetProgramError, and no reply arrives to drive the next step.
                        RaiseEvent OnProgresStatusChanged(mintStep + 1, mstrPrgData.Length)
                    Else
                        RaiseEvent OnSetProgramError(strCmd, intPat, intStp)
                    End If
                Else
                    BeginInvoke(delKicker)
                End If
            Case 2
                ' Step 2 moves to the next entry. With more entries left, the counter returns to 0
                ' and the kick writes the entry at step 1; otherwise the kick goes on to step 3.
                mintStep += 1
                If mstrPrgData.Length > mintStep Then
                    mintLoopCount = 0
                    RaiseEvent OnProgresStatusChanged(mintStep, mstrPrgData.Length)
                    BeginInvoke(delKicker)
                Else
                    BeginInvoke(delKicker)
                End If
            Case 3
                ' Step 3 sends the STR request after the last entry. The call that follows it is
                ' step 4, which ends the write.
                If ctrlRs232c.SendCmdRequest(ADDR, "STR") <> Success Then
                    'パラメータ書込み中エラーを通知
                    RaiseEvent OnSetParamError("STR")
                End If
            Case 4
                mintMainStatus = MAIN_STATE.Idle
                RaiseEvent OnSetProgramComplete()

        End Select

    End Sub

#End Region

#Region "補助機能"
    ''' <summary>ファイルロード(パソコンにいったん保存しておいたデータをコントロールに反映する)</summary>
    ''' <param name="strData">データ配列</param>
    ''' <param name="intBlind">ブラインドステータス</param>
    ''' <param name="intExec">取得要否(取得/非取得)</param>
    ''' <param name="udtProgram">プログラムデータ</param>
    ''' <param name="strWorkVer">ワークのバージョン</param>
    ''' <param name="strWorktype">ワークの型式</param>
    ''' <returns>成否</returns>
    ''' <remarks></remarks>
    Public Function LoadFile(ByVal strData() As String, _
                             ByVal intBlind() As Integer, _
                             ByVal intExec() As Integer, _
                             ByVal udtProgram(,) As StepInfo, _
                             ByVal strWorkVer As String, _
                             ByVal strWorktype As String) As Integer

        ' Saved data is replayed through the same events a live read raises, in the order type,
        ' parameters, program, and no request is sent. The state is not checked, so this can run
        ' during another sequence.
        RaiseEvent OnReadTypeComplete(strWorkVer, strWorktype)
        RaiseEvent OnParamReceivedComplete(strData, intBlind, intExec)
        RaiseEvent OnGetProgramComplete(udtProgram)

        '温度計状態データの読込み
        If Not (strData Is Nothing) AndAlso _
           Integer.TryParse(strData(Array.IndexOf(mstrSndCmd, gstrCmdSet04(2))), mintCNT) Then

        Else
            ' CNT and MLF are cached from the loaded data for IsSEt09GetCommand. A missing array
            ' or a value that does not parse stores 0.
            mintCNT = 0
        End If

        If Not (strData Is Nothing) AndAlso _
           Integer.TryParse(strData(Array.IndexOf(mstrSndCmd, gstrCmdSet09(0))), mintMLF) Then

        Else
            mintMLF = 0
        End If

        Return Success
    End Function

    ''' <summary>オートチューニングを開始または終了する</summary>
    ''' <param name="intSw">停止0、自動開始1、手動実行2を入れる。
    ''' 2を入れた時は自動的にDRY_RUNチューニングモードに移行する</param>
    ''' <returns>成否</returns>
    ''' <remarks></remarks>
    Public Function ExecAtCommand(ByVal intSw As Integer) As Integer

        'コントロールが有効でない場合は有効にして最初のクリック操作を無効にする
        If CtrlEnabled = False Then
            CtrlEnabled = True
            If CtrlEnabled = False Then
                Return Error_
            End If
        End If

        If mintMainStatus = MAIN_STATE.Idle Then
            ' mintApSw is kept for DoAtSwitch, which resends the same " AT" write when a timeout
            ' triggers a retry.
            mintApSw = intSw
            mdelRetry = New RetryDelegate(AddressOf DoAtSwitch)
            ' The switch value is sent as five digits, so 1 becomes "00001".
            If Me.ctrlRs232c.SendWriteRequest(ADDR, " AT", Format(intSw, "00000")) = Success Then
                If intSw = AP_ON Then
                    ' The write reply then runs the last step of AtStart (RCV_AT).
                    mintLoopCount = AT_COMMAND.SND_AT
                    mintMainStatus = MAIN_STATE.AtStart
                Else
                    ' Any other value waits in AtStop. Its write reply raises OnAtCommandComplete
                    ' with AP_OFF, whatever intSw was, and returns the control to Idle.
                    mintMainStatus = MAIN_STATE.AtStop
                End If
                Return Success
            Else
                ' A failed send leaves the state as it was and returns Error_.
                Return Error_
            End If
        End If
        Return Error_
    End Function

    ''' <summary>オートチューニングを開始する(戻りのデータを確認する)</summary>
    ''' <param name="intType">自動実行開始1、手動実行開始2を入れる。
    ''' 2を入れた時は自動的にDRY_RUNチューニングモードに移行する</param>
    ''' <returns>成否</returns>
    ''' <remarks></remarks>
    Public Function ExecAtCommand(ByVal intType As Integer, ByVal intSw As Integer) As Integer

        'コントロールが有効でない場合は有効にして最初のクリック操作を無効にする
        If CtrlEnabled = False Then
            CtrlEnabled = True
            If CtrlEnabled = False Then
                Return Error_
            End If
        End If

        If mintMainStatus = MAIN_STATE.Idle Then
            ' This overload runs the full sequence from step 1: an ATR read, then a write of the
            ' AP command numbered by mintApNo.
            mintMainStatus = MAIN_STATE.AtStart
            mintApNo = intType
            mintApSw = intSw
            mintLoopCount = 0
            DoAtCommand()
            Return Success
        End If

        Return Error_
    End Function

    ''' <summary>オートチューニング開始基本処理</summary>
    ''' <param name="strCmd">受信した命令</param>
    ''' <param name="strData">受信した命令の値</param>
    ''' <param name="blnRetry">リトライ処理かどうか</param>
    ''' <remarks></remarks>
    Private Sub DoAtCommand(Optional ByVal strCmd As String = "", _
                            Optional ByVal strData As String = "", _
                            Optional ByVal blnRetry As Boolean = False)

        Dim intStt As Integer = COM_RESULT.IDLE '処理中でない
        mdelRetry = New RetryDelegate(AddressOf DoAtCommand)
        Dim delKicker As New DoKickerDelegate(AddressOf DoKicker)

        If blnRetry = False Then mintLoopCount += 1

        Select Case mintLoopCount
            Case AT_COMMAND.IDLE
            Case AT_COMMAND.SND_ATR '計器状態送信
                ' Step 1 reads ATR, and the reply arrives through ctrlRs232c_OnReadResponse as
                ' step 2.
                If Me.ctrlRs232c.SendReadRequest(ADDR, "ATR") = Success Then
                    intStt = COM_RESULT.SEND_OK
                Else
                    intStt = COM_RESULT.SEND_ERROR
                End If
            Case AT_COMMAND.RCV_ATR
                Dim sb As StringBuilder = New StringBuilder
                Dim strTitle As String = ""
                ' Starting tuning needs ATR to report AP_OFF; any other answer is treated as
                ' tuning already running. Exit Sub skips the retry handling below, since no
                ' request was sent.
                If mintApSw = AP_ON Then
                    If strCmd.Equals("ATR") AndAlso CType(strData, Integer) = AP_OFF Then
                        BeginInvoke(delKicker)
                    Else
                        RaiseEvent OnAutoTuneExecute()
                        mintMainStatus = MAIN_STATE.Idle
                    End If
                    Exit Sub
                Else
                    ' When switching off, the AP number to write is taken from the ATR value. An
                    ' ATR of "2" with intSw 0 writes "00000" to AP2.
                    mintApNo = CType(strData, Integer)
                    BeginInvoke(delKicker)
                End If
            Case AT_COMMAND.SND_AT
                ' A retry at this step, whether from a timeout or from a NAK passed on by
                ' ctrlRs232c_OnErrorResponse, tries the next AP number. From AP2 it goes to AP3,
                ' then AP4, and a retry at 4 ends with OnCommunicationError.
                If blnRetry Then
                    If mintApNo < 4 Then
                        mintApNo += 1
                    Else
                        mintMainStatus = MAIN_STATE.Idle
                        RaiseEvent OnCommunicationError()
                        Exit Sub
                    End If
                End If

                ' The command is "AP" followed by the number, for example "AP1". Its write reply
                ' arrives through ctrlRs232c_OnWriteResponse as step RCV_AT.
                If Me.ctrlRs232c.SendWriteRequest(ADDR, "AP" & mintApNo.ToString, Format(mintApSw, "00000")) = Success Then
                    intStt = COM_RESULT.SEND_OK
                Else
                    intStt = COM_RESULT.SEND_ERROR
                End If
            Case AT_COMMAND.RCV_AT
                mintLoopCount = 0
                mintMainStatus = MAIN_STATE.Idle
                RaiseEvent OnAtCommandComplete(mintApSw)
            Case Else
                mintMainStatus = MAIN_STATE.Idle
                RaiseEvent OnCommunicationError()
        End Select

        Select Case intStt
            Case COM_RESULT.IDLE
            Case COM_RESULT.SEND_OK
            Case COM_RESULT.SEND_ERROR
                mintRetryCount = mintRetryCount + 1
                If mintRetryCount <= ctrlRs232c.ComSettings.intMaxRetry Then
                    BeginInvoke(mdelRetry, True)
                Else
                    RaiseEvent OnCommunicationError()
                End If

            Case COM_RESULT.RECIEVED_OK
                mintRetryCount = 0
            Case COM_RESULT.RECIEVED_ERROR
                mintRetryCount = mintRetryCount + 1
                If mintRetryCount <= Me.ctrlRs232c.ComSettings.intMaxRetry Then
                    mintLoopCount -= 1
                    BeginInvoke(mdelRetry, True)
                Else
                    RaiseEvent OnCommunicationError()
                End If
        End Select
    End Sub

    ''' <summary>オートチューニング開始・停止の書込み(リトライ用)</summary>
    ''' <param name="blnRetry"></param>
    ''' <remarks></remarks>
    Private Sub DoAtSwitch(ByVal blnRetry As Boolean)
        ' This resends the stored switch write once per call. The retry count is kept by
        ' ctrlRs232c_OnResponseTimeOut, and a failed send here ends the request in Idle.
        If Me.ctrlRs232c.SendWriteRequest(ADDR, " AT", Format(mintApSw, "00000")) <> Success Then
            mintMainStatus = MAIN_STATE.Idle
            RaiseEvent OnCommunicationError()
        End If
    End Sub

    ''' <summary>オートチューニング開始リトライ処理</summary>
    ''' <param name="blnRetry"></param>
    ''' <remarks></remarks>
    Private Sub DoAtCommand(ByVal blnRetry As Boolean)
        DoAtCommand("", "", blnRetry)
    End Sub

    ''' <summary>各種バックアップ実行</summary>
    ''' <returns>成否</returns>
    ''' <remarks></remarks>
    Public Function ExecBackup() As Integer

        'コントロールが有効でない場合は有効にして最初のクリック操作を無効にする
        If CtrlEnabled = False Then
            CtrlEnabled = True
            If CtrlEnabled = False Then
                Return Error_
            End If
        End If

        If mintMainStatus = MAIN_STATE.Idle Then
            mintMainStatus = MAIN_STATE.Backup
            mintLoopCount = 0
            ' Step 1 writes BKU. Its write reply comes back as step 2 and completes the backup.
            DoBackup()
            Return Success
        End If

        Return Error_
    End Function

    ''' <summary>バックアップを実行する</summary>
    ''' <remarks></remarks>
    Private Sub DoBackup(Optional ByVal blnRetry As Boolean = False)
        If mintMainStatus <> MAIN_STATE.Backup Then
            Exit Sub
        End If

        mdelRetry = New RetryDelegate(AddressOf DoBackup)
        If blnRetry = False Then mintLoopCount += 1
        Select Case mintLoopCount
            Case ACCESS.SND
                ' A failed send counts one retry and, through RetryWrite, re-enters with blnRetry
                ' True, so step 1 is sent again.
                If Me.ctrlRs232c.SendWriteRequest(ADDR, "BKU", "17600") <> Success Then
                    mintRetryCount += 1
                    RetryWrite()
                End If
            Case ACCESS.RCV
                mintMainStatus = MAIN_STATE.Idle
                RaiseEvent OnBackupComplete()
        End Select
    End Sub

    ''' <summary>送れなかった書込みをintMaxRetry回まで送り直し、超えたら通信エラーで待機に戻す</summary>
    ''' <remarks></remarks>
    Private Sub RetryWrite()
        ' This uses mdelRetry as set by the calling routine, so DoBackup and DoInitialize each
        ' retry themselves. The count also includes timeouts counted in
        ' ctrlRs232c_OnResponseTimeOut.
        If mintRetryCount <= ctrlRs232c.ComSettings.intMaxRetry Then
            BeginInvoke(mdelRetry, True)
        Else
            mintMainStatus = MAIN_STATE.Idle
            RaiseEvent OnCommunicationError()
        End If
    End Sub

    ''' <summary>全データを工場出荷時の値にする</summary>
    ''' <returns>成否</returns>
    ''' <remarks></remarks>
    Public Function ExecInitialize(ByVal intMode As Integer, Optional ByVal strPassword As String = "0000") As Integer

        'コントロールが有効でない場合は有効にして最初のクリック操作を無効にする
        If CtrlEnabled = False Then
            CtrlEnabled = True
            If CtrlEnabled = False Then
                Return Error_
            End If
        End If

        If mintMainStatus = MAIN_STATE.Idle Then
            mintMainStatus = MAIN_STATE.Initialize
            mintLoopCount = 0
            mintInitMode = intMode
            DoInitialize()

            Return Success
        End If

        Return Error_

    End Function

    ''' <summary>値を工場出荷時の値にする</summary>
    ''' <remarks></remarks>
    Private Sub DoInitialize(Optional ByVal blnRetry As Boolean = False)
        If mintMainStatus <> MAIN_STATE.Initialize Then
            Exit Sub
        End If

        mdelRetry = New RetryDelegate(AddressOf DoInitialize)
        If blnRetry = False Then mintLoopCount += 1
        Select Case mintLoopCount
            Case ACCESS.SND
                ' Step 1 writes RES, and steps 2 and 3 run on the write replies that follow.
                If Me.ctrlRs232c.SendWriteRequest(ADDR, "RES", "17600") <> Success Then
                    mintRetryCount += 1
                    RetryWrite()
                End If
            Case ACCESS.RCV

                ' After the RES reply the local port is switched to fixed settings (intBcc 1, 8
                ' data bits, parity N, 2 stop bits, 9600 baud, address 1) and reopened. The STR
                ' write and later requests use these settings, so ADDR now returns 1.
                Dim com As COM_SETTINGS = Me.ctrlRs232c.ComSettings

                com.intBcc = 1
                com.intDataLen = 8
                com.strParity = "N"
                com.intStopBit = 2
                com.intBaudrate = 9600
                com.intAddr = 1

                Me.ctrlRs232c.ComSettings = com
                Me.ctrlRs232c.CtrlEnabled(0) = False
                Me.ctrlRs232c.CtrlEnabled(0) = True

                ' A retry at this step applies the same settings again before resending STR.
                If Me.ctrlRs232c.SendWriteRequest(ADDR, "STR", "") <> Success Then
                    mintRetryCount += 1
                    RetryWrite()
                End If

            Case (ACCESS.SND + ACCESS.RCV)
                Dim strMsg As String = "初期化実行完了。" & vbCrLf & "温調計をリセットします。"
                Dim strTitle As String = "初期化"

                If mintOsLanguage <> OS_LANGUAGE.Japanese Then
                    strMsg = "Initialization completed. " & vbCrLf & "A temperature control meter is reset."
                    strTitle = "Initialize"
                End If
                ' The notice is shown before WDS is sent, and a retry at this step shows it again.
                MessageBox.Show(strMsg, strTitle, MessageBoxButtons.OK)

                If Me.ctrlRs232c.SendWriteRequest(ADDR, "WDS", "17600") <> Success Then
                    mintRetryCount += 1
                    RetryWrite()
                End If

            Case (ACCESS.SND + ACCESS.RCV + ACCESS.SND)
                mintMainStatus = MAIN_STATE.Idle
                RaiseEvent OnInitializeComplete()
        End Select
    End Sub
#End Region

#Region "OS情報取得処理"
    ''' <summary>温度計本体からデータを取得する。</summary>
    ''' <returns>成否</returns>
    ''' <remarks></remarks>
    Public Function ExecReadType() As Integer
        'コントロールが有効でない場合は有効にして最初のクリック操作を無効にする
        If CtrlEnabled = False Then
            CtrlEnabled = True
            If CtrlEnabled = False Then
                Return Error_
            End If
        End If

        If mintMainStatus = MAIN_STATE.Idle Then
            ' GET_TYPE makes DoReadType end in Idle. GetParam uses the same routine with GET_DATA,
            ' which ends in the parameter read instead.
            mintExecInfo = EXEC_INFO.GET_TYPE
            mintMainStatus = MAIN_STATE.ReadType
            mintLoopCount = 0
            mstrVersion = String.Empty
            DoReadType()
            Return Success
        End If

        Return Error_
    End Function

    ''' <summary>型式・バージョン取得処理</summary>
    ''' <param name="strCmd">送信命令</param>
    ''' <param name="strData">読み込んだ値</param>
    ''' <param name="blnRetry">リトライフラグ</param>
    ''' <remarks></remarks>
    Private Sub DoReadType(Optional ByVal strCmd As String = "", _
                           Optional ByVal strData As String = "", _
                           Optional ByVal blnRetry As Boolean = False)
        If mintMainStatus <> MAIN_STATE.ReadType Then
            Exit Sub
        End If

        mdelRetry = New RetryDelegate(AddressOf DoReadType)
        Dim intStt As COM_RESULT
        Dim delKicker As New DoKickerDelegate(AddressOf DoKicker)

        intStt = COM_RESULT.IDLE

        If blnRetry = False Then mintLoopCount += 1

        Select Case mintLoopCount
            Case ACCESS.SND
                ' Step 1 reads VER. Step 2 stores the reply value as the version and kicks on.
                If Me.ctrlRs232c.SendReadRequest(ADDR, "VER") = Success Then
                    intStt = COM_RESULT.SEND_OK
                Else
                    intStt = COM_RESULT.SEND_ERROR
                End If

            Case ACCESS.RCV
                ' The reply is stored without checking its command.
                mstrVersion = strData
                intStt = COM_RESULT.RECIEVED_OK
                BeginInvoke(delKicker)

            Case (ACCESS.SND + ACCESS.RCV)

                ' Step 3 reads TTM, and its reply is step 4.
                If Me.ctrlRs232c.SendReadRequest(ADDR, "TTM") = Success Then
                    intStt = COM_RESULT.SEND_OK
                Else
                    intStt = COM_RESULT.SEND_ERROR
                End If

            Case (ACCESS.SND + ACCESS.RCV + ACCESS.SND)

                intStt = COM_RESULT.RECIEVED_OK

                ' The counter is zeroed before the kick, so a following DoGetParam starts at step
                ' 1.
                If mintExecInfo = EXEC_INFO.GET_DATA Then
                    mintMainStatus = MAIN_STATE.GetParam
                Else
                    mintMainStatus = MAIN_STATE.Idle
                End If

                mintLoopCount = 0
                ' The type passed on is the reply command joined with its value, so a TTM reply
                ' with value "X" gives "TTMX".
                RaiseEvent OnReadTypeComplete(mstrVersion, strCmd & strData)

                BeginInvoke(delKicker)
            Case Else
        End Select

        Select Case intStt
            Case COM_RESULT.IDLE
            Case COM_RESULT.SEND_OK
            Case COM_RESULT.SEND_ERROR
                mintRetryCount += 1
                If mintRetryCount <= Me.ctrlRs232c.ComSettings.intMaxRetry Then
                    BeginInvoke(mdelRetry, True)
                Else
                    RaiseEvent OnCommunicationError()
                End If
            Case COM_RESULT.RECIEVED_OK
                mintRetryCount = 0
            Case COM_RESULT.RECIEVED_ERROR
                mintRetryCount += 1
                If mintRetryCount <= Me.ctrlRs232c.ComSettings.intMaxRetry Then
                    mintLoopCount -= 1
                    BeginInvoke(mdelRetry, True)
                Else
                    RaiseEvent OnCommunicationError()
                End If
        End Select
    End Sub

    ''' <summary>型式・バージョン取得処理(リトライ用)</summary>
    ''' <param name="blnRetry"></param>
    ''' <remarks></remarks>
    Private Sub DoReadType(ByVal blnRetry As Boolean)
        DoReadType("", "", blnRetry)
    End Sub
#End Region

#Region "温度チャート"
    ''' <summary>温度データを取得</summary>
    ''' <param name="intInterval">インターバル</param>
    ''' <param name="intAddr">対象アドレス</param>
    ''' <param name="strCommand">温度データ取得用コマンド</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function GetTrend(ByVal intInterval As Integer, _
                             ByVal intAddr() As Integer, _
                             ByVal strCommand() As String) As Integer

        'コントロールが有効でない場合は有効にして最初のクリック操作を無効にする
        If CtrlEnabled = False Then
            CtrlEnabled = True
            If CtrlEnabled = False Then
                Return Error_
            End If
        End If

        If mintMainStatus = MAIN_STATE.Idle Then
            mintLoopCount = 0
            ' Addresses and commands are paired by index. Unequal lengths refuse the request, with
            ' only the counter reset.
            If intAddr.Length = strCommand.Length Then
                '対象アドレスと命令の数が一致していれば処理が可能
                mintMainStatus = MAIN_STATE.GetTrend
                mintTrendInterval = intInterval
                tmrTrend.Stop()
                ' The caller's arrays are kept, not copied.
                mintTrendAdr = intAddr
                mstrTrendCmd = strCommand
                mintCmdIdx = 0
                ReDim mudtTrendInfo(intAddr.Length - 1)
                mTransferTrend = New TransferTrendData(strCommand.Length - 1)
                ' The trend readings share mstrReadData with the parameter read. It is resized
                ' here to one entry per trend slot.
                ReDim mstrReadData(strCommand.Length - 1)

                '履歴下限値(PA)読込み用命令を設定
                mstrTrendPA = CStr(1)
                '履歴上限値(STP)読込み用命令を設定
                mstrTrendStp = CStr(1)

                '履歴取得開始タイミング設定
                mintTrendInit = 1

                ' The first call sends TTM for slot 0 and restarts the cycle stopwatch.
                DoGetTrend("", "", False)

                Return Success
            End If
        End If

        Return Error_
    End Function

    ''' <summary>温度データを取得停止</summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function StopTrend() As Integer
        ' tmrTrend is left running, but its tick calls DoGetTrend, which returns once the state is
        ' no longer GetTrend.
        If mintMainStatus = MAIN_STATE.GetTrend Then
            mintMainStatus = MAIN_STATE.Idle
            ctrlRs232c.RetryCancel()
            Return Success
        End If

        Return Error_
    End Function

    ''' <summary>トレンドデータ処理追加</summary>
    ''' <param name="strCommand">命令一覧</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function SetTrendCommand(ByVal strCommand() As String) As Integer
        '温度データ取得中でなかったらエラー
        If mintMainStatus = MAIN_STATE.GetTrend Then
            '命令を設定
            mstrTrendCmd = strCommand
            ' The new commands take effect from the next slot read. DoGetTrend bounds mintCmdIdx
            ' by this array's length while still indexing mintTrendAdr, mstrReadData and
            ' mudtTrendInfo, which keep the sizes set by GetTrend.
            Return Success
        End If
        Return Error_
    End Function

    ''' <summary>トレンド用処理内の重複アドレス解消</summary>
    ''' <param name="intIdx">参照元アドレス</param>
    ''' <returns>重複あり0、重複なし1</returns>
    ''' <remarks></remarks>
    Private Function CheckTrendAddr(ByVal intIdx As Integer) As Integer
        ' This looks for an entry whose stored address matches the slot's address. A slot's
        ' intAddr is recorded after its DP read or by an earlier match, so with addresses {1, 2,
        ' 1} slot 2 finds slot 0 and takes its type and DP without any request.
        For itm As Integer = 0 To mudtTrendInfo.Length - 1
            '処理対象ファイルで同一のアドレスは重複取得しない
            If mudtTrendInfo(itm).intAddr = mintTrendAdr(intIdx) Then
                'アドレス情報を設定
                mudtTrendInfo(intIdx).intAddr = mintTrendAdr(intIdx)
                '小数点を調整
                mudtTrendInfo(intIdx).intValDP = mudtTrendInfo(itm).intValDP
                mudtTrendInfo(intIdx).strType = mudtTrendInfo(itm).strType
                Return 0
            End If
        Next

        '重複取得がなかった場合は通常処理
        Return 1
    End Function

    ''' <summary>トレンド用処理内の重複アドレス解消</summary>
    ''' <param name="intIdx">参照元アドレス</param>
    ''' <param name="CopyArray"></param>
    ''' <returns>重複あり0、重複なし1</returns>
    ''' <remarks></remarks>
    Private Function CheckTrendAddr(ByVal intIdx As Integer, _
                                    ByRef CopyArray() As TREND_DATA_INFO) As Integer
        ' After a match, DP values are copied into CopyArray for slots whose stored address equals
        ' their configured one, limited to CopyArray's length.
        Dim intTmp As Integer = CheckTrendAddr(intIdx)

        If intTmp = 0 Then
            For itm As Integer = 0 To mudtTrendInfo.Length - 1
                If mudtTrendInfo(itm).intAddr = mintTrendAdr(itm) AndAlso _
                   CopyArray IsNot Nothing AndAlso CopyArray.Length - 1 >= itm Then
                    CopyArray(itm).intValDP = mudtTrendInfo(itm).intValDP
                End If
            Next
        End If

        Return intTmp

    End Function

    ''' <summary>温度データ取得基本処理</summary>
    ''' <param name="strCmd">受信した命令</param>
    ''' <param name="strData">受信した命令の値</param>
    ''' <param name="blnRetry">リトライフラグ</param>
    ''' <remarks>
    ''' 初回(mintTrendInit=1)はアドレス毎に型式と小数点を１回読込みOnGetTrendInfoを通知する。
    ''' 以降の各周期は対象毎にデータと小数点を読込み、モニタアドレスの履歴(PA,STP)を読込む。
    ''' 周期はGetTrendに渡されたインターバルで決まる。
    ''' </remarks>
    Private Sub DoGetTrend(ByVal strCmd As String, ByVal strData As String, ByVal blnRetry As Boolean)
        If mintMainStatus <> MAIN_STATE.GetTrend Then
            Exit Sub
        End If

        Dim intStt As Integer = COM_RESULT.IDLE '処理中でない
        mdelRetry = New RetryDelegate(AddressOf DoGetTrend)
        Dim delKicker As New DoKickerDelegate(AddressOf DoKicker)

        If blnRetry = False Then mintLoopCount += 1

        Select Case mintLoopCount
            Case GET_TREND.TYPE_REQ
                ' The stopwatch times the cycle from the first request of slot 0. The tick handler
                ' restarts it for later cycles.
                If mintCmdIdx = 0 Then mswTrend.Restart()
                ' An address already read lends its type and DP, and the slot needs no traffic;
                ' neither does a slot with no command.
                If CheckTrendAddr(mintCmdIdx) = 0 OrElse mstrTrendCmd(mintCmdIdx) = String.Empty Then
                    ' Jumping to DP_1ST_RCV lets NextTrendInfo decide what follows. For a
                    ' following slot it resets the counter to IDLE; after the last slot, the value
                    ' left here makes the kick's increment reach DATA_REQ.
                    mintLoopCount = GET_TREND.DP_1ST_RCV
                    NextTrendInfo()
                    Exit Sub
                End If
                If ctrlRs232c.SendReadRequest(mintTrendAdr(mintCmdIdx), "TTM") = Success Then
                    intStt = COM_RESULT.SEND_OK
                Else
                    intStt = COM_RESULT.SEND_ERROR
                End If

            Case GET_TREND.TYPE_RCV
                ' The TTM reply value is stored as the slot's type, and the kick then requests DP.
                mudtTrendInfo(mintCmdIdx).strType = strData
                BeginInvoke(delKicker)

            ' The same DP read serves the first pass (DP_1ST) and each data cycle (DP_2ND).
            Case GET_TREND.DP_1ST_REQ, GET_TREND.DP_2ND_REQ
                If ctrlRs232c.SendReadRequest(mintTrendAdr(mintCmdIdx), " DP") = Success Then
                    intStt = COM_RESULT.SEND_OK
                Else
                    intStt = COM_RESULT.SEND_ERROR
                End If

            Case GET_TREND.DP_1ST_RCV
                If IsNumeric(strData) Then
                    ' A non-numeric DP leaves the previous value.
                    mudtTrendInfo(mintCmdIdx).intValDP = CInt(strData)
                End If
                ' The address recorded here is what CheckTrendAddr matches later slots against.
                mudtTrendInfo(mintCmdIdx).intAddr = mintTrendAdr(mintCmdIdx)
                NextTrendInfo()

            Case GET_TREND.DATA_REQ
                ' An empty command marks a slot that is not read: it gets no data.
                If mstrTrendCmd(mintCmdIdx) = String.Empty Then
                    mstrReadData(mintCmdIdx) = String.Empty
                    ' The direct call raises the counter to DP_2ND_RCV with empty data, which is
                    ' neither numeric nor CL_UNCONNECT. The slot therefore transfers an empty
                    ' reading with its old DP and moves on.
                    mintLoopCount = GET_TREND.DP_2ND_REQ
                    DoGetTrend("", "", False)
                    Exit Sub
                End If
                ' Each slot's data command goes to that slot's own address. The reply is step
                ' DATA_RCV, and a kick then asks for DP.
                If ctrlRs232c.SendReadRequest(mintTrendAdr(mintCmdIdx), mstrTrendCmd(mintCmdIdx)) = Success Then
                    intStt = COM_RESULT.SEND_OK
                Else
                    intStt = COM_RESULT.SEND_ERROR
                End If

            Case GET_TREND.DATA_RCV
                ' With an empty strCmd the NAK or format error handler has already marked the
                ' reading.
                If strCmd <> String.Empty Then
                    mstrReadData(mintCmdIdx) = strData
                End If
                BeginInvoke(delKicker)

            Case GET_TREND.DP_2ND_RCV
                ' CL_UNCONNECT as the DP data, passed by ctrlRs232c_OnResponseTimeOut, replaces
                ' the slot's reading with that value. A numeric DP updates intValDP.
                If strData = CL_UNCONNECT.ToString() Then
                    mstrReadData(mintCmdIdx) = strData
                ElseIf IsNumeric(strData) Then
                    mudtTrendInfo(mintCmdIdx).intValDP = CInt(strData)
                End If
                ' The slot's reading and DP are handed to mTransferTrend, which GetTrendData reads
                ' back.
                mTransferTrend.SetTransferTrend(mintCmdIdx, mstrReadData(mintCmdIdx), mudtTrendInfo(mintCmdIdx).intValDP)

                ' When more slots remain, DP_1ST_RCV makes the kick's increment land on DATA_REQ
                ' of the next slot. After the last slot the counter stays at DP_2ND_RCV, and the
                ' kick goes on to PA_REQ.
                If mintCmdIdx < mstrTrendCmd.Length - 1 Then
                    mintCmdIdx += 1
                    mintLoopCount = GET_TREND.DP_1ST_RCV
                End If
                BeginInvoke(delKicker)

            Case GET_TREND.PA_REQ, GET_TREND.STP_REQ
                ' Steps 9 and 11 read " PA" and "STP" from mintTrendMonitorAdr.
                If ctrlRs232c.SendReadRequest(mintTrendMonitorAdr, IIf(mintLoopCount = GET_TREND.PA_REQ, " PA", "STP")) = Success Then
                    intStt = COM_RESULT.SEND_OK
                Else
                    intStt = COM_RESULT.SEND_ERROR
                End If

            Case GET_TREND.PA_RCV
                ' A value is kept and reported only for a matching reply that is not CL_UNCONNECT,
                ' so a timed-out history read keeps the last value.
                If strCmd = " PA" AndAlso strData <> CL_UNCONNECT.ToString() Then
                    mstrTrendPA = strData
                    RaiseEvent OnTrendPAStatusChanged(mintTrendMonitorAdr, strData)
                End If
                BeginInvoke(delKicker)

            Case GET_TREND.STP_RCV
                If strCmd = "STP" AndAlso strData <> CL_UNCONNECT.ToString() Then
                    mstrTrendStp = strData
                    RaiseEvent OnTrendStpStatusChanged(mintTrendMonitorAdr, strData)
                End If
                ' OnTrendComplete receives mstrReadData itself, with CL_NAK or CL_UNCONNECT in the
                ' slots that failed this cycle.
                RaiseEvent OnTrendComplete(mstrReadData)

                '次の周期はインターバル経過後に開始する
                mintCmdIdx = 0
                ' DP_1ST_RCV makes the next tick's call start at DATA_REQ for slot 0, skipping the
                ' type pass.
                mintLoopCount = GET_TREND.DP_1ST_RCV
                ' The wait is the interval minus the time the cycle took, but at least 1 ms. With
                ' 1000 ms and a 350 ms cycle the timer is set to 650; a 1200 ms cycle gives 1.
                tmrTrend.Interval = CInt(Math.Max(1, mintTrendInterval - mswTrend.ElapsedMilliseconds))
                tmrTrend.Start()

            Case Else
                ' A counter outside the trend steps ends the trend with an error.
                mintMainStatus = MAIN_STATE.Idle
                RaiseEvent OnCommunicationError()
        End Select

        Select Case intStt
            ' Only send failures are retried here. Timeouts, NAKs and format errors are handled by
            ' the ctrlRs232c handlers, which advance the slot instead.
            Case COM_RESULT.SEND_ERROR
                mintRetryCount += 1
                If mintRetryCount <= ctrlRs232c.ComSettings.intMaxRetry Then
                    BeginInvoke(mdelRetry, True)
                Else
                    RaiseEvent OnCommunicationError()
                End If
        End Select
    End Sub

    ''' <summary>初回の型式・小数点読込みを次の対象へ進める</summary>
    ''' <remarks>全対象を読み終えたらOnGetTrendInfoを通知してデータ読込みへ移る</remarks>
    Private Sub NextTrendInfo()
        ' This moves to the next slot of the first pass with the counter at IDLE, so the kick
        ' sends that slot's TTM.
        If mintCmdIdx < mstrTrendCmd.Length - 1 Then
            mintCmdIdx += 1
            mintLoopCount = GET_TREND.IDLE
        Else
            ' After the last slot, the first pass ends with OnGetTrendInfo. mintLoopCount is left
            ' as the caller set it (DP_1ST_RCV), so the kick starts the data cycle at slot 0.
            mintCmdIdx = 0
            mintTrendInit = 0
            RaiseEvent OnGetTrendInfo(mudtTrendInfo)
        End If
        BeginInvoke(New DoKickerDelegate(AddressOf DoKicker))
    End Sub

    ''' <summary>温度取得インターバル経過</summary>
    ''' <remarks>次の周期のデータ読込みを開始する</remarks>
    Private Sub tmrTrend_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tmrTrend.Tick
        ' Stopping first keeps the timer from firing again while the cycle runs. The stopwatch
        ' restarts to time the new cycle.
        tmrTrend.Stop()
        mswTrend.Restart()
        DoGetTrend("", "", False)
    End Sub

    ''' <summary>基本取得処理(リトライ用)</summary>
    ''' <param name="blnRetry">リトライフラグ</param>
    ''' <remarks></remarks>
    Private Sub DoGetTrend(ByVal blnRetry As Boolean)
        DoGetTrend("", "", blnRetry)
    End Sub


    ''' <summary>トレンドデータを返す</summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function GetTrendData() As TREND_DATA_INFO()
        If mTransferTrend IsNot Nothing Then
            ' Nothing is returned before the first GetTrend.
            Return mTransferTrend.GetTransferTrend
        End If
        Return Nothing
    End Function
#End Region

#Region "データ受信処理"
    ''' <summary>計器からNAKが返ってきたときの処理(NAK受信)</summary>
    ''' <param name="intErrCode">エラーコード</param>
    ''' <param name="strErrCmd">エラーのあったコマンド</param>
    ''' <remarks></remarks>
    Private Sub ctrlRs232c_OnErrorResponse(ByVal intErrCode As Integer, _
                                           ByVal strErrCmd As String) Handles ctrlRs232c.OnErrorResponse


        ' Only the Japanese text carries the error code. Both texts get the command name when one
        ' is given.
        Dim strMsg As String = "NAKを受信しました。" & vbCrLf & "エラーコード = " & intErrCode.ToString()
        Dim strTitle As String = "通信エラー"

        If mintOsLanguage <> OS_LANGUAGE.Japanese Then
            strMsg = "Received NAK."
            strTitle = "Communication error"
        End If

        If strErrCmd.Equals(String.Empty) = False Then
            If mintOsLanguage = OS_LANGUAGE.Japanese Then
                strMsg &= vbCrLf & "識別子 = " & strErrCmd
            Else
                strMsg &= vbCrLf & "ID = " & strErrCmd
            End If
        End If


        ' The NAK is handled according to the state of the sequence it interrupted.
        Select Case mintMainStatus
            Case MAIN_STATE.GetParam
                RaiseEvent OnGetParamError(strErrCmd)

                If mintOsLanguage = OS_LANGUAGE.Japanese Then
                    strMsg = strMsg & vbCrLf & "処理を継続しますか？"
                Else
                    strMsg = strMsg & vbCrLf & "Continue processing?"
                End If

                ' Yes resumes DoGetParam without a reply, so the step advances as if an empty
                ' reply had come and the NAKed value stays unread. No drops the read.
                If MessageBox.Show(strMsg, strTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Error) = Windows.Forms.DialogResult.Yes Then
                    DoGetParam()
                Else
                    mintMainStatus = MAIN_STATE.Idle

                    'ポーリングデータを初期化
                    InitPoolingData()
                    RaiseEvent OnCommunicationError()
                End If
            Case MAIN_STATE.SetParam
                ' For the listed commands, the first NAK on an index during a normal pass is
                ' tolerated. The write moves on, and the index is flagged in mintNakState to be
                ' written again after the pass (see BLIND_RCV in DoSetParam). A second NAK on a
                ' flagged index, or any NAK in a resend round, asks the user.
                If strErrCmd.Equals(" SS") OrElse _
                   strErrCmd.Equals("SLH") OrElse _
                   strErrCmd.Equals("SLL") OrElse _
                   strErrCmd.Equals("PM1") OrElse _
                   strErrCmd.Equals("PM2") OrElse _
                   strErrCmd.Equals("AT1") OrElse _
                   strErrCmd.Equals("AT2") OrElse _
                   strErrCmd.Equals("AT3") OrElse _
                   strErrCmd.Equals("MH1") OrElse _
                   strErrCmd.Equals("ML1") OrElse _
                   strErrCmd.Equals("MH2") OrElse _
                   strErrCmd.Equals("ML2") OrElse _
                   strErrCmd.Equals("MH3") OrElse _
                   strErrCmd.Equals("ML3") OrElse _
                   strErrCmd.Equals("MH4") OrElse _
                   strErrCmd.Equals("ML4") OrElse _
                   strErrCmd.Equals("MH5") OrElse _
                   strErrCmd.Equals("ML5") OrElse _
                   strErrCmd.Equals("MH6") OrElse _
                   strErrCmd.Equals("ML6") OrElse _
                   strErrCmd.Equals("MH7") OrElse _
                   strErrCmd.Equals("ML7") OrElse _
                   strErrCmd.Equals("MH8") OrElse _
                   strErrCmd.Equals("ML8") OrElse _
                   strErrCmd.Equals("FSH") OrElse _
                   strErrCmd.Equals("FSL") Then
                    '受信した一部のコマンドはエラーが出ても無視
                    If mintNakState(mintCmdIdx) >= 1 OrElse mintRetry > 0 Then
                        RaiseEvent OnSetParamError(strErrCmd)

                        If mintOsLanguage = OS_LANGUAGE.Japanese Then
                            strMsg = strMsg & vbCrLf & "処理を継続しますか？"
                        Else
                            strMsg = strMsg & vbCrLf & "Continue processing?"
                        End If

                        If MessageBox.Show(strMsg, strTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Error) = Windows.Forms.DialogResult.Yes Then
                            DoSetParam()
                        Else
                            mintMainStatus = MAIN_STATE.Idle

                            'ポーリングデータを初期化
                            InitPoolingData()
                            RaiseEvent OnCommunicationError()
                        End If
                    Else
                        '処理継続
                        DoSetParam()
                        mintNakState(mintCmdIdx) += 1
                    End If
                Else
                    ' Other commands ask the user straight away, and Yes lets DoSetParam move on
                    ' past the NAKed write.
                    RaiseEvent OnSetParamError(strErrCmd)

                    If mintOsLanguage = OS_LANGUAGE.Japanese Then
                        strMsg = strMsg & vbCrLf & "処理を継続しますか？"
                    Else
                        strMsg = strMsg & vbCrLf & "Continue processing?"
                    End If

                    If MessageBox.Show(strMsg, strTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Error) = Windows.Forms.DialogResult.Yes Then
                        DoSetParam()
                    Else
                        mintMainStatus = MAIN_STATE.Idle

                        'ポーリングデータを初期化
                        InitPoolingData()
                        RaiseEvent OnCommunicationError()
                    End If
                End If
            Case MAIN_STATE.GetProgram
                ' A program NAK names the command followed by two digits of pattern and two of
                ' step, so "SSV0105" reports SSV, pattern 1, step 5.
                If strErrCmd.Length = 7 AndAlso _
                   IsNumeric(strErrCmd.Substring(3, 2)) And _
                   IsNumeric(strErrCmd.Substring(5, 2)) Then

                    RaiseEvent OnGetProgramError(strErrCmd.Substring(0, 3), _
                                                 CType(strErrCmd.Substring(3, 2), Integer), _
                                                 CType(strErrCmd.Substring(5, 2), Integer))
                End If

                If mintOsLanguage = OS_LANGUAGE.Japanese Then
                    strMsg = strMsg & vbCrLf & "処理を継続しますか？"
                Else
                    strMsg = strMsg & vbCrLf & "Continue processing?"
                End If

                If MessageBox.Show(strMsg, strTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Error) = Windows.Forms.DialogResult.Yes Then
                    ' Yes advances DoGetProgram from the send step to the receive step with no
                    ' reply. The NAKed value stays unset, and reading continues.
                    DoGetProgram("", "", False)
                Else
                    mintMainStatus = MAIN_STATE.Idle

                    'ポーリングデータを初期化
                    InitPoolingData()
                    RaiseEvent OnCommunicationError()
                End If

            Case MAIN_STATE.SetProgram
                If strErrCmd.Length = 7 AndAlso _
                   IsNumeric(strErrCmd.Substring(3, 2)) And _
                   IsNumeric(strErrCmd.Substring(5, 2)) Then

                    RaiseEvent OnSetProgramError(strErrCmd.Substring(0, 3), _
                                                 CType(strErrCmd.Substring(3, 2), Integer), _
                                                 CType(strErrCmd.Substring(5, 2), Integer))
                End If

                If mintOsLanguage = OS_LANGUAGE.Japanese Then
                    strMsg = strMsg & vbCrLf & "処理を継続しますか？"
                Else
                    strMsg = strMsg & vbCrLf & "Continue processing?"
                End If

                If MessageBox.Show(strMsg, strTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Error) = Windows.Forms.DialogResult.Yes Then
                    ' Yes advances DoSetProgram past the NAKed entry.
                    DoSetProgram()
                Else
                    mintMainStatus = MAIN_STATE.Idle

                    'ポーリングデータを初期化
                    InitPoolingData()
                    RaiseEvent OnCommunicationError()
                End If
            Case MAIN_STATE.Pooling
                ' During polling, only the error event is raised.
                RaiseEvent OnCommunicationError()
            Case MAIN_STATE.ReadType
                MessageBox.Show(strMsg, strTitle, MessageBoxButtons.OK, MessageBoxIcon.Error)
                mintMainStatus = MAIN_STATE.Idle
                'ポーリングデータを初期化
                InitPoolingData()
                ' After a NAK, OnReadTypeComplete carries "-99999" as the version and an empty
                ' type.
                RaiseEvent OnReadTypeComplete("-99999", "")
                RaiseEvent OnCommunicationError()
            Case MAIN_STATE.GetTrend
                ' From GET_TREND.DATA_REQ on (the data phase), a NAK marks the reading and
                ' the trend keeps going. Before it, the trend is abandoned with a Nothing info
                ' array.
                If mintLoopCount >= GET_TREND.DATA_REQ Then
                    '測定状態変数にNAKコードを設定
                    If strErrCmd.Equals(" PA") Or strErrCmd.Equals("STP") Then
                    Else
                        ' With Option Strict Off, CL_NAK is stored as the text "1000000". The call
                        ' that follows advances to the receive step with an empty command, so
                        ' DATA_RCV keeps the mark. NAKs on PA and STP leave the readings alone.
                        mstrReadData(mintCmdIdx) = CL_NAK
                    End If
                    DoGetTrend("", "", False)
                    RaiseEvent OnTrendError(strMsg)
                Else
                    RaiseEvent OnGetTrendInfo(Nothing)
                    'コマンド停止
                    mintMainStatus = MAIN_STATE.Idle
                End If
            Case MAIN_STATE.AtStart

                ' In AtStart a NAK is treated as a retry of the current step. After an AP write,
                ' that means trying the next AP number.
                DoAtCommand(True)
            Case Else
                ' Other states, such as Backup, Initialize or the checks, show the message and end
                ' in Idle.
                MessageBox.Show(strMsg, strTitle, MessageBoxButtons.OK, MessageBoxIcon.Error)
                mintMainStatus = MAIN_STATE.Idle
                'ポーリングデータを初期化
                InitPoolingData()
                RaiseEvent OnCommunicationError()
        End Select
    End Sub

    ''' <summary>COMポート初期化時にエラーが発生</summary>
    ''' <param name="strErrMsg"></param>
    ''' <remarks></remarks>
    Private Sub ctrlRs232c_OnInitErr(ByVal strErrMsg As String) Handles ctrlRs232c.OnInitErr
        MessageBox.Show(strErrMsg, "ComPortError", MessageBoxButtons.OK, MessageBoxIcon.Error)
        RaiseEvent OnCommunicationError()
    End Sub

    ''' <summary>READ要求に対する応答が返ってきたときの処理</summary>
    ''' <param name="strCommand">受信命令</param>
    ''' <param name="strData">命令の値</param>
    ''' <remarks></remarks>
    Private Sub ctrlRs232c_OnReadResponse(ByVal strCommand As String, _
                                          ByVal strData As String) Handles ctrlRs232c.OnReadResponse

        ' Any reply clears the retry count, so retry limits apply to consecutive failures.
        mintRetryCount = 0

        Dim delKicker As New DoKickerDelegate(AddressOf DoKicker)

        Select Case mintMainStatus
            Case MAIN_STATE.Pooling
                Select Case strCommand
                    Case " DP"
                        RaiseEvent OnDPStatusChanged(strData)
                    Case "CNT"
                        RaiseEvent OnCNTStatusChanged(strData)
                    Case " CF"
                        RaiseEvent OnCFStatusChanged(strData)
                    Case "PV1"
                        RaiseEvent OnPV1StatusChanged(strData)
                    Case "CSV"
                        RaiseEvent OnSV1StatusChanged(strData)
                    Case "MV1"
                        RaiseEvent OnMV1StatusChanged(strData)
                    Case "MV2"
                        RaiseEvent OnMV2StatusChanged(strData)
                    Case "OM1"
                        RaiseEvent OnOM1StatusChanged(strData)
                End Select

                ' After the value has been raised, DoPooling takes the even step and queues the
                ' next poll.
                DoPooling()
            Case MAIN_STATE.GetParam
                DoGetParam(strCommand, strData)
            ' Read replies in SetParam are not used; DoSetParam runs on write replies.
            Case MAIN_STATE.SetParam
            Case MAIN_STATE.ReadType
                DoReadType(strCommand, strData)
            Case MAIN_STATE.GetTrend
                DoGetTrend(strCommand, strData, False)
            Case MAIN_STATE.GetProgram
                DoGetProgram(strCommand, strData, False)
            Case MAIN_STATE.CheckState
                DoCheckStatus(strCommand, strData)
            Case MAIN_STATE.CheckGetState
            Case MAIN_STATE.CheckSetState
                DoCheckDrive(strCommand, strData)
            Case MAIN_STATE.AtStart
                DoAtCommand(strCommand, strData)
            Case Else
        End Select

    End Sub

    ''' <summary>データ送信完了</summary>
    ''' <param name="strData"></param>
    ''' <remarks></remarks>
    Private Sub ctrlRs232c_OnSendComplete(ByVal strData As String) Handles ctrlRs232c.OnSendComplete
        ' Status text from the port is passed on unchanged.
        RaiseEvent OnStatusChangedMessage(strData)
    End Sub

    ''' <summary>データ受信完了(タイムアウトを含む)</summary>
    ''' <param name="strData"></param>
    ''' <remarks></remarks>
    Private Sub ctrlRs232c_OnReceivedComplete(ByVal strData As String) Handles ctrlRs232c.OnReceivedComplete
        RaiseEvent OnStatusChangedMessage(strData)
    End Sub

    ''' <summary>受信データのフォーマットが不正</summary>
    ''' <remarks></remarks>
    Private Sub ctrlRs232c_OnReceivedFormatError() Handles ctrlRs232c.OnReceivedFormatError
        Dim strMsg As String = "受信データのフォーマットが異常です。"
        Dim strTitle As String = "通信エラー"

        If mintOsLanguage <> OS_LANGUAGE.Japanese Then
            strMsg = "The incoming data format is abnormal"
            strTitle = "Communication error"
        End If

        ' During a trend data cycle the slot is marked CL_UNCONNECT and the cycle moves on. A
        ' format error in the first pass ends the trend with OnGetTrendInfo(Nothing).
        If mintMainStatus = MAIN_STATE.GetTrend Then
            If mintLoopCount >= GET_TREND.DATA_REQ Then
                mstrReadData(mintCmdIdx) = CL_UNCONNECT
                DoGetTrend("", "", False)
                RaiseEvent OnTrendError(strMsg)
            Else
                RaiseEvent OnGetTrendInfo(Nothing)
                'コマンド停止
                mintMainStatus = MAIN_STATE.Idle
            End If

        Else
            ' In other states the error event is raised before the state changes to Idle, so
            ' handlers still see the old MainStatus.
            RaiseEvent OnCommunicationError()
            mintMainStatus = MAIN_STATE.Idle
            MessageBox.Show(strMsg, strTitle, MessageBoxButtons.OK, MessageBoxIcon.Error)
            'ポーリングデータを初期化
            InitPoolingData()
        End If
    End Sub

    ''' <summary>レスポンスタイムアウト</summary>
    ''' <remarks></remarks>
    Private Sub ctrlRs232c_OnResponseTimeOut(ByVal strSndCmd As String) Handles ctrlRs232c.OnResponseTimeOut
        Dim strMsg As New System.Text.StringBuilder
        Dim strTitle As String

        If mintOsLanguage = OS_LANGUAGE.Japanese Then
            strMsg.AppendLine("タイムアウトエラーが発生しました。")
            strTitle = "通信エラー"
        Else
            strMsg.AppendLine("The time-out error occurred.")
            strTitle = "Communication error"
        End If

        ' A polling timeout restarts the cycle from " DP" at once, instead of waiting for the
        ' timer.
        If mintMainStatus = MAIN_STATE.Pooling Then
            RaiseEvent OnCommunicationError()
            mintMainStatus = MAIN_STATE.Pooling
            InitPoolingData()
            mintDoPooling = 0
            DoPooling()
        ElseIf mintMainStatus = MAIN_STATE.GetTrend Then
            If mintLoopCount >= GET_TREND.DATA_REQ Then
                ' The message adds the command and the slot's address. The step then advances with
                ' CL_UNCONNECT as its data, which DATA_RCV and DP_2ND_RCV store as the reading.
                strMsg.AppendLine(" CMD = " & strSndCmd & " : ADR = " & mintTrendAdr(mintCmdIdx))
                RaiseEvent OnTrendError(strMsg.ToString)
                DoGetTrend(strSndCmd, CL_UNCONNECT.ToString(), False)
            Else
                RaiseEvent OnGetTrendInfo(Nothing)
                mintMainStatus = MAIN_STATE.Idle
            End If
        Else
            ' Other states retry through mdelRetry with blnRetry True, which repeats the step in
            ' progress. With intMaxRetry 2, the third timeout in a row ends the sequence in Idle,
            ' with the error event and a message.
            mintRetryCount += 1
            If mintRetryCount <= ctrlRs232c.ComSettings.intMaxRetry Then
                BeginInvoke(mdelRetry, True)
            Else
                If mintMainStatus = MAIN_STATE.Testing Then
                    '状態変化チェック中の通信異常を通知
                    RaiseEvent OnTestTimeOut()
                End If
                RaiseEvent OnCommunicationError()

                MessageBox.Show(strMsg.ToString, strTitle, MessageBoxButtons.OK, MessageBoxIcon.Error)
                mintMainStatus = MAIN_STATE.Idle
                'ポーリングデータを初期化
                InitPoolingData()
                ' The count is cleared so the next sequence starts with its full number of
                ' retries.
                mintRetryCount = 0
            End If
        End If
    End Sub

    ''' <summary>WRITE要求に対する応答が返ってきたときの処理</summary>
    ''' <remarks></remarks>
    Private Sub ctrlRs232c_OnWriteResponse() Handles ctrlRs232c.OnWriteResponse
        ' Write replies clear the count too, and are routed by state in the same way as read
        ' replies.
        mintRetryCount = 0
        Select Case mintMainStatus
            Case MAIN_STATE.GetParam
                DoGetParam()
            Case MAIN_STATE.SetParam
                DoSetParam()
            Case MAIN_STATE.InitWork
                RaiseEvent OnInitWorkComplete()
                mintMainStatus = MAIN_STATE.Idle
            Case MAIN_STATE.AtStart
                DoAtCommand()
            Case MAIN_STATE.AtStop
                ' AtStop completes on the write reply, reporting AP_OFF.
                RaiseEvent OnAtCommandComplete(AP_OFF)
                mintMainStatus = MAIN_STATE.Idle
            Case MAIN_STATE.Backup
                DoBackup()
            Case MAIN_STATE.Initialize
                DoInitialize()
            Case MAIN_STATE.SetProgram
                DoSetProgram()
            Case MAIN_STATE.CheckSetState
                DoCheckDrive()
            Case Else
        End Select
    End Sub

    ''' <summary>状態チェックの結果が返ってきた時の処理</summary>
    ''' <param name="strData">取得データ</param>
    ''' <param name="blnFlg">正常区分</param>
    ''' <remarks></remarks>
    Private Sub ctrlRs232c_OnTestResponce(ByVal strData As String, ByVal blnFlg As Boolean) Handles ctrlRs232c.OnTestResponce
        ' When the current culture uses a comma as the decimal separator, a point in the value is
        ' turned into a comma, so "12.5" reaches OnTestComplete as "12,5".
        If System.Globalization.CultureInfo.CurrentCulture.NumberFormat.NumberDecimalSeparator = "," AndAlso _
           strData.IndexOf(".") >= 0 Then
            strData = strData.Replace("."c, ","c)
        End If

        ' Only a request in the Testing state accepts the result. Clearing mdelRetry ends its
        ' retry link.
        If mintMainStatus = MAIN_STATE.Testing Then
            mintRetryCount = 0
            mintMainStatus = MAIN_STATE.Idle
            mdelRetry = Nothing
            '状態変化チェック終了を通知
            RaiseEvent OnTestComplete(strData, blnFlg)
        End If
    End Sub
#End Region

#Region "Main_Resize"

    ''' <summary>
    ''' The version label is kept as wide as the control.
    ''' </summary>
    Private Sub uMainControl_Resize(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Resize
        'バージョン表示
        lblVersion.Width = Me.Width
    End Sub
#End Region

End Class
