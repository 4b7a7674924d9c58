Imports SystemDef.SystemDefWrap.cSystemDef
Imports MainControl
Imports ParameterControl
Imports WndSEtBase

''' <summary>
''' メイン画面：uMainControlとcLimitParamを生成して結び付け、各処理をメニューから実行する
''' </summary>
Public Class fWndMain

    ''' <summary>モニタ値の表示位置</summary>
    Private Enum MONITOR
        ''' <summary>
        ''' Each member's value indexes mlblMonitor, and its name becomes the caption label. The
        ''' order here is therefore the order in which pairs are added to tlpMonitor.
        ''' </summary>
        PV1
        SV1
        MV1
        MV2
        OM1
        DP
        CNT
        CF
    End Enum

    ''' <summary>設定値</summary>
    Private mclsLimitParam As New cLimitParam
    ''' <summary>コマンド一覧</summary>
    Private mstrCommand() As String
    ''' <summary>動作環境の言語</summary>
    Private mintOsLanguage As OS_LANGUAGE
    ''' <summary>最後に読込んだ(ファイルから読込んだ)プログラム</summary>
    Private mudtProgram(,) As StepInfo
    ''' <summary>計器のバージョン</summary>
    Private mstrVersion As String = String.Empty
    ''' <summary>計器の型式</summary>
    Private mstrType As String = String.Empty
    ''' <summary>ファイル読込み中(1)は全ての値を反映する</summary>
    Private mintLoadFile As Integer
    ''' <summary>SEt毎の設定画面(SET_WNDの番号)</summary>
    Private mfrmSEt([Enum].GetNames(GetType(SET_WND)).Length - 1) As fWndSEtBase
    ''' <summary>トレンド画面(同時に１つ)</summary>
    Private mfrmTrend As Trend.fWndTrend
    ''' <summary>モニタ値の表示ラベル</summary>
    Private mlblMonitor([Enum].GetNames(GetType(MONITOR)).Length - 1) As Label

#Region "初期化"
    ''' <summary>
    ''' The order of steps matters. The language is set before any text is built, and the menus are
    ''' filled next. ctrlMain gets its commands, type parameters and COM settings before CtrlEnabled
    ''' is set.
    ''' </summary>
    Private Sub fWndMain_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        ' Any culture whose Windows language name is not "JPN" falls back to English.
        If System.Globalization.CultureInfo.CurrentCulture.ThreeLetterWindowsLanguageName = "JPN" Then
            mintOsLanguage = OS_LANGUAGE.JPN
        Else
            mintOsLanguage = OS_LANGUAGE.ENG
        End If
        SetLanguageText()

        'モニタ値の表示欄
        For Each intItem As MONITOR In [Enum].GetValues(GetType(MONITOR))
            Dim lblName As New Label
            lblName.AutoSize = True
            lblName.Text = intItem.ToString()
            ' Indexing by the enum value works because MONITOR counts up from 0, and mlblMonitor
            ' is sized from the enum's name count.
            mlblMonitor(intItem) = New Label
            mlblMonitor(intItem).AutoSize = True
            mlblMonitor(intItem).Text = "-"
            tlpMonitor.Controls.Add(lblName)
            tlpMonitor.Controls.Add(mlblMonitor(intItem))
        Next

        'SEt毎の設定画面
        For Each strSEt As String In [Enum].GetNames(GetType(SET_WND))
            ' SEt00 gets no menu item. Each other item's text and name come from the enum name,
            ' and mnuSEt_Click parses that text back into a window number.
            If strSEt <> SET_WND.SEt00.ToString() Then
                mnuWindow.DropDownItems.Add(strSEt, Nothing, AddressOf mnuSEt_Click).Name = "mnu" & strSEt
            End If
        Next
        ' The trend item's text is translated, so it has its own handler and never reaches the
        ' Enum.Parse in mnuSEt_Click.
        mnuWindow.DropDownItems.Add(Msg("トレンド", "Trend"), Nothing, AddressOf mnuTrend_Click).Name = "mnuTrend"

        'メインコントロールの設定
        mstrCommand = SendCommand()
        ctrlMain.Visible = True
        ctrlMain.OsLanguage = mintOsLanguage
        ctrlMain.SendCommand = mstrCommand
        ' The command strings also serve as the captions.
        ctrlMain.SendCaption = mstrCommand
        ' TypeOption is a comma-separated list. An entry equal to "1" after trimming becomes True
        ' and anything else False, so "1, 0,1" gives True, False, True.
        Dim strOpt() As String = My.Settings.TypeOption.Split(","c)
        Dim blnOpt(strOpt.Length - 1) As Boolean
        For i As Integer = 0 To strOpt.Length - 1
            blnOpt(i) = (strOpt(i).Trim() = "1")
        Next
        ctrlMain.ClsTypeParam = New TypeParam(My.Settings.TypeOut1, My.Settings.TypeOut2, blnOpt)

        ' Every field comes from the application settings.
        Dim udtCom As COM_SETTINGS
        udtCom.intPortNo = My.Settings.PortNo
        udtCom.intBaudrate = My.Settings.Baudrate
        udtCom.strParity = My.Settings.Parity
        udtCom.intDataLen = My.Settings.DataLen
        udtCom.intStopBit = My.Settings.StopBit
        udtCom.intBcc = My.Settings.Bcc
        udtCom.intAddr = My.Settings.Addr
        udtCom.intMaxRetry = My.Settings.MaxRetry
        udtCom.intTimeOut = My.Settings.TimeOut
        ctrlMain.ComSettings = udtCom
        ' The status message is chosen by the value read back from CtrlEnabled, not by the True
        ' assigned here.
        ctrlMain.CtrlEnabled = True
        ShowStatus(Msg("COM" & udtCom.intPortNo & " を開きました。", "COM" & udtCom.intPortNo & " opened."), _
                   Msg("COM" & udtCom.intPortNo & " を開けません。", "COM" & udtCom.intPortNo & " cannot be opened."), ctrlMain.CtrlEnabled)
    End Sub

    ''' <summary>言語に合わせた文字列</summary>
    Private Function Msg(ByVal strJpn As String, ByVal strEng As String) As String
        ' Only OS_LANGUAGE.Japanese selects the Japanese text; every other value gives the English
        ' one.
        If mintOsLanguage = OS_LANGUAGE.Japanese Then
            Return strJpn
        End If
        Return strEng
    End Function

    ''' <summary>メニューの文字列</summary>
    Private Sub SetLanguageText()
        ' Menu texts set here are reused later as job names in status messages, for example
        ' mnuCheck.Text in mnuCheck_Click.
        Me.Text = Msg("温調計 設定・モニタ", "Temperature controller setup and monitor")
        mnuFile.Text = Msg("ファイル(&F)", "&File")
        mnuFileOpen.Text = Msg("設定ファイルを開く...", "Open settings file...")
        mnuFileSave.Text = Msg("設定ファイルに保存...", "Save settings file...")
        mnuEnd.Text = Msg("終了", "Exit")
        mnuCom.Text = Msg("通信(&C)", "&Communication")
        mnuCheck.Text = Msg("通信確認", "Check communication")
        mnuMonitor.Text = Msg("モニタ", "Monitoring")
        mnuGetParam.Text = Msg("全設定値の読込み", "Read all settings")
        mnuSetParam.Text = Msg("全設定値の書込み", "Write all settings")
        mnuCancel.Text = Msg("中断", "Cancel")
        mnuExec.Text = Msg("実行(&E)", "&Execute")
        mnuAtStart.Text = Msg("オートチューニング開始", "Start auto-tuning")
        mnuAtStop.Text = Msg("オートチューニング停止", "Stop auto-tuning")
        mnuAtManualStart.Text = Msg("オートチューニング手動開始", "Start manual auto-tuning")
        mnuAtManualStop.Text = Msg("オートチューニング手動停止", "Stop manual auto-tuning")
        mnuBackup.Text = Msg("バックアップ", "Backup")
        mnuInitialize.Text = Msg("初期化", "Initialize")
        mnuReadType.Text = Msg("型式読込み", "Read type")
        mnuWindow.Text = Msg("ウィンドウ(&W)", "&Window")
    End Sub

    ''' <summary>処理の受付結果を表示</summary>
    Private Sub ShowStatus(ByVal strOk As String, ByVal strNg As String, ByVal blnOk As Boolean)
        If blnOk Then
            tslStatus.Text = strOk
        Else
            tslStatus.Text = strNg
        End If
    End Sub

    ''' <summary>処理の受付結果を表示(受付られない時は他の処理中)</summary>
    Private Sub ShowStarted(ByVal strJob As String, ByVal intRet As Integer)
        ' Success means ctrlMain accepted the job, and its result arrives later through ctrlMain's
        ' events. Any other return value is shown as busy.
        ShowStatus(strJob & Msg(" 実行中...", " running..."), strJob & Msg(" は実行できません(他の処理中)。", " cannot start (busy)."), intRet = Success)
    End Sub
#End Region

#Region "メニュー"
    Private Sub mnuEnd_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuEnd.Click
        Me.Close()
    End Sub

    Private Sub mnuCheck_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuCheck.Click
        ' The check reads "PV1", and its outcome is handled by the OnTestComplete, OnTestTimeOut
        ' and OnTestSendError handlers below.
        ShowStarted(mnuCheck.Text, ctrlMain.CheckCommunication("PV1"))
    End Sub

    Private Sub mnuMonitor_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuMonitor.Click
        ' The check mark is written back from PoolingEnabled, so it shows the real state if
        ' polling could not start or stop.
        ctrlMain.PoolingEnabled = mnuMonitor.Checked
        mnuMonitor.Checked = ctrlMain.PoolingEnabled
    End Sub

    Private Sub mnuGetParam_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuGetParam.Click
        ' Each entry of mstrCommand gets the flag 1, so a read fetches every setting.
        Dim intExec(mstrCommand.Length - 1) As Integer
        For i As Integer = 0 To intExec.Length - 1
            intExec(i) = 1
        Next
        ShowStarted(mnuGetParam.Text, ctrlMain.GetParam(intExec, SendData(mclsLimitParam), BlindState(mclsLimitParam)))
    End Sub

    Private Sub mnuSetParam_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuSetParam.Click
        ' mudtProgram is set only by ctrlMain_OnGetProgramComplete, so it is Nothing until a
        ' program has been received.
        ctrlMain.ProgramData = ProgramData(mudtProgram)
        ShowStarted(mnuSetParam.Text, ctrlMain.SetParam(SendData(mclsLimitParam), ExecState(mclsLimitParam), BlindState(mclsLimitParam)))
    End Sub

    Private Sub mnuCancel_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuCancel.Click
        ' Cancelling also clears the monitor check, without reading PoolingEnabled back.
        ctrlMain.ExecCancel()
        mnuMonitor.Checked = False
        tslStatus.Text = Msg("中断しました。", "Cancelled.")
    End Sub

    Private Sub mnuAtStart_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuAtStart.Click
        ShowStarted(mnuAtStart.Text, ctrlMain.ExecAtCommand(uMainControl.AP_ON))
    End Sub

    Private Sub mnuAtStop_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuAtStop.Click
        ShowStarted(mnuAtStop.Text, ctrlMain.ExecAtCommand(uMainControl.AP_OFF))
    End Sub

    ''' <summary>手動実行開始(2)：ATRを確かめてからAPnに書込む</summary>
    Private Sub mnuAtManualStart_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuAtManualStart.Click
        ShowStarted(mnuAtManualStart.Text, ctrlMain.ExecAtCommand(2, uMainControl.AP_ON))
    End Sub

    ''' <summary>停止(停止するAPの番号はATRから)</summary>
    Private Sub mnuAtManualStop_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuAtManualStop.Click
        ShowStarted(mnuAtManualStop.Text, ctrlMain.ExecAtCommand(2, uMainControl.AP_OFF))
    End Sub

    Private Sub mnuBackup_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuBackup.Click
        ShowStarted(mnuBackup.Text, ctrlMain.ExecBackup())
    End Sub

    Private Sub mnuInitialize_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuInitialize.Click
        ShowStarted(mnuInitialize.Text, ctrlMain.ExecInitialize(0))
    End Sub

    Private Sub mnuReadType_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuReadType.Click
        ShowStarted(mnuReadType.Text, ctrlMain.ExecReadType())
    End Sub

    Private Sub mnuFileOpen_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuFileOpen.Click
        If dlgOpen.ShowDialog(Me) = DialogResult.OK Then
            OpenParamFile(dlgOpen.FileName)
        End If
    End Sub

    Private Sub mnuFileSave_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuFileSave.Click
        If dlgSave.ShowDialog(Me) = DialogResult.OK Then
            Try
                ' This saves the current cLimitParam values together with the last received
                ' program, version and type. Any exception, such as an unwritable path, is shown
                ' in the status bar instead of propagating.
                SaveParamFile(dlgSave.FileName, mclsLimitParam, mudtProgram, mstrVersion, mstrType)
                tslStatus.Text = Msg("保存しました：", "Saved: ") & dlgSave.FileName
            Catch ex As Exception
                tslStatus.Text = Msg("保存できません：", "Not saved: ") & dlgSave.FileName & " (" & ex.Message & ")"
            End Try
        End If
    End Sub

    ''' <summary>設定ファイルの内容をコントロールに反映する</summary>
    ''' <param name="strPath">設定ファイル</param>
    Public Sub OpenParamFile(ByVal strPath As String)
        Dim strData() As String = Nothing
        Dim intBlind() As Integer = Nothing
        Dim intExec() As Integer = Nothing
        Dim udtProgram(,) As StepInfo = Nothing
        Dim strVersion As String = String.Empty
        Dim strType As String = String.Empty
        ' A file that LoadParamFile rejects changes nothing, and ctrlMain and mclsLimitParam keep
        ' their values.
        If LoadParamFile(strPath, strData, intBlind, intExec, udtProgram, strVersion, strType) <> Success Then
            tslStatus.Text = Msg("設定ファイルではありません：", "Not a settings file: ") & strPath
            Exit Sub
        End If
        ' The flag is 1 only while LoadFile runs. It therefore reaches SetParam only if
        ' OnParamReceivedComplete is raised from inside LoadFile, and reads from the device
        ' afterwards pass 0.
        mintLoadFile = 1
        ctrlMain.LoadFile(strData, intBlind, intExec, udtProgram, strVersion, strType)
        mintLoadFile = 0
    End Sub

    ''' <summary>SEtの設定画面を開く(開いていれば前面に出す)</summary>
    Private Sub mnuSEt_Click(ByVal sender As Object, ByVal e As EventArgs)
        ' The window number comes from parsing the clicked item's text as a SET_WND name. This
        ' works because Load used the enum names as the item texts.
        Dim intSEtNo As Integer = CType([Enum].Parse(GetType(SET_WND), CType(sender, ToolStripMenuItem).Text), Integer)
        ' A closed form is disposed, so it is created again with fresh handlers rather than
        ' reused.
        If mfrmSEt(intSEtNo) Is Nothing OrElse mfrmSEt(intSEtNo).IsDisposed Then
            mfrmSEt(intSEtNo) = mSEtWindow.CreateSEtWindow(intSEtNo, mclsLimitParam, mintOsLanguage)
            AddHandler mfrmSEt(intSEtNo).OnComboSelectedIndexChanged, AddressOf frmSEt_OnComboSelectedIndexChanged
            AddHandler mfrmSEt(intSEtNo).OnNumericValueChanged, AddressOf frmSEt_OnNumericValueChanged
            AddHandler mfrmSEt(intSEtNo).OnHelpButtonClick, AddressOf frmSEt_OnHelpButtonClick
            ' Show(Me) makes the setting window owned by the main form.
            mfrmSEt(intSEtNo).Show(Me)
        Else
            mfrmSEt(intSEtNo).Activate()
        End If
    End Sub
    ''' <summary>トレンド画面を開く(開いていれば前面に出す)</summary>
    ''' <remarks>トレンドの取得は待機中にしか始まらないのでモニタ中ならモニタは止める</remarks>
    Private Sub mnuTrend_Click(ByVal sender As Object, ByVal e As EventArgs)
        ' Only one trend window exists at a time, and a disposed one is replaced by a new one.
        If mfrmTrend IsNot Nothing AndAlso Not mfrmTrend.IsDisposed Then
            mfrmTrend.Activate()
            Exit Sub
        End If
        If ctrlMain.PoolingEnabled Then
            ctrlMain.PoolingEnabled = False
        End If
        ' The check is cleared without reading PoolingEnabled back.
        mnuMonitor.Checked = False
        Dim udtTrans As TransToTrendInfo
        udtTrans.intOsLanguage = mintOsLanguage
        udtTrans.strVersion = My.Application.Info.Version.ToString()
        ' The trend window gets the current culture's decimal symbol and list separator. Under
        ' German, for example, these are "," and ";".
        udtTrans.strOsDecimalSymbol = System.Globalization.CultureInfo.CurrentCulture.NumberFormat.NumberDecimalSeparator
        udtTrans.strOSCsvSeparator = System.Globalization.CultureInfo.CurrentCulture.TextInfo.ListSeparator
        udtTrans.blnTrendAutoSave = My.Settings.TrendAutoSave
        udtTrans.intTrendAutoSaveInterval = My.Settings.TrendAutoSaveInterval
        mfrmTrend = New Trend.fWndTrend(udtTrans)
        ' The trend window shares this ctrlMain rather than opening its own connection.
        mfrmTrend.CtrlMain = ctrlMain
        mfrmTrend.Show()
    End Sub
#End Region

#Region "メインコントロールのイベント"
    Private Sub ctrlMain_OnTestComplete(ByVal strData As String, ByVal blnFlg As Boolean) Handles ctrlMain.OnTestComplete
        ShowStatus(Msg("通信確認 OK：", "Communication OK: ") & strData, Msg("通信確認 NAK：", "Communication NAK: ") & strData, blnFlg)
    End Sub

    Private Sub ctrlMain_OnTestTimeOut() Handles ctrlMain.OnTestTimeOut
        tslStatus.Text = Msg("通信確認：タイムアウト", "Communication check: time-out")
    End Sub

    Private Sub ctrlMain_OnTestSendError() Handles ctrlMain.OnTestSendError
        tslStatus.Text = Msg("通信確認：送信できません", "Communication check: cannot send")
    End Sub

    Private Sub ctrlMain_OnCommunicationError() Handles ctrlMain.OnCommunicationError
        tslStatus.Text = Msg("通信エラー", "Communication error")
        ' After an error the monitor check is re-read from PoolingEnabled, so it clears if polling
        ' has stopped.
        mnuMonitor.Checked = ctrlMain.PoolingEnabled
    End Sub

    Private Sub ctrlMain_OnStatusChangedMessage(ByVal strMessage As String) Handles ctrlMain.OnStatusChangedMessage
        tslFrame.Text = strMessage
    End Sub

    Private Sub ctrlMain_OnProgresStatusChanged(ByVal intCurrent As Integer, ByVal intTotal As Integer) Handles ctrlMain.OnProgresStatusChanged
        ' Maximum is kept at least 1 and Value is clamped to 0 through Maximum, because the
        ' progress bar throws for a value outside its range. For example, 12 of 10 shows as 10 of
        ' 10, and a total of 0 shows as out of 1.
        tspProgress.Maximum = Math.Max(intTotal, 1)
        tspProgress.Value = Math.Max(0, Math.Min(intCurrent, tspProgress.Maximum))
    End Sub

    Private Sub ctrlMain_OnPV1StatusChanged(ByVal strData As String) Handles ctrlMain.OnPV1StatusChanged
        ' Each monitor event writes its string unchanged into the label of its own MONITOR slot.
        mlblMonitor(MONITOR.PV1).Text = strData
    End Sub

    Private Sub ctrlMain_OnSV1StatusChanged(ByVal strData As String) Handles ctrlMain.OnSV1StatusChanged
        mlblMonitor(MONITOR.SV1).Text = strData
    End Sub

    Private Sub ctrlMain_OnMV1StatusChanged(ByVal strData As String) Handles ctrlMain.OnMV1StatusChanged
        mlblMonitor(MONITOR.MV1).Text = strData
    End Sub

    Private Sub ctrlMain_OnMV2StatusChanged(ByVal strData As String) Handles ctrlMain.OnMV2StatusChanged
        mlblMonitor(MONITOR.MV2).Text = strData
    End Sub

    Private Sub ctrlMain_OnOM1StatusChanged(ByVal strData As String) Handles ctrlMain.OnOM1StatusChanged
        mlblMonitor(MONITOR.OM1).Text = strData
    End Sub

    Private Sub ctrlMain_OnDPStatusChanged(ByVal strData As String) Handles ctrlMain.OnDPStatusChanged
        mlblMonitor(MONITOR.DP).Text = strData
    End Sub

    Private Sub ctrlMain_OnCNTStatusChanged(ByVal strData As String) Handles ctrlMain.OnCNTStatusChanged
        mlblMonitor(MONITOR.CNT).Text = strData
    End Sub

    Private Sub ctrlMain_OnCFStatusChanged(ByVal strData As String) Handles ctrlMain.OnCFStatusChanged
        mlblMonitor(MONITOR.CF).Text = strData
    End Sub

    Private Sub ctrlMain_OnParamReceivedComplete(ByVal strData() As String, ByVal intBlind() As Integer, ByVal intExec() As Integer) Handles ctrlMain.OnParamReceivedComplete
        ' mstrCommand lets SetParam match each strData, intBlind and intExec entry to its command
        ' by position. Only RET_NORMAL counts as applied.
        ShowStatus(Msg("設定値を読込みました。", "Settings read."), Msg("読込んだ設定値を反映できません。", "The settings read cannot be applied."), _
                   mclsLimitParam.SetParam(mstrCommand, strData, intBlind, intExec, mintLoadFile) = cLimitParam.ParamReturn.RET_NORMAL)
        ' Open setting windows are refreshed whether or not SetParam succeeded.
        RefleshSEtWindow()
    End Sub

    Private Sub ctrlMain_OnReadTypeComplete(ByVal strVersion As String, ByVal strType As String) Handles ctrlMain.OnReadTypeComplete
        ' These are kept so that SaveParamFile can store them with the settings.
        mstrVersion = strVersion
        mstrType = strType
        tslStatus.Text = Msg("バージョン：", "Version: ") & strVersion & Msg("　型式：", "  Type: ") & strType
    End Sub

    Private Sub ctrlMain_OnGetProgramComplete(ByVal udtData(,) As StepInfo) Handles ctrlMain.OnGetProgramComplete
        ' The whole program is replaced. The next mnuSetParam_Click sends it, and
        ' mnuFileSave_Click saves it.
        mudtProgram = udtData
        tslStatus.Text = Msg("プログラムを読込みました。", "Program read.")
    End Sub

    Private Sub ctrlMain_OnParamSendComplete() Handles ctrlMain.OnParamSendComplete
        tslStatus.Text = Msg("設定値を書込みました。", "Settings written.")
    End Sub

    Private Sub ctrlMain_OnSetProgramComplete() Handles ctrlMain.OnSetProgramComplete
        tslStatus.Text = Msg("書込みが完了しました。", "Writing completed.")
    End Sub

    Private Sub ctrlMain_OnGetParamError(ByVal strCommand As String) Handles ctrlMain.OnGetParamError
        tslStatus.Text = Msg("読込みエラー：", "Read error: ") & strCommand
    End Sub

    Private Sub ctrlMain_OnSetParamError(ByVal strCommand As String) Handles ctrlMain.OnSetParamError
        tslStatus.Text = Msg("書込みエラー：", "Write error: ") & strCommand
    End Sub

    Private Sub ctrlMain_OnGetProgramError(ByVal strCommand As String, ByVal intPattern As Integer, ByVal intStep As Integer) Handles ctrlMain.OnGetProgramError
        tslStatus.Text = Msg("プログラム読込みエラー：", "Program read error: ") & strCommand & " P" & intPattern & " S" & intStep
    End Sub

    Private Sub ctrlMain_OnSetProgramError(ByVal strCommand As String, ByVal intPattern As Integer, ByVal intStep As Integer) Handles ctrlMain.OnSetProgramError
        tslStatus.Text = Msg("プログラム書込みエラー：", "Program write error: ") & strCommand & " P" & intPattern & " S" & intStep
    End Sub

    Private Sub ctrlMain_OnAutoTuneExecute() Handles ctrlMain.OnAutoTuneExecute
        tslStatus.Text = Msg("オートチューニング実行中のため処理できません。", "Auto-tuning is running.")
    End Sub

    Private Sub ctrlMain_OnAtCommandComplete(ByVal intSw As Integer) Handles ctrlMain.OnAtCommandComplete
        ' Any intSw other than AP_OFF is reported as started.
        ShowStatus(Msg("オートチューニングを開始しました。", "Auto-tuning started."), Msg("オートチューニングを停止しました。", "Auto-tuning stopped."), intSw <> uMainControl.AP_OFF)
    End Sub

    Private Sub ctrlMain_OnBackupComplete() Handles ctrlMain.OnBackupComplete
        tslStatus.Text = Msg("バックアップが完了しました。", "Backup completed.")
    End Sub

    Private Sub ctrlMain_OnInitializeComplete() Handles ctrlMain.OnInitializeComplete
        tslStatus.Text = Msg("初期化が完了しました。", "Initialization completed.")
    End Sub
#End Region

#Region "設定画面のイベント"
    ''' <summary>開いている設定画面に設定値を反映する</summary>
    Private Sub RefleshSEtWindow()
        ' Slots never opened are Nothing and closed forms are disposed; both are skipped, as is
        ' the SEt00 slot, which is never created.
        For Each frmSEt As fWndSEtBase In mfrmSEt
            If frmSEt IsNot Nothing AndAlso Not frmSEt.IsDisposed Then
                frmSEt.RefleshValue()
            End If
        Next
    End Sub

    ''' <summary>選択の変更で他の項目の値・範囲が変わるので、開いている設定画面に反映する</summary>
    Private Sub frmSEt_OnComboSelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs, ByVal intComboIndex As Integer, ByVal intSelectedIndex As Integer)
        ' The indexes are not used, and every open window refreshes, not only the sender.
        RefleshSEtWindow()
    End Sub

    ''' <summary>値の変更で他の項目の値・範囲が変わるので、開いている設定画面に反映する</summary>
    Private Sub frmSEt_OnNumericValueChanged(ByVal sender As Object, ByVal e As EventArgs, ByVal decValue As Decimal)
        RefleshSEtWindow()
    End Sub

    ''' <summary>項目のヘルプ(項目名・コマンド・単位・範囲)を表示する</summary>
    Private Sub frmSEt_OnHelpButtonClick(ByVal sender As Object, ByVal e As EventArgs)
        ' sender must be the edit control whose help button was clicked, or the cast throws.
        Dim ctrlValue As uEditIfControl = CType(sender, uEditIfControl)
        ' For a numeric item the range is the stored minimum and maximum, for example "0 to 9999".
        Dim strRange As String = ctrlValue.LimitParam.decMin & Msg(" ～ ", " to ") & ctrlValue.LimitParam.decMax
        ' A selection item replaces the range with one line per combo, listing that combo's
        ' choices separated by commas.
        If ctrlValue.ItemType = uEditIfControl.ItemTypeCST.ITEM_TYPE_SELECT Then
            strRange = String.Empty
            For k As Integer = 0 To ctrlValue.ComboCount - 1
                strRange &= vbCrLf & String.Join(", ", ctrlValue.ComboValue(k))
            Next
        End If
        MessageBox.Show(Msg("項目：", "Item: ") & ctrlValue.CaptionTitle & vbCrLf & Msg("コマンド：", "Command: ") & ctrlValue.Command & vbCrLf & _
                        Msg("単位：", "Unit: ") & ctrlValue.IsUnit & vbCrLf & Msg("範囲：", "Range: ") & strRange, ctrlValue.CaptionButton)
    End Sub
#End Region

End Class
