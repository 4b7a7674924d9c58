' 共通ヘッダーファイルのインポート
'-------------------------------------------------------
Option Explicit On
Option Strict On
'-------------------------------------------------------

Imports SystemDef.SystemDefWrap
Imports System.Threading

Imports C1.Win.C1Chart
Imports MainControl

Partial Public Class fWndTrend
	Inherits System.Windows.Forms.Form

#Region " Windows フォーム デザイナで必要です "
#End Region

#Region "変数定義エリア"

	''' <summary>
	''' Error-message window owned by this form; it is disposed and cleared in FormClosed only when
	''' one has been created.
	''' </summary>
	Private WithEvents mfrmErrorMsg As fWndErrorMsg
	Private WithEvents mctrlMain As uMainControl

#End Region

#Region "            メソッド                 "
	''' <summary>
	''' The trend settings passed in are stored in mTrendMemo.gTransToTrend before InitControl runs,
	''' because InitControl reads the OS language from them to choose the interval list.
	''' </summary>
	Public Sub New(ByVal myTransToTrend As cSystemDef.TransToTrendInfo)

		mTMeasureClass = Nothing
		mTMeasure = Nothing
		mfrmErrorMsg = Nothing
		mblnMouseDownFlag = False
		mblnGraphRateFlag = False
		mdteGraphStartTime = Nothing
		' Eleven fixed scale factors, kept in this order because values are looked up by position.
		mGraphRate = New Double() {1, 1.25, 0.8, 0.25, 0.5, 1, -0.25, -0.5, -1, 1, 1}
		' The sizes are upper bounds, so each array holds TREND_MAX_AIIDX + 1 or TREND_MAX_DOIDX +
		' 1 slots, and InitControl fills them after the designer has created the controls.
		mchkAI = New CheckBox(mTrendMemo.TREND_MAX_AIIDX) {}
		mpicBoxAI = New PictureBox(mTrendMemo.TREND_MAX_AIIDX) {}
		mchkDO = New CheckBox(mTrendMemo.TREND_MAX_DOIDX) {}
		mpicBoxDO = New PictureBox(mTrendMemo.TREND_MAX_DOIDX) {}
		blnSaveFile = False
		blnInitialize = True

		'この呼び出しは、Windows フォーム デザイナで必要です。
		InitializeComponent()

		'InitializeComponent() 呼び出しの後で、初期化処理を追加します。
		mTrendMemo.gTransToTrend = myTransToTrend

		InitControl()

	End Sub

	Private Sub InitControl()
		Dim intIndex As Integer

		'HW
		cboXInterval.Items.Clear()
		' Row is the OS language and columns are the interval entries, so GetUpperBound(1) walks
		' every column of that language's row.
		For intIndex = 0 To mTrendMemo.gstrInterval.GetUpperBound(1)
			cboXInterval.Items.Add(mTrendMemo.gstrInterval(CInt(mTrendMemo.gTransToTrend.intOsLanguage), intIndex))
		Next intIndex
		'AI
		mchkAI(0) = CheckBox1
		mchkAI(1) = CheckBox2
		mchkAI(2) = CheckBox3
		mchkAI(3) = CheckBox4
		mchkAI(4) = CheckBox5
		mchkAI(5) = CheckBox6
		mchkAI(6) = CheckBox7
		mchkAI(7) = CheckBox8
		mchkAI(8) = CheckBox9
		mchkAI(9) = CheckBox10
		mchkAI(10) = CheckBox11
		mchkAI(11) = CheckBox12
		mchkAI(12) = CheckBox13
		mchkAI(13) = CheckBox14
		mchkAI(14) = CheckBox15
		mchkAI(15) = CheckBox16

		mpicBoxAI(0) = PictureBox1
		mpicBoxAI(1) = PictureBox2
		mpicBoxAI(2) = PictureBox3
		mpicBoxAI(3) = PictureBox4
		mpicBoxAI(4) = PictureBox5
		mpicBoxAI(5) = PictureBox6
		mpicBoxAI(6) = PictureBox7
		mpicBoxAI(7) = PictureBox8
		mpicBoxAI(8) = PictureBox9
		mpicBoxAI(9) = PictureBox10
		mpicBoxAI(10) = PictureBox11
		mpicBoxAI(11) = PictureBox12
		mpicBoxAI(12) = PictureBox13
		mpicBoxAI(13) = PictureBox14
		mpicBoxAI(14) = PictureBox15
		mpicBoxAI(15) = PictureBox16

		' Every slot must hold a control before this loop runs, because the loop subscribes each
		' entry up to TREND_MAX_AIIDX and shares one handler across them.
		For intIndex = 0 To mTrendMemo.TREND_MAX_AIIDX
			AddHandler mchkAI(intIndex).CheckedChanged, AddressOf mchkAI_CheckedChanged
		Next intIndex

		'DO
		mchkDO(0) = CheckBox24
		mchkDO(1) = CheckBox23
		mchkDO(2) = CheckBox22
		mchkDO(3) = CheckBox21
		mchkDO(4) = CheckBox20
		mchkDO(5) = CheckBox19
		mchkDO(6) = CheckBox18

		mpicBoxDO(0) = PictureBox24
		mpicBoxDO(1) = PictureBox23
		mpicBoxDO(2) = PictureBox22
		mpicBoxDO(3) = PictureBox21
		mpicBoxDO(4) = PictureBox20
		mpicBoxDO(5) = PictureBox19
		mpicBoxDO(6) = PictureBox18

		For intIndex = 0 To mTrendMemo.TREND_MAX_DOIDX
			AddHandler mchkDO(intIndex).CheckedChanged, AddressOf mchkDO_CheckedChanged
		Next intIndex

		' The array order decides the left-to-right order of the toolbar, because Paint places
		' these buttons in sequence starting from mbtnFunction(0).
		mbtnFunction = New Button(14) {}
		mbtnFunction(0) = btnTest
		mbtnFunction(1) = btnRead
		mbtnFunction(2) = btnWrite
		mbtnFunction(3) = btnClip
		mbtnFunction(4) = btnPrint
		mbtnFunction(5) = btnSet
		mbtnFunction(6) = btnLeft3
		mbtnFunction(7) = btnLeft2
		mbtnFunction(8) = btnLeft1
		mbtnFunction(9) = btnRight1
		mbtnFunction(10) = btnRight2
		mbtnFunction(11) = btnright3
		mbtnFunction(12) = btnZoomOut 'X軸
		mbtnFunction(13) = btnUndo
		mbtnFunction(14) = btnZoomIn  'X軸

	End Sub

	'=============================================================================
	'処理概要   : フォームが閉じられたときに発生する
	'출력   	:None
	'=============================================================================
	Private Sub fWndTrend_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
		' Trend parameters are written out on every close, whether or not the measured data was
		' saved.
		mTrendMemo.TrendPara_SaveFile()

		mctrlMain = Nothing

		'エラーメッセージ画面削除
		If mfrmErrorMsg IsNot Nothing Then
			mfrmErrorMsg.Dispose()
			mfrmErrorMsg = Nothing
		End If

	End Sub

	'=============================================================================
	'処理概要   : フォームが閉じられているときに発生する
	'=============================================================================
	Private Sub fWndTrend_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing

		'計測中であればダイアログ画面を出さない
		If mTrendMemo.gTrendInfo.blnTrend = True Then
			' While measuring is running the close is refused without any prompt, and the user
			' must stop the measurement first.
			e.Cancel = True
			Exit Sub
		Else
			'データが存在するならば,保存 しないダイアログを出す
			If mTrendMemo.gTrendInfo.intDataIndex >= 0 And blnSaveFile = False Then
				Dim strTitle As String = "情報"
				Dim strMsg As String = "データを保存しますか？"
				If mTrendMemo.gTransToTrend.intOsLanguage <> cSystemDef.OS_LANGUAGE.JAPANESE Then
					strTitle = "Information"
					strMsg = "Save data?"
				End If
				If MessageBox.Show(strMsg, strTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = MsgBoxResult.Yes Then
					'保存ルーチン呼び出し
					If mDataFileSaveProcess() = False Then
						' If the user chose to save but the save fails, the close is cancelled so
						' the unsaved data stays open; answering No closes without saving.
						e.Cancel = True
					End If
				End If
			End If

		End If

	End Sub

	'=============================================================================
	'処理概要   : フォームが読み込まれるときに発生する
	'출력   	:None
	'=============================================================================
	Private Sub fWndTrend_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

		'-------------------------------------------------------------
		'メインウィンドウの初期化（MDIを使わない）
		Me.Text = My.Application.Info.ProductName & Space(1) & mTrendMemo.gTransToTrend.strVersion

		mnuMonitorTest.Text = "開始"
		' The label defaults to Japanese and switches to English for any other OS language, and
		' btnTest then copies the same text.
		If mTrendMemo.gTransToTrend.intOsLanguage <> cSystemDef.OS_LANGUAGE.JAPANESE Then
			mnuMonitorTest.Text = "Start"
		End If
		btnTest.Text = mnuMonitorTest.Text

		' Measuring is switched off and the data index is set to empty before the trend memory and
		' chart are initialised, so those steps start with no samples.
		mTrendMemo.gTrendInfo.blnTrend = False
		'データの初期化
		mTrendMemo.gTrendInfo.intDataIndex = -1
		'インスタンスを生成する（トレンドメモリクラス）
		mTrendMemo.InitilizeTrendPara()

		'グラフ初期化
		InitilizeChart()

		'基本設定モニタパラメータ読込
		SetDisplayParameter()

		blnInitialize = True

		' Starts the draw timer with a 100 ms tick once setup is done.
		tmrDraw.Interval = 100
		tmrDraw.Enabled = True

	End Sub
	'=============================================================================
	'処理概要   : フォームに表示されている部分の一部を再描画する
	'출력   	:None
	'=============================================================================
	Private Sub fWndTrend_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Me.Paint
		Dim pnt As System.Drawing.Point
		Dim intWork As Integer

		' Buttons are packed edge to edge from the first button's position; for example, btnTest
		' at X=0 and 50 wide puts btnRead at X=50.
		pnt = mbtnFunction(0).Location
		For Each btnWork As Button In mbtnFunction
			btnWork.Location = pnt
			pnt.X += btnWork.Width
		Next
		'
		pnt.Y = dteDate.Location.Y
		dteDate.Location = pnt
		pnt.X += dteDate.Width
		'
		pnt.Y = cboHour.Location.Y
		cboHour.Location = pnt
		pnt.X += cboHour.Width
		'
		pnt.Y = lblUnit01.Location.Y
		lblUnit01.Location = pnt
		pnt.X += lblUnit01.Width
		'
		pnt.Y = cboMin.Location.Y
		cboMin.Location = pnt
		pnt.X += cboMin.Width
		'
		pnt.Y = lblUnit02.Location.Y
		lblUnit02.Location = pnt
		pnt.X += lblUnit02.Width
		'
		pnt.Y = cboXInterval.Location.Y
		cboXInterval.Location = pnt
		pnt.X += cboXInterval.Width

		' The toolbar and Panel2 end up the same width, whichever is larger; for example, a
		' 700-wide toolbar with an 800-wide Panel2 makes both 800.
		pnlToolBar.Width = pnt.X
		If pnlToolBar.Width < Panel2.Width Then pnlToolBar.Width = Panel2.Width
		If pnlToolBar.Width > Panel2.Width Then Panel2.Width = pnlToolBar.Width

		' The second row starts 5 pixels from the left and places its labels and text boxes one
		' after another.
		intWork = 5
		pnt = lblTitle01.Location
		pnt.X = intWork
		lblTitle01.Location = pnt
		pnt.X += lblTitle01.Width

		pnt.Y = txtAdr.Location.Y
		txtAdr.Location = pnt
		pnt.X += txtAdr.Width

		pnt.Y = lblTitle02.Location.Y
		lblTitle02.Location = pnt
		pnt.X += lblTitle02.Width

		pnt.Y = txtPA.Location.Y
		txtPA.Location = pnt
		pnt.X += txtPA.Width

		pnt.Y = lblTitle03.Location.Y
		lblTitle03.Location = pnt
		pnt.X += lblTitle03.Width

		pnt.Y = txtSTP.Location.Y
		txtSTP.Location = pnt
		pnt.X += txtSTP.Width

		pnt.Y = lblTitle05.Location.Y
		' The period fields are aligned from the right edge instead; for example, a toolbar 800
		' wide and a 40-wide lblTitle05 puts that label at X=755, with txtPeriod and lblTitle04
		' placed to its left.
		pnt.X = pnlToolBar.Width - lblTitle05.Width - intWork
		lblTitle05.Location = pnt
		pnt.Y = txtPeriod.Location.Y
		pnt.X = pnt.X - txtPeriod.Width
		txtPeriod.Location = pnt
		pnt.Y = lblTitle04.Location.Y
		pnt.X = pnt.X - lblTitle04.Width
		lblTitle04.Location = pnt

	End Sub

#End Region

End Class
