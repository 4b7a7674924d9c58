' Draws and navigates the fWndTrend trend charts. ChartAI plots the AI series on a left and a
' right value axis, and ChartDO plots the DO series in stacked bands; both share one time axis.
' Samples come from mTrendMemo.gTrendInfo. tmrDraw_Tick calls mRealTimeDrawGraph, which appends
' only the samples since intRealTimeDrawIndex through mDrawMultiData. A loaded file is drawn in
' one pass by mDrawGraphUseFileData after mClearChartGraph. Both drawing paths end in SetTimeAxis,
' which places the time window unless mblnGraphRateFlag shows the view was zoomed or panned
' through mChangeGraph.
Option Strict Off
Option Explicit On
Partial Public Class fWndTrend
	Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Builds the time-axis caption from the trend start, the period intCircle and a total duration
    ''' in hours, minutes and seconds, then appends the file name when StrFileName is set. The
    ''' Japanese and English texts both end at the total-time label, so the same duration code
    ''' serves both.
    ''' </summary>
    Private Sub SetTimeAxisTitle()
        Dim objAxis As C1.Win.C1Chart.Axis
        Dim lngTemp As Integer

        '軸オブジェクトを参照
        objAxis = ChartAI.ChartArea.AxisX

        objAxis.Text = "開始時刻：" & Format(mTrendMemo.gTrendInfo.dteTrendStart, "yyyy/MM/dd HH:mm:ss") & " , " & "周期：" & mTrendMemo.gTrendSetting.intCircle & "s , " & "総時間："

        If mTrendMemo.gTransToTrend.intOsLanguage <> SystemDef.SystemDefWrap.cSystemDef.OS_LANGUAGE.OSLANGUAGE_JAPAN Then '英語表示
            objAxis.Text = "START : " & Format(mTrendMemo.gTrendInfo.dteTrendStart, "yyyy/MM/dd HH:mm:ss") & " , " & "PERIOD : " & mTrendMemo.gTrendSetting.intCircle & " S , " & "Total time : "
        End If

        ' With intDataIndex above 0, the total is the period times the slots after intDataIndex,
        ' plus the real seconds from dteTrendStart to the sample at intDataIndex. For example,
        ' period 2 s, 100 slots left and 600 s elapsed give 800 s. At 0 or below, the total is the
        ' period times TREND_MAX_DATA.
        If mTrendMemo.gTrendInfo.intDataIndex > 0 Then
            lngTemp = mTrendMemo.gTrendSetting.intCircle * (mTrendMemo.TREND_MAX_DATA - mTrendMemo.gTrendInfo.intDataIndex)
            ' TotalSeconds is a Double; with Option Strict Off the sum is converted to Integer on
            ' assignment, rounding to whole seconds.
            lngTemp = lngTemp + mTrendMemo.gTrendInfo.dteXData(mTrendMemo.gTrendInfo.intDataIndex).Subtract(mTrendMemo.gTrendInfo.dteTrendStart).TotalSeconds
        Else
            lngTemp = mTrendMemo.gTrendSetting.intCircle * mTrendMemo.TREND_MAX_DATA
        End If
        With objAxis
            ' Integer division and Mod split the seconds. For example, 3725 gives 01h, the
            ' remaining 125 gives 02m, and 05s is left. Format pads to two digits but does not
            ' cut, so 100 or more hours still shows in full.
            .Text = .Text & Format(lngTemp \ 3600, "00") & "h : "
            lngTemp = lngTemp Mod 3600
            .Text = .Text & Format(lngTemp \ 60, "00") & "m : "
            lngTemp = lngTemp Mod 60
            .Text = .Text & Format(lngTemp, "00") & "s"
        End With
        If mTrendMemo.gTrendInfo.StrFileName = String.Empty Then Exit Sub    'ファイル名がブランク(ファイル全表示後)なら抜ける

        If mTrendMemo.gTransToTrend.intOsLanguage = SystemDef.SystemDefWrap.cSystemDef.OS_LANGUAGE.OSLANGUAGE_JAPAN Then '日本語表示
            objAxis.Text = objAxis.Text & Space(5) & "ファイル名：" & mTrendMemo.gTrendInfo.StrFileName
        Else    '英語表示
            objAxis.Text = objAxis.Text & Space(5) & "File name: " & mTrendMemo.gTrendInfo.StrFileName
        End If
    End Sub

    ''' <summary>
    ''' Returns the visible width of the time axis in minutes for the selected X range index; an
    ''' index that matches no case leaves the result at 0.
    ''' </summary>
    Private Function GetTimeAxisInterval() As Double
        Dim dblMin As Double

        Select Case mTrendMemo.gTrendSetting.intXRangeIdx
            Case mTrendMemo.TREND_IDX_1Min : dblMin = 1
            Case mTrendMemo.TREND_IDX_2Min : dblMin = 2
            Case mTrendMemo.TREND_IDX_10Min : dblMin = 10
            Case mTrendMemo.TREND_IDX_1Hour : dblMin = 60
            Case mTrendMemo.TREND_IDX_2Hour : dblMin = 120
            Case mTrendMemo.TREND_IDX_12Hour : dblMin = 720
            Case mTrendMemo.TREND_IDX_24Hour : dblMin = 1440
            Case mTrendMemo.TREND_IDX_Auto 'リモートモード（xtime使用）
                Dim xValue As Decimal
                ' In Auto mode the span is measured up to the newest sample. It starts from the
                ' first drawn time in ChartDO group 1 series 0, or from dteTrendStart before
                ' anything is drawn. OLE dates count days, so the difference is multiplied by 1440
                ' to get minutes.
                If (ChartDO.ChartGroups(1).ChartData.SeriesList(0).X.Length > 0) Then
                    xValue = (mTrendMemo.gTrendInfo.dteXData(mTrendMemo.gTrendInfo.intDataIndex).ToOADate() - ChartDO.ChartGroups(1).ChartData.SeriesList(0).X(0)) * 1440
                Else
                    xValue = mTrendMemo.gTrendInfo.dteXData(mTrendMemo.gTrendInfo.intDataIndex).Subtract(mTrendMemo.gTrendInfo.dteTrendStart).TotalMinutes
                End If

                ' While trending, the span picks a width: for example, 42 minutes falls under 60
                ' and gives 20, and 400 minutes gives 60.
                If (xValue < 15) Then
                    dblMin = 1
                ElseIf (xValue < 30) Then
                    dblMin = 5
                ElseIf (xValue < 60) Then
                    dblMin = 20
                ElseIf (xValue < 300) Then
                    dblMin = 30
                Else
                    dblMin = 60
                End If
                ' When trending is off, the width is the whole measured span, so all drawn data
                ' fits the window.
                If (mTrendMemo.gTrendInfo.blnTrend = False) Then
                    dblMin = xValue
                End If
        End Select
        GetTimeAxisInterval = dblMin
    End Function

    'X軸の表示をセットする
    Private Sub SetTimeAxis()
        Dim dblInterval As Double
        Dim dblMinDate As Double
        Dim dblMaxDate As Double

        ' While mblnGraphRateFlag is set, the zoom or pan chosen through mChangeGraph is kept, so
        ' real-time redraws do not move the window.
        If mblnGraphRateFlag = True Then Exit Sub

        'X軸のインデックスが負なら抜ける
        If mTrendMemo.gTrendInfo.intDataIndex < 0 Then Exit Sub

        Try
            dblInterval = GetTimeAxisInterval()

            ' mChangeGraph clears mdteGraphStartTime with Nothing, which for a DateTime is
            ' MinValue, so this branch follows the newest sample. For example, a 10-minute width
            ' ending at 12:30 shows 12:20 to 12:30.
            If mdteGraphStartTime = System.DateTime.MinValue Then
                dblMaxDate = mTrendMemo.gTrendInfo.dteXData(mTrendMemo.gTrendInfo.intDataIndex).ToOADate
                dblMinDate = mTrendMemo.gTrendInfo.dteXData(mTrendMemo.gTrendInfo.intDataIndex).AddMinutes(-dblInterval).ToOADate
            Else
                ' With a chosen start time the window starts there. In Auto mode it ends at the
                ' newest sample, falling back to start plus width when that sample is not later
                ' than the start, so Min stays below Max.
                dblMinDate = mdteGraphStartTime.ToOADate

                If (mTrendMemo.gTrendSetting.intXRangeIdx = mTrendMemo.TREND_IDX_Auto) Then
                    dblMaxDate = mTrendMemo.gTrendInfo.dteXData(mTrendMemo.gTrendInfo.intDataIndex).ToOADate
                    If (dblMinDate >= dblMaxDate) Then
                        dblMaxDate = mdteGraphStartTime.AddMinutes(dblInterval).ToOADate
                    End If
                Else
                    dblMaxDate = mdteGraphStartTime.AddMinutes(dblInterval).ToOADate
                End If
            End If

            ' Both charts get the same range, so AI and DO traces stay aligned in time. Any
            ' exception, such as an index outside dteXData, leaves the axes as they were.
            ChartAI.ChartArea.AxisX.SetMinMax(dblMinDate, dblMaxDate)
            ChartDO.ChartArea.AxisX.SetMinMax(dblMinDate, dblMaxDate)

        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Applies one navigation command. The first Select scales or resets the ChartAI value axes;
    ''' the second moves, zooms or resets the time axis on both charts. Time-axis changes are
    ''' skipped while intDataIndex is negative.
    ''' </summary>
    Private Sub mChangeGraph(ByVal intGraphType As Integer)
        Dim dblXInterval As Double
        Dim dblMinDate As Double
        Dim dblMaxDate As Double

        ' The flag is set before any branch so that the SetTimeAxis calls below leave the axis
        ' alone. Only UNDO, RIGHT3, STARTTIME, INTERVAL and LEFT3 change it again.
        mblnGraphRateFlag = True

        ' ZOOMOUT and ZOOMIN are handled in both Select blocks, so one call scales both value axes
        ' and then narrows the time axis.
        Select Case intGraphType
            ' UNDO restores the configured value ranges, resets the start-time controls to the
            ' trend start and lets SetTimeAxis place the time window afresh.
            Case GRAPH_TYPE_IDX.UNDO  '最大
                cboHour.SelectedIndex = 0
                cboMin.SelectedIndex = 0

                dteDate.Value = mTrendMemo.gTrendInfo.dteTrendStart

                mblnGraphRateFlag = False
                mdteGraphStartTime = Nothing

                SetTimeAxis()

                dblMinDate = mTrendMemo.gTrendSetting.dblYLeftMin
                dblMaxDate = mTrendMemo.gTrendSetting.dblYLeftMax
                ChartAI.ChartArea.AxisY.SetMinMax(dblMinDate, dblMaxDate)
                SetAIYAxisUnitMajor(mTrendMemo.YAXIS.AXISLEFT)

                dblMinDate = mTrendMemo.gTrendSetting.dblYRightMin
                dblMaxDate = mTrendMemo.gTrendSetting.dblYRightMax
                ChartAI.ChartArea.AxisY2.SetMinMax(dblMinDate, dblMaxDate)
                SetAIYAxisUnitMajor(mTrendMemo.YAXIS.AXISRIGHT)

                mAdjustChart()
            Case GRAPH_TYPE_IDX.ZOOMOUT, GRAPH_TYPE_IDX.ZOOMIN   'AI on Ctrl + Up, Down
                ' Both ends are multiplied by mGraphRate, so a rate of 0.5 turns 0..100 into
                ' 0..50. The ends are then clamped into TREND_AXISMIN..TREND_AXISMAX.
                dblMinDate = (ChartAI.ChartArea.AxisY.Min * mGraphRate(intGraphType))
                dblMaxDate = (ChartAI.ChartArea.AxisY.Max * mGraphRate(intGraphType))
                If dblMinDate < mTrendMemo.TREND_AXISMIN Then dblMinDate = mTrendMemo.TREND_AXISMIN
                If dblMinDate > mTrendMemo.TREND_AXISMAX Then dblMinDate = mTrendMemo.TREND_AXISMAX
                If dblMaxDate < mTrendMemo.TREND_AXISMIN Then dblMaxDate = mTrendMemo.TREND_AXISMIN
                If dblMaxDate > mTrendMemo.TREND_AXISMAX Then dblMaxDate = mTrendMemo.TREND_AXISMAX

                ' The new range is applied only if Max stays above Min and a tenth of the range is
                ' at least 0.0001; otherwise the axis keeps its old range.
                If ((dblMaxDate > dblMinDate) And ((dblMaxDate - dblMinDate) / 10) >= 0.0001) Then
                    ChartAI.ChartArea.AxisY.SetMinMax(dblMinDate, dblMaxDate)
                    SetAIYAxisUnitMajor(mTrendMemo.YAXIS.AXISLEFT)
                End If

                ' Y2, the right value axis, goes through the same scaling and checks on its own,
                ' so one axis may change while the other does not.
                dblMinDate = (ChartAI.ChartArea.AxisY2.Min * mGraphRate(intGraphType))
                dblMaxDate = (ChartAI.ChartArea.AxisY2.Max * mGraphRate(intGraphType))
                If dblMinDate < mTrendMemo.TREND_AXISMIN Then dblMinDate = mTrendMemo.TREND_AXISMIN
                If dblMinDate > mTrendMemo.TREND_AXISMAX Then dblMinDate = mTrendMemo.TREND_AXISMAX
                If dblMaxDate < mTrendMemo.TREND_AXISMIN Then dblMaxDate = mTrendMemo.TREND_AXISMIN
                If dblMaxDate > mTrendMemo.TREND_AXISMAX Then dblMaxDate = mTrendMemo.TREND_AXISMAX

                If ((dblMaxDate > dblMinDate) And ((dblMaxDate - dblMinDate) / 10) >= 0.0001) Then
                    ChartAI.ChartArea.AxisY2.SetMinMax(dblMinDate, dblMaxDate)
                    SetAIYAxisUnitMajor(mTrendMemo.YAXIS.AXISRIGHT)
                End If

                mAdjustChart()
        End Select

        'X軸のインデックスが負なら抜ける
        If mTrendMemo.gTrendInfo.intDataIndex < 0 Then Exit Sub

        Select Case intGraphType
            ' RIGHT3 does the same time reset as UNDO without touching the value axes.
            Case GRAPH_TYPE_IDX.RIGHT3  'x軸を最大
                cboHour.SelectedIndex = 0
                cboMin.SelectedIndex = 0

                dteDate.Value = mTrendMemo.gTrendInfo.dteTrendStart

                mblnGraphRateFlag = False
                mdteGraphStartTime = Nothing

                SetTimeAxis()
            ' STARTTIME and INTERVAL keep mdteGraphStartTime as it is and only release the flag,
            ' so SetTimeAxis recomputes the window from that start time and the current range
            ' index.
            Case GRAPH_TYPE_IDX.STARTTIME, GRAPH_TYPE_IDX.INTERVAL 'x軸を以前、現在へ
                mblnGraphRateFlag = False
                SetTimeAxis()
            Case GRAPH_TYPE_IDX.ZOOMOUT, GRAPH_TYPE_IDX.ZOOMIN   'x軸を縮小
                ' The right edge stays fixed and the left edge moves in by the width times
                ' mGraphRate. For example, 10..20 with a rate of 0.5 becomes 15..20. The new Min
                ' is taken only if it is not negative and stays below Max.
                dblMaxDate = (ChartAI.ChartArea.AxisX.Max - ((ChartAI.ChartArea.AxisX.Max - ChartAI.ChartArea.AxisX.Min) * mGraphRate(intGraphType)))
                If dblMaxDate >= 0 Then   '負なら抜ける
                    If dblMaxDate < ChartAI.ChartArea.AxisX.Max Then
                        ChartAI.ChartArea.AxisX.Min = dblMaxDate
                        ChartDO.ChartArea.AxisX.Min = dblMaxDate
                    End If
                End If
            Case GRAPH_TYPE_IDX.RIGHT1, GRAPH_TYPE_IDX.RIGHT2, GRAPH_TYPE_IDX.LEFT1, GRAPH_TYPE_IDX.LEFT2  'x軸移動
                ' Panning shifts both edges by the width times mGraphRate and keeps the width. For
                ' example, 10..20 with a rate of -0.3 becomes 7..17. Nothing moves when the
                ' current Min is negative.
                dblMinDate = (ChartAI.ChartArea.AxisX.Min + ((ChartAI.ChartArea.AxisX.Max - ChartAI.ChartArea.AxisX.Min) * mGraphRate(intGraphType)))
                dblMaxDate = (dblMinDate + (ChartAI.ChartArea.AxisX.Max - ChartAI.ChartArea.AxisX.Min))
                If (ChartAI.ChartArea.AxisX.Min >= 0) Then   '負なら抜ける
                    ChartAI.ChartArea.AxisX.SetMinMax(dblMinDate, dblMaxDate)
                    ChartDO.ChartArea.AxisX.SetMinMax(dblMinDate, dblMaxDate)
                End If
            Case GRAPH_TYPE_IDX.LEFT3  'x軸を表示範囲
                ' LEFT3 shows one interval starting at the first drawn time. The flag is set again
                ' only when that time exists, so with no data the next SetTimeAxis call places the
                ' window instead.
                dblXInterval = GetTimeAxisInterval()

                mblnGraphRateFlag = False
                If (ChartDO.ChartGroups(1).ChartData.SeriesList(0).X.Length > 0) Then
                    dblMinDate = ChartDO.ChartGroups(1).ChartData.SeriesList(0).X(0)
                    ' The interval is in minutes and OLE dates are in days, so it is divided by
                    ' 1440; for example, 60 minutes adds about 0.041667.
                    dblMaxDate = dblMinDate + (dblXInterval / 1440)
                    ChartAI.ChartArea.AxisX.SetMinMax(dblMinDate, dblMaxDate)
                    ChartDO.ChartArea.AxisX.SetMinMax(dblMinDate, dblMaxDate)
                    mblnGraphRateFlag = True
                End If
        End Select
    End Sub

    ''' <summary>
    ''' Empties every AI and DO series, including the time lists in ChartAI group 1 series 16 and
    ''' ChartDO group 1 series 0. mDrawMultiData reads the ChartDO list back as the existing
    ''' timeline, so if it were left in place the next draw would extend it instead of starting
    ''' over.
    ''' </summary>
    Private Sub mClearChartGraph()
        Dim intLoopCount As Integer

        For intLoopCount = 0 To mTrendMemo.TREND_MAX_AIIDX
            ChartAI.ChartGroups(0).ChartData.SeriesList(intLoopCount).X.Clear()
            ChartAI.ChartGroups(0).ChartData.SeriesList(intLoopCount).Y.Clear()
            ChartAI.ChartGroups(1).ChartData.SeriesList(intLoopCount).X.Clear()
            ChartAI.ChartGroups(1).ChartData.SeriesList(intLoopCount).Y.Clear()
        Next
        ChartAI.ChartGroups(1).ChartData.SeriesList(16).X.Clear()
        ChartAI.ChartGroups(1).ChartData.SeriesList(16).Y.Clear()

        For intLoopCount = 0 To mTrendMemo.TREND_MAX_DOIDX
            ChartDO.ChartGroups(0).ChartData.SeriesList(intLoopCount).X.Clear()
            ChartDO.ChartGroups(0).ChartData.SeriesList(intLoopCount).Y.Clear()
        Next
        ChartDO.ChartGroups(1).ChartData.SeriesList(0).X.Clear()
        ChartDO.ChartGroups(1).ChartData.SeriesList(0).Y.Clear()

        'Xタイトル情報クリア
        ChartAI.ChartArea.AxisX.Text = ""
    End Sub

    '外部呼び出し
    Public Sub mRealTimeDrawGraph()
        ' Draws the samples from intRealTimeDrawIndex up to intDataIndex, then moves
        ' intRealTimeDrawIndex past them so each sample is appended once.
        Dim lngIndex As Integer

        ' Repaint stays off while series are rewritten, so each chart redraws once at the end.
        ChartAI.Repaint = False
        ChartDO.Repaint = False

        lngIndex = mTrendMemo.gTrendInfo.intDataIndex
        ' A draw index beyond intDataIndex + 1 with blnDataOverMax set means the buffer index
        ' wrapped. For example, draw index 120 with data index 5 first draws 120 through
        ' TREND_MAX_DATA, then continues from 0 through 5.
        If (mTrendMemo.gTrendInfo.intRealTimeDrawIndex > (lngIndex + 1)) AndAlso (mTrendMemo.gTrendInfo.blnDataOverMax = True) Then
            mDrawMultiData(mTrendMemo.gTrendInfo.intRealTimeDrawIndex, mTrendMemo.TREND_MAX_DATA)
            mTrendMemo.gTrendInfo.intRealTimeDrawIndex = 0
        End If

        ' If nothing new arrived, the start is one past the end and mDrawMultiData returns at
        ' once.
        mDrawMultiData(mTrendMemo.gTrendInfo.intRealTimeDrawIndex, lngIndex)

        mTrendMemo.gTrendInfo.intRealTimeDrawIndex = lngIndex + 1

        ChartAI.Repaint = True
        ChartDO.Repaint = True
    End Sub

    ''' <summary>
    ''' Appends buffer samples intSIdx to intEIdx to every selected series without rebuilding older
    ''' points. The timeline is read from ChartDO group 1 series 0, trimmed to TREND_MAX_DATA,
    ''' extended and written to both time lists. Each series then drops the cut times from its front
    ''' and appends its new points.
    ''' </summary>
    Private Sub mDrawMultiData(ByVal intSIdx As Integer, ByVal intEIdx As Integer)
        Dim dblVal As Double
        Dim dblTimeArray(0) As Double
        Dim dblXArray() As Double
        Dim dblYArray() As Double
        Dim intYAxis As Integer
        Dim intTempCnt As Integer = 0
        ' outOldDate holds the times cut from the timeline in this call. intTempCnt stays 0 when
        ' nothing was cut, so the per-series trim loops do not run.
        Dim outOldDate(0) As Double
        Dim intTimeArrayIndex As Integer
        Dim intDataArrayIndex As Integer
        Dim intDataCount As Integer
        Dim intOldDataArrayCount As Integer
        ' Each list's DataType is set to Double before CopyDataOut, matching the cast to Double()
        ' that follows.
        Dim m_dblTypeDouble As Type = Type.GetType("System.Double")

        If intEIdx < intSIdx Then Exit Sub

        Try
            ChartDO.ChartGroups(1).ChartData.SeriesList(0).X.DataType = m_dblTypeDouble
            dblXArray = CType(ChartDO.ChartGroups(1).ChartData.SeriesList(0).X.CopyDataOut(), Double())
            If dblXArray Is Nothing Then
                intOldDataArrayCount = 0
            Else
                intOldDataArrayCount = dblXArray.Length
            End If
            ' This count is one less than the number of points after appending, because intEIdx -
            ' intSIdx + 1 samples are added; the later Resize to intDataCount + 1 makes up the
            ' difference.
            intDataCount = intOldDataArrayCount + intEIdx - intSIdx

            ' Past TREND_MAX_DATA, the oldest intTempCnt times are saved in outOldDate and the
            ' remaining entries are shifted to the front. For example, 10 entries over the limit
            ' moves entry 10 onward to index 0 onward.
            If (intDataCount > mTrendMemo.TREND_MAX_DATA) Then
                'データ数が59,999を超える場合はオーバーフローした分だけのデータをTIMEから削除する
                intTempCnt = intDataCount - mTrendMemo.TREND_MAX_DATA

                ReDim outOldDate(intTempCnt - 1)
                For intTimeArrayIndex = 0 To intTempCnt - 1
                    outOldDate(intTimeArrayIndex) = dblXArray(intTimeArrayIndex)
                Next intTimeArrayIndex

                'dblXArrayの配列削除
                System.Array.Copy(dblXArray, intTempCnt, dblXArray, 0, intOldDataArrayCount - intTempCnt)

                intOldDataArrayCount = intOldDataArrayCount - intTempCnt
                intDataCount = intDataCount - intTempCnt
            End If

            'Index分 - 1になっていたバグを修正(SF 2219)
            System.Array.Resize(dblXArray, intDataCount + 1)

            'データ格納
            ReDim dblTimeArray(intEIdx - intSIdx)
            ' Each new time is kept in dblTimeArray for the series loops and appended to the
            ' timeline after the intOldDataArrayCount entries that were kept.
            For intTimeArrayIndex = intSIdx To intEIdx
                dblTimeArray(intTimeArrayIndex - intSIdx) = mTrendMemo.gTrendInfo.dteXData(intTimeArrayIndex).ToOADate
                dblXArray(intOldDataArrayCount + intTimeArrayIndex - intSIdx) = dblTimeArray(intTimeArrayIndex - intSIdx)
            Next intTimeArrayIndex

            ' The same timeline goes into ChartAI group 1 series 16 and ChartDO group 1 series 0.
            ChartAI.ChartGroups(1).ChartData.SeriesList(16).X.CopyDataIn(dblXArray)
            ChartDO.ChartGroups(1).ChartData.SeriesList(0).X.CopyDataIn(dblXArray)

            For intDataArrayIndex = 0 To mTrendMemo.TREND_MAX_AIIDX
                ' Only AI channels with intSelIdx above 0 are drawn. intYAxis selects the chart
                ' group, and with it the value axis, of that series.
                If mTrendMemo.gTrendSetting.AISet(intDataArrayIndex).intSelIdx > 0 Then
                    'AI
                    intYAxis = mTrendMemo.gTrendSetting.AISet(intDataArrayIndex).intYAxis
                    ChartAI.ChartGroups(intYAxis).ChartData.SeriesList(intDataArrayIndex).X.DataType = m_dblTypeDouble
                    ChartAI.ChartGroups(intYAxis).ChartData.SeriesList(intDataArrayIndex).Y.DataType = m_dblTypeDouble
                    dblXArray = CType(ChartAI.ChartGroups(intYAxis).ChartData.SeriesList(intDataArrayIndex).X.CopyDataOut, Double())
                    dblYArray = CType(ChartAI.ChartGroups(intYAxis).ChartData.SeriesList(intDataArrayIndex).Y.CopyDataOut, Double())
                    If dblXArray Is Nothing Then
                        intOldDataArrayCount = 0
                    Else
                        intOldDataArrayCount = dblXArray.Length
                    End If

                    '昔のデータをXの領域より削除する
                    If intOldDataArrayCount > 0 Then
                        intDataCount = 0
                        'データ数が59,999を超える場合はオーバーフローした分だけのデータをTIMEから削除する
                        For intTimeArrayIndex = 0 To intTempCnt - 1
                            ' Each saved old time found anywhere in this series counts once, and
                            ' that many points are then removed from the series' front, which
                            ' relies on points being kept in time order.
                            If System.Array.IndexOf(dblXArray, outOldDate(intTimeArrayIndex)) >= 0 Then
                                intDataCount = intDataCount + 1
                            End If
                        Next intTimeArrayIndex
                        If intDataCount > 0 Then
                            'dblXArray,dblYArrayの配列削除
                            System.Array.Copy(dblXArray, intDataCount, dblXArray, 0, intOldDataArrayCount - intDataCount)
                            System.Array.Copy(dblYArray, intDataCount, dblYArray, 0, intOldDataArrayCount - intDataCount)
                            intOldDataArrayCount = intOldDataArrayCount - intDataCount
                        End If
                    End If

                    ' Capacity is the kept points plus the batch size; for example, 10 kept points
                    ' and samples 5 to 8 give room for 14.
                    intDataCount = intOldDataArrayCount + intEIdx - intSIdx

                    'Index分 - 1になっていたバグを修正(SF 2219)
                    System.Array.Resize(dblXArray, intDataCount + 1)
                    System.Array.Resize(dblYArray, intDataCount + 1)
                    intDataCount = 0
                    For intTimeArrayIndex = intSIdx To intEIdx
                        ' The codes 1000000, 1000001 and 1000002 are not plotted as values. A
                        ' code is skipped while the series has no point yet or its last point, kept
                        ' or written in this batch, is -100000, so a run of codes becomes at most one
                        ' -100000 point.
                        If (mTrendMemo.gTrendInfo.AIData(intDataArrayIndex).decData(intTimeArrayIndex) = mTrendMemo.TREND_NODATA) _
                          Or (mTrendMemo.gTrendInfo.AIData(intDataArrayIndex).decData(intTimeArrayIndex) = mTrendMemo.TREND_NAK) _
                          Or (mTrendMemo.gTrendInfo.AIData(intDataArrayIndex).decData(intTimeArrayIndex) = mTrendMemo.TREND_ERROR) Then
                            If intOldDataArrayCount + intDataCount = 0 Then
                                Continue For
                            Else
                                If dblYArray(intOldDataArrayCount + intDataCount - 1) = mTrendMemo.CHART_HOLE Then
                                    Continue For
                                Else
                                    dblVal = mTrendMemo.CHART_HOLE
                                End If
                            End If
                        Else
                            dblVal = mTrendMemo.gTrendInfo.AIData(intDataArrayIndex).decData(intTimeArrayIndex)
                            ' TIM values (TREND_TYPE_TIME) are rescaled before clamping.
                            If mTrendMemo.gTrendSetting.AISet(intDataArrayIndex).intType = mTrendMemo.TREND_TYPE_TIME Then
                                dblVal = convGdata(dblVal, intYAxis)
                            End If

                            'グラフ表示範囲を超える集録データをマシン限界値に収まる範囲まで変換する
                            If dblVal < mTrendMemo.TREND_AXISMIN Then dblVal = mTrendMemo.TREND_AXISMIN
                            If dblVal > mTrendMemo.TREND_AXISMAX Then dblVal = mTrendMemo.TREND_AXISMAX
                        End If

                        ' Time and value are written at the same slot so X and Y stay paired; a
                        ' skipped sample takes no slot.
                        dblXArray(intOldDataArrayCount + intDataCount) = dblTimeArray(intTimeArrayIndex - intSIdx)
                        dblYArray(intOldDataArrayCount + intDataCount) = dblVal
                        intDataCount = intDataCount + 1
                    Next intTimeArrayIndex
                    ' The arrays are cut to the points actually written; for example, 14 slots
                    ' with one skipped sample end at 13.
                    If intDataCount > 0 Then
                        'Index分 - 1になっていたバグを修正(SF 2219)
                        System.Array.Resize(dblXArray, intOldDataArrayCount + intDataCount)
                        System.Array.Resize(dblYArray, intOldDataArrayCount + intDataCount)
                    Else
                        'Index分 - 1になっていたバグを修正(SF 2219)
                        System.Array.Resize(dblXArray, intOldDataArrayCount)
                        System.Array.Resize(dblYArray, intOldDataArrayCount)
                    End If
                    ChartAI.ChartGroups(intYAxis).ChartData.SeriesList(intDataArrayIndex).X.CopyDataIn(dblXArray)
                    ChartAI.ChartGroups(intYAxis).ChartData.SeriesList(intDataArrayIndex).Y.CopyDataIn(dblYArray)
                End If
            Next intDataArrayIndex

            ' Every DO series is in ChartDO group 0.
            intYAxis = 0
            For intDataArrayIndex = 0 To mTrendMemo.TREND_MAX_DOIDX
                If mTrendMemo.gTrendSetting.DOSet(intDataArrayIndex).intSelIdx > 0 Then
                    'DO
                    ChartDO.ChartGroups(intYAxis).ChartData.SeriesList(intDataArrayIndex).X.DataType = m_dblTypeDouble
                    ChartDO.ChartGroups(intYAxis).ChartData.SeriesList(intDataArrayIndex).Y.DataType = m_dblTypeDouble

                    dblXArray = CType(ChartDO.ChartGroups(intYAxis).ChartData.SeriesList(intDataArrayIndex).X.CopyDataOut, Double())
                    dblYArray = CType(ChartDO.ChartGroups(intYAxis).ChartData.SeriesList(intDataArrayIndex).Y.CopyDataOut, Double())
                    If dblXArray Is Nothing Then
                        intOldDataArrayCount = 0
                    Else
                        intOldDataArrayCount = dblXArray.Length
                    End If

                    '昔のデータをXの領域より削除する
                    If intOldDataArrayCount > 0 Then
                        intDataCount = 0
                        'データ数が59,999を超える場合はオーバーフローした分だけのデータをTIMEから削除する
                        For intTimeArrayIndex = 0 To intTempCnt - 1
                            If System.Array.IndexOf(dblXArray, outOldDate(intTimeArrayIndex)) >= 0 Then
                                intDataCount = intDataCount + 1
                            End If
                        Next intTimeArrayIndex
                        If intDataCount > 0 Then
                            'dblXArray,dblYArrayの配列削除
                            System.Array.Copy(dblXArray, intDataCount, dblXArray, 0, intOldDataArrayCount - intDataCount)
                            System.Array.Copy(dblYArray, intDataCount, dblYArray, 0, intOldDataArrayCount - intDataCount)
                            intOldDataArrayCount = intOldDataArrayCount - intDataCount
                        End If
                    End If

                    intDataCount = intOldDataArrayCount + intEIdx - intSIdx
                    'Index分 - 1になっていたバグを修正(SF 2219)
                    System.Array.Resize(dblXArray, intDataCount + 1)
                    System.Array.Resize(dblYArray, intDataCount + 1)

                    intDataCount = 0
                    For intTimeArrayIndex = intSIdx To intEIdx
                        If (mTrendMemo.gTrendInfo.DOData(intDataArrayIndex).decData(intTimeArrayIndex) = mTrendMemo.TREND_NODATA) _
                          Or (mTrendMemo.gTrendInfo.DOData(intDataArrayIndex).decData(intTimeArrayIndex) = mTrendMemo.TREND_NAK) _
                          Or (mTrendMemo.gTrendInfo.DOData(intDataArrayIndex).decData(intTimeArrayIndex) = mTrendMemo.TREND_ERROR) Then
                            If intOldDataArrayCount + intDataCount = 0 Then
                                Continue For
                            Else
                                If dblYArray(intOldDataArrayCount + intDataCount - 1) = mTrendMemo.CHART_HOLE Then
                                    Continue For
                                Else
                                    dblVal = mTrendMemo.CHART_HOLE
                                End If
                            End If
                        Else
                            ' Each DO channel is raised into its own band, 2 units apart. Channel
                            ' 0 adds 13, so values 0 and 1 plot at 13 and 14, while channel 6 adds
                            ' 1, so they plot at 1 and 2.
                            dblVal = mTrendMemo.gTrendInfo.DOData(intDataArrayIndex).decData(intTimeArrayIndex) + ((6 - intDataArrayIndex) * 2) + 1
                        End If

                        dblXArray(intOldDataArrayCount + intDataCount) = dblTimeArray(intTimeArrayIndex - intSIdx)
                        dblYArray(intOldDataArrayCount + intDataCount) = dblVal
                        intDataCount = intDataCount + 1
                    Next intTimeArrayIndex
                    If intDataCount > 0 Then
                        'Index分 - 1になっていたバグを修正(SF 2219)
                        System.Array.Resize(dblXArray, intOldDataArrayCount + intDataCount)
                        System.Array.Resize(dblYArray, intOldDataArrayCount + intDataCount)
                    Else
                        'Index分 - 1になっていたバグを修正(SF 2219)
                        System.Array.Resize(dblXArray, intOldDataArrayCount)
                        System.Array.Resize(dblYArray, intOldDataArrayCount)
                    End If

                    ChartDO.ChartGroups(intYAxis).ChartData.SeriesList(intDataArrayIndex).X.CopyDataIn(dblXArray)
                    ChartDO.ChartGroups(intYAxis).ChartData.SeriesList(intDataArrayIndex).Y.CopyDataIn(dblYArray)
                End If
            Next intDataArrayIndex

        Catch ex As Exception
        End Try

        ' Runs even when an exception stopped the drawing, so the window follows whatever was
        ' written.
        SetTimeAxis()
    End Sub

    ''' <summary>
    ''' Reads the hundreds and above as a count of 60 and the last two digits as units; for example,
    ''' 1230 gives 12 * 60 + 30 = 750. Fix truncates toward zero, so -130 gives -60 - 30 = -90.
    ''' </summary>
    Private Function convTimeData(ByVal intData As Integer) As Integer
        convTimeData = Fix(intData / 100) * 60 + intData Mod 100
    End Function

    ''' <summary>
    ''' Places a TIME-type value on a linear axis whose Min and Max are written in the same packed
    ''' form. The axis ends and the value are unpacked with convTimeData, and the value is then
    ''' scaled back to axis units. For example, axis 0..2400 unpacks to 0..1440, so the rate is 2400
    ''' / 1440; value 1230 unpacks to 750 and plots at 1250.
    ''' </summary>
    Private Function convGdata(ByVal dblTIA As Double, ByVal intYAxisIdx As Integer) As Double
        Dim dblRate As Double
        Dim intGmaxvalue As Integer
        Dim intGminvalue As Integer
        Dim intmaxvalue As Integer
        Dim intminvalue As Integer

        If (intYAxisIdx = mTrendMemo.YAXIS.AXISLEFT) Then
            ' CInt rounds the configured axis limits to whole numbers before unpacking.
            intGminvalue = CInt(mTrendMemo.gTrendSetting.dblYLeftMin)
            intGmaxvalue = CInt(mTrendMemo.gTrendSetting.dblYLeftMax)
        Else
            intGminvalue = CInt(mTrendMemo.gTrendSetting.dblYRightMin)
            intGmaxvalue = CInt(mTrendMemo.gTrendSetting.dblYRightMax)
        End If
        intminvalue = convTimeData(intGminvalue)
        intmaxvalue = convTimeData(intGmaxvalue)
        dblRate = ((intGmaxvalue - intGminvalue) / (intmaxvalue - intminvalue))
        ' The value is rounded with CInt before unpacking, so fractional parts do not reach
        ' convTimeData.
        dblTIA = convTimeData((CInt(dblTIA)))
        convGdata = intGminvalue + ((dblTIA - intminvalue) * dblRate)
    End Function

    ''' <summary>
    ''' Redraws every selected series from buffer index 0 up to intDataIndex in one pass, replacing
    ''' each series instead of appending to it. The same time list goes to ChartAI group 1 series 16
    ''' and ChartDO group 1 series 0.
    ''' </summary>
    Private Sub mDrawGraphUseFileData()
        Dim dblVal As Double
        Dim dblTimeArray() As Double
        Dim dblXArray() As Double
        Dim dblYArray() As Double
        Dim intTimeArrayIndex As Integer
        Dim intDataArrayIndex As Integer
        Dim intDrawDataArrayIndex As Integer

        'X軸のインデックスが負なら抜ける
        If mTrendMemo.gTrendInfo.intDataIndex < 0 Then Exit Sub

        ChartAI.Repaint = False
        ChartDO.Repaint = False

        'データ格納
        ReDim dblTimeArray(mTrendMemo.gTrendInfo.intDataIndex)
        For intTimeArrayIndex = 0 To mTrendMemo.gTrendInfo.intDataIndex
            dblTimeArray(intTimeArrayIndex) = mTrendMemo.gTrendInfo.dteXData(intTimeArrayIndex).ToOADate
        Next intTimeArrayIndex
        ChartAI.ChartGroups(1).ChartData.SeriesList(16).X.CopyDataIn(dblTimeArray)

        For intDataArrayIndex = 0 To mTrendMemo.TREND_MAX_AIIDX
            If mTrendMemo.gTrendSetting.AISet(intDataArrayIndex).intSelIdx > 0 Then
                'AI
                ReDim dblXArray(mTrendMemo.gTrendInfo.intDataIndex)
                ReDim dblYArray(mTrendMemo.gTrendInfo.intDataIndex)

                intDrawDataArrayIndex = 0
                For intTimeArrayIndex = 0 To mTrendMemo.gTrendInfo.intDataIndex
                    If (mTrendMemo.gTrendInfo.AIData(intDataArrayIndex).decData(intTimeArrayIndex) = mTrendMemo.TREND_NODATA) _
                        Or (mTrendMemo.gTrendInfo.AIData(intDataArrayIndex).decData(intTimeArrayIndex) = mTrendMemo.TREND_NAK) _
                        Or (mTrendMemo.gTrendInfo.AIData(intDataArrayIndex).decData(intTimeArrayIndex) = mTrendMemo.TREND_ERROR) Then
                        If intDrawDataArrayIndex = 0 Then
                            Continue For
                        Else
                            If dblYArray(intDrawDataArrayIndex - 1) = mTrendMemo.CHART_HOLE Then
                                Continue For
                            Else
                                dblVal = mTrendMemo.CHART_HOLE
                            End If
                        End If
                    Else
                        dblVal = mTrendMemo.gTrendInfo.AIData(intDataArrayIndex).decData(intTimeArrayIndex)
                        If mTrendMemo.gTrendSetting.AISet(intDataArrayIndex).intType = mTrendMemo.TREND_TYPE_TIME Then
                            dblVal = convGdata(dblVal, mTrendMemo.gTrendSetting.AISet(intDataArrayIndex).intYAxis)
                        End If

                        'グラフ表示範囲を超える集録データをマシン限界値に収まる範囲まで変換する
                        If dblVal < mTrendMemo.TREND_AXISMIN Then dblVal = mTrendMemo.TREND_AXISMIN
                        If dblVal > mTrendMemo.TREND_AXISMAX Then dblVal = mTrendMemo.TREND_AXISMAX
                    End If

                    dblXArray(intDrawDataArrayIndex) = dblTimeArray(intTimeArrayIndex)
                    dblYArray(intDrawDataArrayIndex) = dblVal
                    intDrawDataArrayIndex = intDrawDataArrayIndex + 1
                Next intTimeArrayIndex
                ' A series with no point written is left untouched here, so it keeps any earlier
                ' data unless mClearChartGraph ran first.
                If intDrawDataArrayIndex > 0 Then
                    ReDim Preserve dblXArray(intDrawDataArrayIndex - 1)
                    ReDim Preserve dblYArray(intDrawDataArrayIndex - 1)
                    ChartAI.ChartGroups(mTrendMemo.gTrendSetting.AISet(intDataArrayIndex).intYAxis).ChartData.SeriesList(intDataArrayIndex).X.CopyDataIn(dblXArray)
                    ChartAI.ChartGroups(mTrendMemo.gTrendSetting.AISet(intDataArrayIndex).intYAxis).ChartData.SeriesList(intDataArrayIndex).Y.CopyDataIn(dblYArray)
                    ' DoEvents lets the window process messages between series during a long load.
                    System.Windows.Forms.Application.DoEvents()
                End If
            End If
        Next intDataArrayIndex

        ChartDO.ChartGroups(1).ChartData.SeriesList(0).X.CopyDataIn(dblTimeArray)

        For intDataArrayIndex = 0 To mTrendMemo.TREND_MAX_DOIDX
            'DO
            If mTrendMemo.gTrendSetting.DOSet(intDataArrayIndex).intSelIdx > 0 Then
                ReDim dblXArray(mTrendMemo.gTrendInfo.intDataIndex)
                ReDim dblYArray(mTrendMemo.gTrendInfo.intDataIndex)

                intDrawDataArrayIndex = 0
                For intTimeArrayIndex = 0 To mTrendMemo.gTrendInfo.intDataIndex
                    If (mTrendMemo.gTrendInfo.DOData(intDataArrayIndex).decData(intTimeArrayIndex) = mTrendMemo.TREND_NODATA) _
                        Or (mTrendMemo.gTrendInfo.DOData(intDataArrayIndex).decData(intTimeArrayIndex) = mTrendMemo.TREND_NAK) _
                        Or (mTrendMemo.gTrendInfo.DOData(intDataArrayIndex).decData(intTimeArrayIndex) = mTrendMemo.TREND_ERROR) Then
                        If intDrawDataArrayIndex = 0 Then
                            Continue For
                        Else
                            If dblYArray(intDrawDataArrayIndex - 1) = mTrendMemo.CHART_HOLE Then
                                Continue For
                            Else
                                dblVal = mTrendMemo.CHART_HOLE
                            End If
                        End If
                    Else
                        ' The same band offset as in mDrawMultiData keeps real-time and file
                        ' drawings at identical heights.
                        dblVal = mTrendMemo.gTrendInfo.DOData(intDataArrayIndex).decData(intTimeArrayIndex) + ((6 - intDataArrayIndex) * 2) + 1
                    End If
                    dblXArray(intDrawDataArrayIndex) = dblTimeArray(intTimeArrayIndex)
                    dblYArray(intDrawDataArrayIndex) = dblVal
                    intDrawDataArrayIndex = intDrawDataArrayIndex + 1
                Next intTimeArrayIndex
                If intDrawDataArrayIndex > 0 Then
                    ReDim Preserve dblXArray(intDrawDataArrayIndex - 1)
                    ReDim Preserve dblYArray(intDrawDataArrayIndex - 1)
                    ChartDO.ChartGroups(0).ChartData.SeriesList(intDataArrayIndex).X.CopyDataIn(dblXArray)
                    ChartDO.ChartGroups(0).ChartData.SeriesList(intDataArrayIndex).Y.CopyDataIn(dblYArray)
                    System.Windows.Forms.Application.DoEvents()
                End If
            End If
        Next intDataArrayIndex

        '開始終了をXタイトルに入れる
        SetTimeAxisTitle()

        ' In Auto mode with trending off, the width is the whole span, so the loaded data fits the
        ' window.
        SetTimeAxis()

        ChartAI.Repaint = True
        ChartDO.Repaint = True
    End Sub

    ''' <summary>
    ''' Each tick appends new samples through mRealTimeDrawGraph, after first adjusting the timer
    ''' interval.
    ''' </summary>
    Private Sub tmrDraw_Tick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles tmrDraw.Tick
        'タイマーの設定
        If blnInitialize Then
            blnInitialize = False

            ' On the first tick the timer is stopped unless monitoring has already started, the
            ' interval is reset to 1 s and the chart layout is adjusted.
            tmrDraw.Enabled = mTrendMemo.gTrendInfo.blnTrend
            tmrDraw.Interval = 1000

            mAdjustChart()
        End If

        ' An interval under 1 s becomes the period in milliseconds; for example, intCircle 2 gives
        ' 2000. An interval under 5 s is raised to 5000 once intDataIndex passes 30000 or the
        ' buffer has wrapped, so large series are redrawn less often.
        If tmrDraw.Interval < 1000 Then
            tmrDraw.Interval = mTrendMemo.gTrendSetting.intCircle * 1000
        ElseIf tmrDraw.Interval < 5000 And (mTrendMemo.gTrendInfo.intDataIndex > 30000 Or mTrendMemo.gTrendInfo.blnDataOverMax = True) Then
            tmrDraw.Interval = 5000
        End If

        mRealTimeDrawGraph()
    End Sub

#Region "'メニューの処理"
#Region "終了の処理"
    Private Sub mnuEnd_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuEnd.Click
        Close()
    End Sub
#End Region

#Region "モニタ用の処理"
    'モニタオープンの処理
    Private Sub mnuMonitorOpen_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btnRead.Click, mnuMonitorOpen.Click
        ' Lets the user pick a file and, when TrendData_LoadFile returns 1, replaces the charts
        ' with its data. Toolbar and menu are disabled meanwhile, which also blocks re-entry
        ' through them while DoEvents runs in mDrawGraphUseFileData.
        dlgOpen.InitialDirectory = System.Environment.CurrentDirectory
        dlgOpen.Filter = "All files (*.*)|*.*|Text Documents (*.CSV)|*.CSV"
        ' FilterIndex is 1-based, so 2 selects the CSV filter.
        dlgOpen.FilterIndex = 2
        dlgOpen.FileName = ""
        dlgOpen.RestoreDirectory = True

        If dlgOpen.ShowDialog() = Windows.Forms.DialogResult.OK Then
            pnlToolBar.Enabled = False
            mnuBase.Enabled = False

            If mTrendMemo.TrendData_LoadFile(dlgOpen.FileName) = 1 Then
                ' Only the part after the last folder separator is kept for the title.
                mTrendMemo.gTrendInfo.StrFileName = IO.Path.GetFileName(dlgOpen.FileName)
                mTrendMemo.SetParamDPValue()
                ' Clearing first removes series that the file does not select, since
                ' mDrawGraphUseFileData only overwrites selected ones.
                mClearChartGraph()
                SetDisplayParameter()
                ' UNDO resets the value axes and the start time and clears mblnGraphRateFlag, so
                ' the SetTimeAxis call at the end of drawing fits the loaded data.
                Call mChangeGraph(GRAPH_TYPE_IDX.UNDO)
                ' Setting the draw index past the loaded data keeps mRealTimeDrawGraph from
                ' appending the same samples again.
                mTrendMemo.gTrendInfo.intRealTimeDrawIndex = mTrendMemo.gTrendInfo.intDataIndex + 1
                mDrawGraphUseFileData()
            End If
            ' Controls are re-enabled whether or not the load succeeded.
            pnlToolBar.Enabled = True
            mnuBase.Enabled = True
        End If

    End Sub
    'モニタセーブの処理
    Private Sub mnuMonitorSave_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btnWrite.Click, mnuMonitorSave.Click
        mDataFileSaveProcess()
    End Sub

    ''' <summary>
    ''' Asks for a file name and saves the trend data there; returns True after saving and False
    ''' when the dialog is cancelled.
    ''' </summary>
    Private Function mDataFileSaveProcess() As Boolean
        dlgSave.InitialDirectory = System.Environment.CurrentDirectory
        dlgSave.Filter = "All files (*.*)|*.*|Text Documents (*.CSV)|*.CSV"
        dlgSave.FilterIndex = 2
        dlgSave.RestoreDirectory = True

        If dlgSave.ShowDialog() = Windows.Forms.DialogResult.OK Then
            '2重登録の抑制要求のため、ここでTREND終了時刻を設定
            If mTrendMemo.gTrendInfo.blnTrend = True Then mTrendMemo.gTrendInfo.dteTrendEnd = Format(Now, "yyyy/MM/dd HH:mm:ss")

            mTrendMemo.TrendData_SaveFile(dlgSave.FileName)

            ' Storing the name makes SetTimeAxisTitle append it to the caption.
            mTrendMemo.gTrendInfo.StrFileName = IO.Path.GetFileName(dlgSave.FileName)
            '開始終了のタイトルを付ける処理(リアルタイムの終了時に行う処理と同じ)
            SetTimeAxisTitle()

            'リアルタイムTREND表示中ではない
            If mTrendMemo.gTrendInfo.blnTrend = False Then
                ' blnSaveFile is set only for a save made while real-time trending is off.
                blnSaveFile = True
            End If
            Return True
        End If

        Return False
    End Function

#End Region
#End Region

End Class
