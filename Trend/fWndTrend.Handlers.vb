' Event handlers of the trend window turn toolbar, menu, check box and combo box actions into
' changes of the shared trend settings and the chart state, and start or stop trend monitoring.
' Starting asks the main control to begin a trend read. If it accepts, the handler launches the
' measuring thread and, when enabled, the auto-save thread, then enables the draw timer. Stopping
' goes through mEndMonitor, which waits briefly for each thread to be between cycles before
' aborting it. Events from the main control update the step and PA numbers, the per-slot type and
' D.P., and errors shown in a single error window.
Imports C1.Win
Imports C1.Win.C1Chart

Partial Public Class fWndTrend
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Constants for drawing chart lines: LineSize is the series line width and the pen width for
    ''' both charts, SymbolSize the series symbol size.
    ''' </summary>
    Private Enum CHART_LINE As Integer
        LineType = Drawing.Drawing2D.DashStyle.Solid
        LineSize = 2
        SymbolType = 0
        SymbolSize = 3
        PlotFilterNum = 10
    End Enum
    ''' <summary>
    ''' Operation codes passed to mChangeGraph; the values count up from 0, so UNDO is 0 and
    ''' INTERVAL is 10.
    ''' </summary>
    Private Enum GRAPH_TYPE_IDX
        UNDO = 0
        ZOOMOUT
        ZOOMIN
        RIGHT1
        RIGHT2
        RIGHT3
        LEFT1
        LEFT2
        LEFT3
        STARTTIME
        INTERVAL
    End Enum

#Region "MEMBER VARIABLE"

#End Region
    Private Sub mnuOptSet_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSet.Click, mnuOptSet.Click
        Dim fSetting As fDlgSet
        Dim oldCircle As Integer
        Dim oldMonitorAdr As Integer
        Dim dlgResult As DialogResult

        ' The old cycle and monitor address are kept so that, after the dialog, only settings that
        ' actually changed are pushed on.
        oldCircle = gTrendSetting.intCircle
        oldMonitorAdr = gTrendSetting.intMonitorAdr

        ' Reset before the dialog, so the chart is cleared below only if the dialog sets the flag
        ' again.
        gTrendInfo.blnClearGraph = False
        fSetting = New fDlgSet
        dlgResult = fSetting.ShowDialog
        fSetting.Dispose()

        ' Cancel skips every update below.
        If dlgResult = DialogResult.Cancel Then
            Return
        End If

        ' A new cycle changes the time axis title. While monitoring, the draw timer is also
        ' re-armed; a cycle of 5 gives 5000 ms. With monitoring off, only the title changes, and
        ' only when intDataIndex is above 0.
        If (oldCircle <> gTrendSetting.intCircle) Then
            If gTrendInfo.blnTrend = True Then
                SetTimeAxisTitle()
                tmrDraw.Interval = gTrendSetting.intCircle * 1000
            ElseIf gTrendInfo.intDataIndex > 0 Then
                SetTimeAxisTitle()
            End If
        End If
        ' The main control gets the new address only when it differs from the old one.
        If (oldMonitorAdr <> gTrendSetting.intMonitorAdr) Then
            mctrlMain.TrendMonitorAdr = gTrendSetting.intMonitorAdr
        End If

        SetDisplayParameter()
        ' Clears only when the dialog raised the flag and intDataIndex is not negative.
        If gTrendInfo.blnClearGraph And gTrendInfo.intDataIndex >= 0 Then
            mClearChartGraph()
        End If
    End Sub
    ''' <summary>
    ''' Shared handler for all AI check boxes, attached without Handles. The sender's Name is
    ''' matched against mchkAI to find its slot; if no name matches, intAryIdx stays 0.
    ''' </summary>
    Private Sub mchkAI_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim chkBox As CheckBox
        chkBox = CType(sender, CheckBox)
        Dim i As Integer
        Dim intAryIdx As Integer
        For i = 0 To TREND_MAX_AIIDX
            If chkBox.Name = mchkAI(i).Name Then
                intAryIdx = i
                Exit For
            End If
        Next
        gTrendSetting.AISet(intAryIdx).blnCheck = chkBox.Checked
        If chkBox.Checked Then
            ' The series is shown or hidden in both chart groups, which keeps the two Y-axis
            ' groups consistent.
            ChartAI.ChartGroups(0).ChartData.SeriesList(intAryIdx).Display = SeriesDisplayEnum.Show
            ChartAI.ChartGroups(1).ChartData.SeriesList(intAryIdx).Display = SeriesDisplayEnum.Show
        Else
            ChartAI.ChartGroups(0).ChartData.SeriesList(intAryIdx).Display = SeriesDisplayEnum.Hide
            ChartAI.ChartGroups(1).ChartData.SeriesList(intAryIdx).Display = SeriesDisplayEnum.Hide
        End If

        ' While monitoring, the trend command is rebuilt from the new selection and sent. If
        ' mGetTrendSendCmd returns False, nothing is sent.
        If gTrendInfo.blnTrend Then
            Dim strSendCmd(0) As String
            If mGetTrendSendCmd(strSendCmd) Then
                mctrlMain.SetTrendCommand(strSendCmd)
            End If
        End If
    End Sub
    ''' <summary>
    ''' Same lookup as the AI handler, over mchkDO. Only chart group 0 holds DO series here.
    ''' </summary>
    Private Sub mchkDO_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim chkBox As CheckBox
        chkBox = CType(sender, CheckBox)
        Dim i As Integer
        Dim intAryIdx As Integer
        For i = 0 To TREND_MAX_DOIDX
            If chkBox.Name = mchkDO(i).Name Then
                intAryIdx = i
                Exit For
            End If
        Next
        gTrendSetting.DOSet(intAryIdx).blnCheck = chkBox.Checked
        If chkBox.Checked Then
            ChartDO.ChartGroups(0).ChartData.SeriesList(intAryIdx).Display = SeriesDisplayEnum.Show
        Else
            ChartDO.ChartGroups(0).ChartData.SeriesList(intAryIdx).Display = SeriesDisplayEnum.Hide
        End If

        If gTrendInfo.blnTrend Then
            Dim strSendCmd(0) As String
            If mGetTrendSendCmd(strSendCmd) Then
                mctrlMain.SetTrendCommand(strSendCmd)
            End If
        End If
    End Sub
    Private Sub cboXInterval_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboXInterval.SelectedIndexChanged
        gTrendSetting.intXRangeIdx = cboXInterval.SelectedIndex
        mChangeGraph(CInt(GRAPH_TYPE_IDX.INTERVAL))
    End Sub
    ''' <summary>
    ''' StartTimeChanged reads the controls directly, so it does not depend on the setting being
    ''' stored first.
    ''' </summary>
    Private Sub dteDate_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles dteDate.ValueChanged
        StartTimeChanged()
        gTrendSetting.dteXStartDate = dteDate.Value
    End Sub
    Private Sub cboHour_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboHour.SelectedIndexChanged
        StartTimeChanged()
        gTrendSetting.intXStartHourIdx = cboHour.SelectedIndex
    End Sub
    Private Sub cboMin_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboMin.SelectedIndexChanged
        StartTimeChanged()
        gTrendSetting.intXStartMinIdx = cboMin.SelectedIndex
    End Sub
    ''' <summary>
    ''' A start time is built only when both the hour and minute boxes are past index 0. Hour text
    ''' "08" and minute text "30" give the chosen date followed by " 08:30", which is then parsed.
    ''' If either box is at index 0 and a start time was set, the start time is cleared and the
    ''' graph falls back to the interval view. When none was set, nothing is redrawn.
    ''' </summary>
    Private Sub StartTimeChanged()

        If cboHour.SelectedIndex > 0 And cboMin.SelectedIndex > 0 Then
            Dim strStartDateAndTime As String
            strStartDateAndTime = Format(dteDate.Value, "yyyy/MM/dd")
            strStartDateAndTime &= " " & cboHour.Text & ":" & cboMin.Text
            mdteGraphStartTime = Date.Parse(strStartDateAndTime)
            mChangeGraph(CInt(GRAPH_TYPE_IDX.STARTTIME))
        Else
            If mdteGraphStartTime <> Nothing Then
                mdteGraphStartTime = Nothing
                mChangeGraph(CInt(GRAPH_TYPE_IDX.INTERVAL))
            End If
        End If
    End Sub
    ''' <summary>
    ''' Each navigation button only passes its operation code; mChangeGraph applies it.
    ''' </summary>
    Private Sub btnUndo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnUndo.Click
        mChangeGraph(GRAPH_TYPE_IDX.UNDO)
    End Sub
    Private Sub btnZoomOut_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnZoomOut.Click
        mChangeGraph(GRAPH_TYPE_IDX.ZOOMOUT)
    End Sub
    Private Sub btnZoomIn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnZoomIn.Click
        mChangeGraph(GRAPH_TYPE_IDX.ZOOMIN)
    End Sub
    Private Sub btnRight1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRight1.Click
        mChangeGraph(GRAPH_TYPE_IDX.RIGHT1)
    End Sub
    Private Sub btnRight2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRight2.Click
        mChangeGraph(GRAPH_TYPE_IDX.RIGHT2)
    End Sub
    Private Sub btnright3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnright3.Click
        mChangeGraph(GRAPH_TYPE_IDX.RIGHT3)
    End Sub
    Private Sub btnLeft1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnLeft1.Click
        mChangeGraph(GRAPH_TYPE_IDX.LEFT1)
    End Sub
    Private Sub btnLeft2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnLeft2.Click
        mChangeGraph(GRAPH_TYPE_IDX.LEFT2)
    End Sub
    Private Sub btnLeft3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnLeft3.Click
        mChangeGraph(GRAPH_TYPE_IDX.LEFT3)
    End Sub
    Private Sub mnuPrint_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPrint.Click, mnuPrint.Click
        ' Landscape is set before the image is built. If no image results, neither the print
        ' dialog nor printing happens.
        dlgPrint.PrinterSettings.DefaultPageSettings.Landscape = True
        mGetPrintImage()
        If bitmapImage Is Nothing Then
            Exit Sub
        End If

        If dlgPrint.ShowDialog = DialogResult.Cancel Then
            Exit Sub
        End If
        Dim myDocument As System.Drawing.Printing.PrintDocument = New System.Drawing.Printing.PrintDocument
        myDocument.PrinterSettings = dlgPrint.PrinterSettings
        ' The handler draws the single page of this new document.
        AddHandler myDocument.PrintPage, AddressOf PrintDocument_PrintPage
        myDocument.Print()
    End Sub
    ''' <summary>
    ''' Centres the image using integer division: a page 1100 wide with an image 900 wide gives X =
    ''' 100, and a larger image gives a negative offset. The bitmap is disposed after the one page,
    ''' so mGetPrintImage must build it again before each print.
    ''' </summary>
    Private Sub PrintDocument_PrintPage(ByVal sender As System.Object, ByVal ev As System.Drawing.Printing.PrintPageEventArgs)
        Dim intX As Integer
        Dim intY As Integer
        intX = (ev.PageBounds.Width - bitmapImage.Width) \ 2
        intY = (ev.PageBounds.Height - bitmapImage.Height) \ 2
        ev.Graphics.DrawImage(bitmapImage, intX, intY)
        ev.HasMorePages = False
        bitmapImage.Dispose()
    End Sub
    Private Sub mnuClip_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClip.Click, mnuClip.Click
        ' Uses the same image build as printing; with no image, the clipboard is left untouched.
        mGetPrintImage()
        If bitmapImage Is Nothing Then
            Exit Sub
        End If
        Clipboard.Clear()
        ' Not disposed: Mono's clipboard keeps the bitmap and converts it only when another program asks.
        Clipboard.SetImage(bitmapImage)
    End Sub

    ''' <summary>
    ''' Toggles monitoring: blnTrend False takes the start path, True takes the stop path. Messages
    ''' switch to English whenever the OS language is not Japanese.
    ''' </summary>
    Private Sub mnuMonitorTest_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnTest.Click, mnuMonitorTest.Click
        Dim intAryMoniter(0) As Integer
        Dim strMsgTitle As String
        Dim strAryCmd(0) As String
        Dim strMsg As String

        If Not gTrendInfo.blnTrend Then
            strMsgTitle = "情報"
            strMsg = "トレンド項目が選択されていません。"
            If gTransToTrend.intOsLanguage <> SystemDef.SystemDefWrap.cSystemDef.OS_LANGUAGE.Japanese Then
                strMsgTitle = "Information"
                strMsg = "Trend parameter not selected."
            End If
            ' mGetTrendSendParameter fills the monitor and command arrays. False means no trend
            ' item is selected and is reported with the first message.
            If mGetTrendSendParameter(intAryMoniter, strAryCmd) = False Then
                MessageBox.Show(strMsg, strMsgTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
                Exit Sub
            End If

            strMsgTitle = "確認"
            strMsg = "トレンドモニターを開始します。"
            If gTransToTrend.intOsLanguage <> SystemDef.SystemDefWrap.cSystemDef.OS_LANGUAGE.Japanese Then
                strMsgTitle = "Confirmation"
                strMsg = "Trend monitor will start."
            End If
            If MessageBox.Show(strMsg, strMsgTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Information) = DialogResult.No Then
                Exit Sub
            End If

            ' Any open error window is closed, so errors from the new run open a fresh one.
            If Not mfrmErrorMsg Is Nothing Then
                mfrmErrorMsg.Dispose()
                mfrmErrorMsg = Nothing
            End If
            strMsgTitle = "情報"
            strMsg = "データが保存されていません。データを保存しますか？"
            If gTransToTrend.intOsLanguage <> SystemDef.SystemDefWrap.cSystemDef.OS_LANGUAGE.Japanese Then
                strMsgTitle = "Information"
                strMsg = "Data is not saved.  Save data?"
            End If
            ' Offers a save only when intDataIndex is not negative and blnSaveFile is False. The
            ' save runs before the old data set is replaced below.
            If gTrendInfo.intDataIndex >= 0 And Not blnSaveFile Then
                If MessageBox.Show(strMsg, strMsgTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then
                    mDataFileSaveProcess()
                End If
            End If

            ' The address reaches the main control before GetTrend. The period is passed in ms; a
            ' cycle of 2 gives 2000.
            mctrlMain.TrendMonitorAdr = gTrendSetting.intMonitorAdr
            ' A return of 1 means the controller accepted the request. Open, End and the close
            ' box stay locked until monitoring stops; the toolbar and menu keep Stop reachable.
            If mctrlMain.GetTrend(gTrendSetting.intCircle * 1000, intAryMoniter, strAryCmd) = 1 Then
                Me.ControlBox = False
                SetFormControlEnableParam(False)
                ' A fresh data set; the time axis follows the new data.
                InitilizeData()
                ' blnTrend is set before the workers start, so mEndMonitor and the check-box
                ' handlers see monitoring as running.
                gTrendInfo.blnTrend = True
                blnSaveFile = False
                mblnGraphRateFlag = False
                mClearChartGraph()
                mnuMonitorTest.Text = "停止"
                If gTransToTrend.intOsLanguage <> SystemDef.SystemDefWrap.cSystemDef.OS_LANGUAGE.Japanese Then
                    mnuMonitorTest.Text = "Stop"
                End If
                btnTest.Text = mnuMonitorTest.Text
                ' The new worker receives the main control before its thread starts, because
                ' tMeasure reads from it on its first cycle. Background threads do not keep the
                ' process alive on exit.
                mTMeasureClass = New mThreadMeasure
                mTMeasureClass.CtrlMain = mctrlMain
                mTMeasure = New Threading.Thread(AddressOf mTMeasureClass.tMeasure)
                mTMeasure.IsBackground = True
                mTMeasure.Start()
                ' The auto-save thread exists only when auto-save is on, and mEndMonitor checks
                ' the same flag before stopping it.
                If gTransToTrend.blnTrendAutoSave = True Then
                    mTDataSaveClass = New mThreadDataSave
                    mTDataSave = New Threading.Thread(AddressOf mTDataSaveClass.ThreadMethod)
                    mTDataSave.IsBackground = True
                    mTDataSave.Start()
                End If
                ' The draw timer is enabled last, after every reset above.
                tmrDraw.Enabled = True
            End If

        Else
            strMsgTitle = "確認"
            strMsg = "トレンドモニターを停止します。"
            If gTransToTrend.intOsLanguage <> SystemDef.SystemDefWrap.cSystemDef.OS_LANGUAGE.Japanese Then
                strMsgTitle = "Confirmation"
                strMsg = "Trend monitor will stop."
            End If

            If MessageBox.Show(strMsg, strMsgTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Information) = DialogResult.No Then
                Exit Sub
            End If

            ' Each worker thread gets a bounded wait to finish its current cycle before Abort.
            ' ThreadCanEnd is nonzero only between cycles. StopTrend fails when the main window's
            ' Cancel has already ended the trend read; the window's side ends all the same.
            mctrlMain.StopTrend()
            mEndMonitor()
        End If
    End Sub
    ''' <summary>
    ''' Ends the window's side of monitoring: stops the worker threads, shows Start again, keeps the
    ''' end time and draws the last samples.
    ''' </summary>
    Private Sub mEndMonitor()
        ' Spins for up to 3 seconds on the calling thread without sleeping, waiting for the
        ' measuring worker to report it is between cycles. It then aborts the worker whether or
        ' not that happened.
        If (Not mTMeasure Is Nothing) Then
            Dim dteStartTime As Date
            Dim dteWait As Date

            dteStartTime = Now()
            While True
                If (mTMeasureClass.ThreadCanEnd <> 0) Then
                    Exit While
                End If
                dteWait = Now()
                If (dteWait.Subtract(dteStartTime).TotalSeconds >= 3) Then
                    Exit While
                End If
            End While

            mTMeasure.Abort()
            mTMeasure = Nothing
            ' Drops the worker's reference to the main control before the worker object is
            ' released.
            mTMeasureClass.CtrlMain = Nothing
            mTMeasureClass = Nothing
        End If

        ' The auto-save worker gets up to 8 seconds, since a CSV write may be in progress.
        If gTransToTrend.blnTrendAutoSave = True Then
            If (Not mTDataSave Is Nothing) Then
                Dim dteStartTime As Date
                Dim dteWait As Date

                dteStartTime = Now()
                While True
                    If (mTDataSaveClass.ThreadCanEnd <> 0) Then
                        Exit While
                    End If
                    dteWait = Now()
                    If (dteWait.Subtract(dteStartTime).TotalSeconds >= 8) Then
                        Exit While
                    End If
                End While

                mTDataSave.Abort()
                mTDataSave = Nothing
                mTDataSaveClass = Nothing
            End If
        End If

        ' The end time uses the same format the auto-save worker stamps.
        gTrendInfo.blnTrend = False
        mnuMonitorTest.Text = "開始"
        If gTransToTrend.intOsLanguage <> SystemDef.SystemDefWrap.cSystemDef.OS_LANGUAGE.Japanese Then
            mnuMonitorTest.Text = "Start"
        End If
        btnTest.Text = mnuMonitorTest.Text
        gTrendInfo.dteTrendEnd = Format(Now, "yyyy/MM/dd HH:mm:ss")
        SetFormControlEnableParam(True)
        Me.ControlBox = True
        ' The timer stops before the final mRealTimeDrawGraph, so the last samples are drawn once.
        tmrDraw.Enabled = False
        mRealTimeDrawGraph()
    End Sub
    ''' <summary>
    ''' Because the handlers below use Handles on mctrlMain, assigning here attaches them to the new
    ''' control and detaches them from the old one.
    ''' </summary>
    Public WriteOnly Property CtrlMain() As MainControl.uMainControl
        Set(ByVal value As MainControl.uMainControl)
            mctrlMain = value
        End Set
    End Property
    ''' <summary>
    ''' Empty or non-numeric data are ignored, so a bad report leaves the last step number
    ''' displayed. intAddr is not used.
    ''' </summary>
    Private Sub mctrlMain_OnTrendStpStatusChanged(ByVal intAddr As Integer, ByVal strData As String) Handles mctrlMain.OnTrendStpStatusChanged
        If strData = vbNullString Then
            Exit Sub
        End If
        If Not IsNumeric(strData) Then
            Exit Sub
        End If
        gTrendInfo.intMonitorStepNo = CInt(strData)
        txtSTP.Text = gTrendInfo.intMonitorStepNo
        ChartAI.Focus()
    End Sub
    ''' <summary>
    ''' Same checks as the step handler, applied to the PA number.
    ''' </summary>
    Private Sub mctrlMain_OnTrendPAStatusChanged(ByVal intAddr As Integer, ByVal strData As String) Handles mctrlMain.OnTrendPAStatusChanged
        If strData = vbNullString Then
            Exit Sub
        End If
        If Not IsNumeric(strData) Then
            Exit Sub
        End If
        gTrendInfo.intMonitorPANo = CInt(strData)
        txtPA.Text = gTrendInfo.intMonitorPANo
        ChartAI.Focus()
    End Sub
    ''' <summary>
    ''' Keeps the type and D.P. that GetTrend read per slot (0 to 15 AI, 16 to 22 DO) for the CSV
    ''' header. Nothing means the read failed and GetTrend gave up: monitoring ends here too.
    ''' </summary>
    Private Sub mctrlMain_OnGetTrendInfo(ByVal udtTrendInfo() As SystemDef.SystemDefWrap.cSystemDef.TrendInfo) Handles mctrlMain.OnGetTrendInfo
        If udtTrendInfo Is Nothing Then
            ' mEndMonitor runs only while monitoring. A failure while not monitoring only shows
            ' the message.
            If gTrendInfo.blnTrend Then mEndMonitor()
            Dim strMsg As String = "トレンドの型式と小数点を読めませんでした。"
            If gTransToTrend.intOsLanguage <> SystemDef.SystemDefWrap.cSystemDef.OS_LANGUAGE.Japanese Then
                strMsg = "The type and D.P. for the trend could not be read."
            End If
            mctrlMain_OnTrendError(strMsg)
            Exit Sub
        End If
        ' Copies at most 23 entries, so a shorter array fills fewer slots and any extra entries
        ' are ignored. An index above TREND_MAX_AIIDX maps to DO: with TREND_MAX_AIIDX at 15,
        ' index 16 goes to DOData(0) and 22 to DOData(6).
        For intIdx As Integer = 0 To Math.Min(udtTrendInfo.Length, 23) - 1
            Dim objData As TREND_DATA
            If intIdx > TREND_MAX_AIIDX Then objData = gTrendInfo.DOData(intIdx - TREND_MAX_AIIDX - 1) Else objData = gTrendInfo.AIData(intIdx)
            objData.strType = udtTrendInfo(intIdx).strType
            objData.intchValDP = udtTrendInfo(intIdx).intValDP
        Next
    End Sub
    ''' <summary>
    ''' Keeps a single error window: it is created and shown on the first error, and later messages
    ''' replace its text.
    ''' </summary>
    Private Sub mctrlMain_OnTrendError(ByVal strErrMsg As String) Handles mctrlMain.OnTrendError
        If mfrmErrorMsg Is Nothing Then
            mfrmErrorMsg = New fWndErrorMsg
            mfrmErrorMsg.Show()
        End If
        mfrmErrorMsg.ErrorMessage = strErrMsg
    End Sub
    ''' <summary>
    ''' Alt or Shift held at press marks the gesture so that MouseUp rescales and aligns the axes.
    ''' </summary>
    Private Sub ChartAI_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles ChartAI.MouseDown
        If My.Computer.Keyboard.AltKeyDown Or My.Computer.Keyboard.ShiftKeyDown Then
            mblnMouseDownFlag = True
        End If
    End Sub
    ''' <summary>
    ''' After a marked gesture, both AI Y axes get new major units, the chart is adjusted, and
    ''' mblnGraphRateFlag is set. The X ranges are then aligned. If series 16 of group 1 has no
    ''' points, or the AI span exceeds 20000, AI takes the DO range; otherwise DO follows AI. An AI
    ''' span of 30000 resets AI to DO's range, while 15000 makes DO follow AI.
    ''' </summary>
    Private Sub ChartAI_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles ChartAI.MouseUp
        Try
            If mblnMouseDownFlag = True Then
                SetAIYAxisUnitMajor(mTrendMemo.YAXIS.AXISLEFT)
                SetAIYAxisUnitMajor(mTrendMemo.YAXIS.AXISRIGHT)
                mAdjustChart()
                mblnGraphRateFlag = True
                mblnMouseDownFlag = False

                If ChartAI.ChartGroups(1).ChartData.SeriesList(16).X.Length <= 0 Then
                    ChartAI.ChartArea.AxisX.SetMinMax(ChartDO.ChartArea.AxisX.Min, ChartDO.ChartArea.AxisX.Max)
                    Exit Sub
                End If

                If ChartAI.ChartArea.AxisX.Max - ChartAI.ChartArea.AxisX.Min > 20000 Then
                    ChartAI.ChartArea.AxisX.SetMinMax(ChartDO.ChartArea.AxisX.Min, ChartDO.ChartArea.AxisX.Max)
                Else
                    ChartDO.ChartArea.AxisX.SetMinMax(ChartAI.ChartArea.AxisX.Min, ChartAI.ChartArea.AxisX.Max)
                End If
            End If
        Catch ex As Exception
            ' Any failure here is shown in a message box rather than propagated from the event.
            MessageBox.Show(ex.Message, "AI Exception", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
    Private Sub ChartAI_DrawDataSeries(ByVal sender As Object, ByVal e As C1.Win.C1Chart.DrawDataSeriesEventArgs) Handles ChartAI.DrawDataSeries
        ' Series past TREND_MAX_AIIDX keep the chart's default pen. The rest are drawn in their
        ' configured colour at width LineSize (2) with bevel joins.
        If e.SeriesIndex > TREND_MAX_AIIDX Then Exit Sub

        Dim myPen As System.Drawing.Pen = New System.Drawing.Pen(gTrendSetting.AISet(e.SeriesIndex).objColor, CHART_LINE.LineSize)
        myPen.LineJoin = Drawing.Drawing2D.LineJoin.Bevel
        e.Pen = myPen
    End Sub

    Private Sub ChartDO_DrawDataSeries(ByVal sender As Object, ByVal e As C1.Win.C1Chart.DrawDataSeriesEventArgs) Handles ChartDO.DrawDataSeries
        ' Same pen rule for DO, keyed by DOSet colours.
        If e.SeriesIndex > TREND_MAX_DOIDX Then Exit Sub

        Dim myPen As System.Drawing.Pen = New System.Drawing.Pen(gTrendSetting.DOSet(e.SeriesIndex).objColor, CHART_LINE.LineSize)
        myPen.LineJoin = Drawing.Drawing2D.LineJoin.Bevel
        e.Pen = myPen
    End Sub
    Private Sub ChartDO_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles ChartDO.MouseDown
        If My.Computer.Keyboard.AltKeyDown Or My.Computer.Keyboard.ShiftKeyDown Then
            mblnMouseDownFlag = True
        End If
    End Sub
    ''' <summary>
    ''' Mirror of the AI handler from the DO side, checking series 0 of group 1. The Y axes are not
    ''' changed here.
    ''' </summary>
    Private Sub ChartDO_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles ChartDO.MouseUp
        Try
            If mblnMouseDownFlag = True Then
                mblnGraphRateFlag = True
                mblnMouseDownFlag = False
                If ChartDO.ChartGroups(1).ChartData.SeriesList(0).X.Length <= 0 Then
                    ChartDO.ChartArea.AxisX.SetMinMax(ChartAI.ChartArea.AxisX.Min, ChartAI.ChartArea.AxisX.Max)
                    Exit Sub
                End If

                If ChartDO.ChartArea.AxisX.Max - ChartDO.ChartArea.AxisX.Min > 20000 Then
                    ChartDO.ChartArea.AxisX.SetMinMax(ChartAI.ChartArea.AxisX.Min, ChartAI.ChartArea.AxisX.Max)
                Else
                    ChartAI.ChartArea.AxisX.SetMinMax(ChartDO.ChartArea.AxisX.Min, ChartDO.ChartArea.AxisX.Max)
                End If
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, "DO Exception", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
    ''' <summary>
    ''' Disposes the window and clears the reference, so the next error creates a new window in
    ''' mctrlMain_OnTrendError.
    ''' </summary>
    Private Sub mfrmErrorMsg_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles mfrmErrorMsg.FormClosed
        mfrmErrorMsg.Dispose()
        mfrmErrorMsg = Nothing
    End Sub
End Class
