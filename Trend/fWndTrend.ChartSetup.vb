' Builds and refreshes the form's two trend charts: an AI chart with two chart groups, one per Y
' axis, and a DO chart. InitilizeChart creates one empty series per AI slot in each AI group and
' one per DO slot. It also fixes axis styles, mouse zoom and pan, and a zero-width time axis.
' SetDisplayParameter copies mTrendMemo.gTrendSetting into the text boxes, check boxes and charts,
' indexing those series by slot, so they must already exist; it ends with SetAIYAxisUnitMajor and
' mAdjustChart, which line the two plot areas up. mGetTrendSendCmd and mGetTrendSendParameter
' flatten the same settings into arrays with AI slots first and DO slots after, and mGetPrintImage
' copies the form's pixels into bitmapImage.
Partial Public Class fWndTrend
    Inherits System.Windows.Forms.Form


#Region "Private Method"
    Private Sub InitilizeChart()
        ''AI , DO Chart Area Part
        Dim intIdx As Integer
        Dim blnBoxed As Boolean

        blnBoxed = True
        ChartAI.ChartArea.PlotArea.Boxed = blnBoxed
        ChartDO.ChartArea.PlotArea.Boxed = blnBoxed

        ''Initial Chart Data 
        ChartAI.ChartGroups(0).ChartData.SeriesList.Clear()
        ' Clearing every series list first means a repeated call rebuilds the series instead of
        ' appending duplicates, and any plotted data is dropped.
        ChartAI.ChartGroups(1).ChartData.SeriesList.Clear()
        ChartDO.ChartGroups(0).ChartData.SeriesList.Clear()

        ' Points whose value equals CHART_HOLE are treated by the chart as gaps, so the same
        ' marker value is set on every group that holds slot data.
        ChartAI.ChartGroups(0).ChartData.Hole = mTrendMemo.CHART_HOLE
        ChartAI.ChartGroups(1).ChartData.Hole = mTrendMemo.CHART_HOLE
        ChartDO.ChartGroups(0).ChartData.Hole = mTrendMemo.CHART_HOLE


        ' The bound is inclusive, so each AI group gets TREND_MAX_AIIDX + 1 series (a maximum of 7
        ' gives indexes 0 to 7), and index intIdx names the same channel in group 0 and group 1.
        ' Both copies take the slot's colour, so the line looks the same whichever group holds the
        ' data.
        For intIdx = 0 To mTrendMemo.TREND_MAX_AIIDX
            Dim SeriesAI As New C1.Win.C1Chart.ChartDataSeries
            With SeriesAI
                .LineStyle.Pattern = 0 'C1.Win.C1Chart.LinePatternEnum.Solid
                .LineStyle.Thickness = CHART_LINE.LineSize
                .LineStyle.Color = mTrendMemo.gTrendSetting.AISet(intIdx).objColor
                .SymbolStyle.Shape = 0 'C1.Win.C1Chart.SymbolShapeEnum.None
                .SymbolStyle.Size = CHART_LINE.SymbolSize
                .SymbolStyle.Color = mTrendMemo.gTrendSetting.AISet(intIdx).objColor
                .SymbolStyle.OutlineColor = mTrendMemo.gTrendSetting.AISet(intIdx).objColor
                .PlotFilterMethod = 0
                ChartAI.ChartGroups(0).ChartData.SeriesList.Add(SeriesAI)
            End With

            Dim SeriesAI1 As New C1.Win.C1Chart.ChartDataSeries
            With SeriesAI1
                .LineStyle.Pattern = 0 'C1.Win.C1Chart.LinePatternEnum.Solid
                .LineStyle.Thickness = CHART_LINE.LineSize
                .LineStyle.Color = mTrendMemo.gTrendSetting.AISet(intIdx).objColor
                .SymbolStyle.Shape = 0 'C1.Win.C1Chart.SymbolShapeEnum.None
                .SymbolStyle.Size = CHART_LINE.SymbolSize
                .SymbolStyle.Color = mTrendMemo.gTrendSetting.AISet(intIdx).objColor
                .SymbolStyle.OutlineColor = mTrendMemo.gTrendSetting.AISet(intIdx).objColor
                .PlotFilterMethod = 0
                ChartAI.ChartGroups(1).ChartData.SeriesList.Add(SeriesAI1)
            End With
        Next


        ' DO series go only into group 0 of ChartDO, one per slot from 0 to TREND_MAX_DOIDX.
        For intIdx = 0 To mTrendMemo.TREND_MAX_DOIDX
            Dim SeriesDO As New C1.Win.C1Chart.ChartDataSeries
            With SeriesDO
                .LineStyle.Pattern = 0 'C1.Win.C1Chart.LinePatternEnum.Solid
                .LineStyle.Thickness = CHART_LINE.LineSize
                .LineStyle.Color = mTrendMemo.gTrendSetting.DOSet(intIdx).objColor
                .SymbolStyle.Shape = 0 'C1.Win.C1Chart.SymbolShapeEnum.None
                .SymbolStyle.Size = CHART_LINE.SymbolSize
                .SymbolStyle.Color = mTrendMemo.gTrendSetting.DOSet(intIdx).objColor
                .SymbolStyle.OutlineColor = mTrendMemo.gTrendSetting.DOSet(intIdx).objColor
                .PlotFilterMethod = 0
                ChartDO.ChartGroups(0).ChartData.SeriesList.Add(SeriesDO)
            End With
        Next

        ''''Add Special Line
        '''' Set up Two Special data series.
        Dim SeriesLineAI As New C1.Win.C1Chart.ChartDataSeries
        ' This extra series has no line pattern and no symbol. Adding it after the per-slot loop
        ' places it at index TREND_MAX_AIIDX + 1, leaving the slot indexes used elsewhere
        ' unchanged.
        With SeriesLineAI
            ''''Color is Chart Background Color
            .LineStyle.Pattern = C1.Win.C1Chart.LinePatternEnum.None
            .LineStyle.Color = ChartAI.BackColor
            .SymbolStyle.Shape = 0
        End With
        ChartAI.ChartGroups(1).ChartData.SeriesList.Add(SeriesLineAI)

        Dim SeriesLineDO As New C1.Win.C1Chart.ChartDataSeries
        With SeriesLineDO
            ''''Color is Chart Background Color 
            .LineStyle.Pattern = C1.Win.C1Chart.LinePatternEnum.None
            .LineStyle.Color = ChartAI.BackColor
            .SymbolStyle.Shape = 0
        End With
        ' Group 1 of ChartDO holds only this one series; DO slot data is only ever addressed in
        ' group 0.
        ChartDO.ChartGroups(1).ChartData.SeriesList.Add(SeriesLineDO)

        ''Set DO Chart Area
        ChartDO.ChartArea.Margins.Left = 12
        ' Both DO margins are overwritten by mAdjustChart each time SetDisplayParameter runs.
        ChartDO.ChartArea.Margins.Right = 12

        ''''Set AI Chart Group Zoom Control Part
        ChartAI.Interaction.Enabled = True

        ''''Set Actions for Mouse drag to ....
        ChartAI.Interaction.Actions("Scale").Axis = C1.Win.C1Chart.AxisFlagEnum.AxesAll
        ' On the AI chart, Alt with a left drag scales every axis and Shift with a left drag
        ' translates every axis.
        ChartAI.Interaction.Actions("Scale").Modifier = Keys.Alt
        ChartAI.Interaction.Actions("Scale").MouseButton = MouseButtons.Left

        ChartAI.Interaction.Actions("Translate").Axis = C1.Win.C1Chart.AxisFlagEnum.AxesAll
        ChartAI.Interaction.Actions("Translate").Modifier = Keys.Shift
        ChartAI.Interaction.Actions("Translate").MouseButton = MouseButtons.Left

        ''''Set DO Chart Group Zoom Control Part
        ChartDO.Interaction.Enabled = True

        ''''Set Actions for Mouse drag to ....
        ChartDO.Interaction.Actions("Scale").Axis = C1.Win.C1Chart.AxisFlagEnum.AxisX
        ' The DO chart limits scale and translate to the X axis, so its fixed Y rows of labels
        ' stay in place while time is zoomed or panned.
        ChartDO.Interaction.Actions("Scale").Modifier = Keys.Alt
        ChartDO.Interaction.Actions("Scale").MouseButton = MouseButtons.Left

        ChartDO.Interaction.Actions("Translate").Axis = C1.Win.C1Chart.AxisFlagEnum.AxisX
        ChartDO.Interaction.Actions("Translate").Modifier = Keys.Shift
        ChartDO.Interaction.Actions("Translate").MouseButton = MouseButtons.Left


        ''''AI Chart Part
        With ChartAI.ChartArea.AxisY
            ' Both AI Y axes draw labels from ValueLabels rather than automatic ticks;
            ' SetAIYAxisUnitMajor later fills those labels. The fixed ranges set here, 0 to 1000
            ' and 0 to 100, are only starting values that SetDisplayParameter replaces from the
            ' settings.
            .TickLabels = C1.Win.C1Chart.TickLabelsEnum.NextToAxis
            .AnnoFormat = C1.Win.C1Chart.FormatEnum.NumericGeneral
            .AnnoMethod = C1.Win.C1Chart.AnnotationMethodEnum.ValueLabels
            .Text = ""
            .ForeColor = Drawing.Color.Black
            .TickMajor = C1.Win.C1Chart.TickMarksEnum.None
            .TickMinor = C1.Win.C1Chart.TickMarksEnum.None
            .AutoMax = False
            .AutoMin = False
            .AutoMajor = False
            .AutoMinor = False
            .Thickness = 1
            .Max = 1000
            .Min = 0
        End With
        With ChartAI.ChartArea.AxisY2
            .TickLabels = C1.Win.C1Chart.TickLabelsEnum.NextToAxis
            .AnnoFormat = C1.Win.C1Chart.FormatEnum.NumericGeneral
            .AnnoMethod = C1.Win.C1Chart.AnnotationMethodEnum.ValueLabels
            .Text = ""
            .ForeColor = Drawing.Color.Black
            .TickMajor = C1.Win.C1Chart.TickMarksEnum.None
            .TickMinor = C1.Win.C1Chart.TickMarksEnum.None
            .AutoMax = False
            .AutoMin = False
            .AutoMajor = False
            .AutoMinor = False
            .Thickness = 1
            .Max = 100
            .Min = 0
        End With

        '''DO Chart Part
        With ChartDO.ChartArea.AxisY
            ' The DO axes span 0 to 14.2 while SetDisplayParameter places slot labels at 13, 11, 9
            ' and so on. The topmost label at 13 therefore sits inside the range, and each slot
            ' gets a band 2 units tall.
            .TickLabels = C1.Win.C1Chart.TickLabelsEnum.NextToAxis
            .AnnoFormat = C1.Win.C1Chart.FormatEnum.NumericGeneral
            .AnnoMethod = C1.Win.C1Chart.AnnotationMethodEnum.ValueLabels
            .Text = ""
            .ForeColor = Drawing.Color.Black
            .TickMajor = C1.Win.C1Chart.TickMarksEnum.None
            .TickMinor = C1.Win.C1Chart.TickMarksEnum.None
            .AutoMax = False
            .AutoMin = False
            .AutoMajor = True
            .AutoMinor = False
            .UnitMajor = 2
            .Thickness = 1
            .Max = 14.2
            .Min = 0
        End With
        With ChartDO.ChartArea.AxisY2
            .TickLabels = C1.Win.C1Chart.TickLabelsEnum.NextToAxis
            .AnnoFormat = C1.Win.C1Chart.FormatEnum.NumericGeneral
            .AnnoMethod = C1.Win.C1Chart.AnnotationMethodEnum.ValueLabels
            .Text = ""
            .ForeColor = Drawing.Color.Black
            .TickMajor = C1.Win.C1Chart.TickMarksEnum.None
            .TickMinor = C1.Win.C1Chart.TickMarksEnum.None
            .AutoMax = False
            .AutoMin = False
            .AutoMajor = False
            .AutoMinor = False
            .UnitMajor = 2
            .Thickness = 1
            .Max = 14.2
            .Min = 0
        End With

        '' Common part
        With ChartAI.ChartArea.AxisX
            ' X values are OLE Automation dates (days as the whole part, time of day as the
            ' fraction, so one second is 1/86400). They are shown with the H:mm:ss pattern. Max,
            ' Min and Origin all start at the same instant, so the axis begins with zero span at
            ' the moment this runs.
            .AnnoFormat = C1.Win.C1Chart.FormatEnum.DateManual
            .AnnoFormatString = "H:mm:ss"
            .TickLabels = C1.Win.C1Chart.TickLabelsEnum.NextToAxis
            .Compass = C1.Win.C1Chart.CompassEnum.South
            .Text = ""
            .Alignment = Drawing.StringAlignment.Near
            .ForeColor = Drawing.Color.Black
            .TickMajor = C1.Win.C1Chart.TickMarksEnum.None
            .TickMinor = C1.Win.C1Chart.TickMarksEnum.None
            .AutoMax = False
            .AutoMin = False
            .AutoMajor = True
            .AutoMinor = False
            .Thickness = 1
            .Max = Now.ToOADate
            .Min = .Max
            .Origin = .Min
        End With
        With ChartDO.ChartArea.AxisX
            .AnnoFormat = C1.Win.C1Chart.FormatEnum.DateManual
            .AnnoFormatString = "H:mm:ss"
            .TickLabels = C1.Win.C1Chart.TickLabelsEnum.NextToAxis
            .Compass = C1.Win.C1Chart.CompassEnum.South
            .Text = ""
            .ForeColor = Drawing.Color.Black
            .TickMajor = C1.Win.C1Chart.TickMarksEnum.None
            .TickMinor = C1.Win.C1Chart.TickMarksEnum.None
            .AutoMax = False
            .AutoMin = False
            .AutoMajor = True
            .AutoMinor = False
            .Thickness = 1
            .Max = Now.ToOADate
            .Min = .Max
            .Origin = .Min
        End With

        ' The DO plot area copies the AI plot area's width so both time axes have the same length,
        ' with a fixed height of 168. The X position is derived from the AI chart area's X minus
        ' the AI control's X.
        ChartDO.ChartArea.Size = New Size(ChartAI.ChartArea.Size.Width, 168)
        ChartDO.ChartArea.Location = New Point(ChartAI.ChartArea.Location.X - ChartAI.Location.X, ChartDO.ChartArea.Location.Y)

    End Sub
    ''' <summary>
    ''' Pushes gTrendSetting and gTrendInfo into the form. It relabels the check boxes, moves AI
    ''' data between groups when a slot's Y axis changed, applies colours and Y ranges, rebuilds the
    ''' DO row labels and finally realigns the plot areas.
    ''' </summary>
    Private Sub SetDisplayParameter()
        Dim intIdx As Integer

        txtAdr.Text = mTrendMemo.gTrendSetting.intMonitorAdr
        txtPA.Text = mTrendMemo.gTrendInfo.intMonitorPANo
        txtSTP.Text = mTrendMemo.gTrendInfo.intMonitorStepNo
        ' The stored intCircle value is shown multiplied by 1000; for example, 2 is displayed as
        ' 2000.
        txtPeriod.Text = mTrendMemo.gTrendSetting.intCircle * 1000

        ''Set an AI AND DO Status
        For intIdx = 0 To mTrendMemo.TREND_MAX_AIIDX
            mpicBoxAI(intIdx).BackColor = mTrendMemo.gTrendSetting.AISet(intIdx).objColor
            mchkAI(intIdx).Text = mTrendMemo.gTrendSetting.AISet(intIdx).strTitle
            ' An intSelIdx of 0 marks an unassigned slot, which is shown unchecked and cannot be
            ' ticked. An assigned slot gets text like "Temp : 12 ( L )": title, address, then L or
            ' R for its Y axis.
            If mTrendMemo.gTrendSetting.AISet(intIdx).intSelIdx = 0 Then
                mchkAI(intIdx).Checked = False
                mchkAI(intIdx).Enabled = False
            Else
                mchkAI(intIdx).Enabled = True
                mchkAI(intIdx).Checked = mTrendMemo.gTrendSetting.AISet(intIdx).blnCheck
                mchkAI(intIdx).Text = mchkAI(intIdx).Text & " : " & mTrendMemo.gTrendSetting.AISet(intIdx).intAdr
                If mTrendMemo.gTrendSetting.AISet(intIdx).intYAxis = mTrendMemo.YAXIS.AXISLEFT Then
                    mchkAI(intIdx).Text = mchkAI(intIdx).Text & " ( L )"
                Else
                    mchkAI(intIdx).Text = mchkAI(intIdx).Text & " ( R )"
                End If
            End If
        Next intIdx
        ''For Diagnosis // DO

        For intIdx = 0 To mTrendMemo.TREND_MAX_DOIDX
            ' DO check boxes follow the same assigned/unassigned rule, but their text carries no
            ' axis suffix.
            mpicBoxDO(intIdx).BackColor = mTrendMemo.gTrendSetting.DOSet(intIdx).objColor
            mchkDO(intIdx).Text = mTrendMemo.gTrendSetting.DOSet(intIdx).strTitle
            If mTrendMemo.gTrendSetting.DOSet(intIdx).intSelIdx = 0 Then
                mchkDO(intIdx).Checked = False
                mchkDO(intIdx).Enabled = False
            Else
                mchkDO(intIdx).Enabled = True
                mchkDO(intIdx).Checked = mTrendMemo.gTrendSetting.DOSet(intIdx).blnCheck
                mchkDO(intIdx).Text = mchkDO(intIdx).Text & " : " & mTrendMemo.gTrendSetting.DOSet(intIdx).intAdr
            End If
        Next intIdx

        ChartAI.ChartArea.PlotArea.BackColor = mTrendMemo.gTrendSetting.objAIBackColor
        ChartDO.ChartArea.PlotArea.BackColor = mTrendMemo.gTrendSetting.objDOBackColor

        ''Check Y Axis Swapped Index
        For intIdx = 0 To mTrendMemo.TREND_MAX_AIIDX
            ' Group 0 holds left-axis data and group 1 holds right-axis data for the same slot
            ' index. When a slot's axis setting no longer matches the group holding its points,
            ' the X and Y arrays are copied across and the old group is cleared. Empty series (Y
            ' length 0) and unassigned slots are left alone.
            If mTrendMemo.gTrendSetting.AISet(intIdx).intSelIdx > 0 Then
                ''Left Axis // From Right Axis Data Swap
                If ChartAI.ChartGroups(0).ChartData.SeriesList.Item(intIdx).Y.Length > 0 And mTrendMemo.gTrendSetting.AISet(intIdx).intYAxis = mTrendMemo.YAXIS.AXISRIGHT Then
                    ' After this move group 0 is empty, and the next test needs AXISLEFT, so a
                    ' single pass can move the data only one way.
                    ChartAI.ChartGroups(1).ChartData.SeriesList.Item(intIdx).X.CopyDataIn(ChartAI.ChartGroups(0).ChartData.SeriesList.Item(intIdx).X.CopyDataOut)
                    ChartAI.ChartGroups(1).ChartData.SeriesList.Item(intIdx).Y.CopyDataIn(ChartAI.ChartGroups(0).ChartData.SeriesList.Item(intIdx).Y.CopyDataOut)
                    ChartAI.ChartGroups(0).ChartData.SeriesList.Item(intIdx).X.Clear()
                    ChartAI.ChartGroups(0).ChartData.SeriesList.Item(intIdx).Y.Clear()

                End If
                ''Right Axis  // From Left Axis Data Swap
                If ChartAI.ChartGroups(1).ChartData.SeriesList.Item(intIdx).Y.Length > 0 And mTrendMemo.gTrendSetting.AISet(intIdx).intYAxis = mTrendMemo.YAXIS.AXISLEFT Then
                    ChartAI.ChartGroups(0).ChartData.SeriesList.Item(intIdx).X.CopyDataIn(ChartAI.ChartGroups(1).ChartData.SeriesList.Item(intIdx).X.CopyDataOut)
                    ChartAI.ChartGroups(0).ChartData.SeriesList.Item(intIdx).Y.CopyDataIn(ChartAI.ChartGroups(1).ChartData.SeriesList.Item(intIdx).Y.CopyDataOut)
                    ChartAI.ChartGroups(1).ChartData.SeriesList.Item(intIdx).X.Clear()
                    ChartAI.ChartGroups(1).ChartData.SeriesList.Item(intIdx).Y.Clear()
                End If
                ''Line Color Change
                If ChartAI.ChartGroups(0).ChartData.SeriesList.Item(intIdx).LineStyle.Color <> mTrendMemo.gTrendSetting.AISet(intIdx).objColor Then
                    ' The group 0 line colour is the reference; when it differs from the setting,
                    ' line and symbol colours are rewritten in both groups so either copy draws
                    ' alike.
                    ChartAI.ChartGroups(0).ChartData.SeriesList.Item(intIdx).LineStyle.Color = mTrendMemo.gTrendSetting.AISet(intIdx).objColor
                    ChartAI.ChartGroups(1).ChartData.SeriesList.Item(intIdx).LineStyle.Color = mTrendMemo.gTrendSetting.AISet(intIdx).objColor
                    ''Point Color Change 
                    ChartAI.ChartGroups(0).ChartData.SeriesList.Item(intIdx).SymbolStyle.Color = mTrendMemo.gTrendSetting.AISet(intIdx).objColor
                    ChartAI.ChartGroups(0).ChartData.SeriesList.Item(intIdx).SymbolStyle.OutlineColor = mTrendMemo.gTrendSetting.AISet(intIdx).objColor
                    ChartAI.ChartGroups(1).ChartData.SeriesList.Item(intIdx).SymbolStyle.Color = mTrendMemo.gTrendSetting.AISet(intIdx).objColor
                    ChartAI.ChartGroups(1).ChartData.SeriesList.Item(intIdx).SymbolStyle.OutlineColor = mTrendMemo.gTrendSetting.AISet(intIdx).objColor
                End If

            End If
        Next intIdx

        For intIdx = 0 To mTrendMemo.TREND_MAX_DOIDX
            If mTrendMemo.gTrendSetting.DOSet(intIdx).intSelIdx > 0 Then
                ' The DO colour is rewritten only when the group 0 line colour differs from the
                ' slot setting; line and symbol colours change together.
                If ChartDO.ChartGroups(0).ChartData.SeriesList.Item(intIdx).LineStyle.Color <> mTrendMemo.gTrendSetting.DOSet(intIdx).objColor Then
                    ChartDO.ChartGroups(0).ChartData.SeriesList.Item(intIdx).LineStyle.Color = mTrendMemo.gTrendSetting.DOSet(intIdx).objColor
                    ChartDO.ChartGroups(0).ChartData.SeriesList.Item(intIdx).SymbolStyle.Color = mTrendMemo.gTrendSetting.DOSet(intIdx).objColor
                    ChartDO.ChartGroups(0).ChartData.SeriesList.Item(intIdx).SymbolStyle.OutlineColor = mTrendMemo.gTrendSetting.DOSet(intIdx).objColor
                End If
            End If
        Next intIdx

        'Check Y Axis Setting Process
        With ChartAI.ChartArea.AxisY
            ' An empty or whitespace title is adjusted later by mAdjustChart.
            .Text = mTrendMemo.gTrendSetting.strYLeftTitle
            ' Equal Max and Min in the settings (for example, both 0) switch the axis to automatic
            ' scaling; any other pair fixes the range. SetAIYAxisUnitMajor then clamps the range
            ' and rebuilds the labels either way.
            If mTrendMemo.gTrendSetting.dblYLeftMax = mTrendMemo.gTrendSetting.dblYLeftMin Then
                .AutoMax = True
                .AutoMin = True
            Else
                .AutoMax = False
                .AutoMin = False
                .Max = mTrendMemo.gTrendSetting.dblYLeftMax
                .Min = mTrendMemo.gTrendSetting.dblYLeftMin
            End If
        End With
        SetAIYAxisUnitMajor(mTrendMemo.YAXIS.AXISLEFT)

        With ChartAI.ChartArea.AxisY2
            .Text = mTrendMemo.gTrendSetting.strYRightTitle
            If mTrendMemo.gTrendSetting.dblYRightMax = mTrendMemo.gTrendSetting.dblYRightMin Then
                .AutoMax = True
                .AutoMin = True
            Else
                .AutoMax = False
                .AutoMin = False
                .Max = mTrendMemo.gTrendSetting.dblYRightMax
                .Min = mTrendMemo.gTrendSetting.dblYRightMin
            End If
        End With
        SetAIYAxisUnitMajor(mTrendMemo.YAXIS.AXISRIGHT)

        ' ComboBox.SelectedIndex throws if the stored index is outside the list, so the saved
        ' indexes must match the combo contents.
        cboXInterval.SelectedIndex = mTrendMemo.gTrendSetting.intXRangeIdx
        dteDate.Value = mTrendMemo.gTrendSetting.dteXStartDate
        cboHour.SelectedIndex = mTrendMemo.gTrendSetting.intXStartHourIdx
        cboMin.SelectedIndex = mTrendMemo.gTrendSetting.intXStartMinIdx

        Dim atmpAxisY, atmpAxisY2 As C1.Win.C1Chart.Axis
        atmpAxisY = ChartDO.ChartArea.AxisY
        atmpAxisY2 = ChartDO.ChartArea.AxisY2

        ' Both DO Y axes are relabelled from scratch with identical labels.
        atmpAxisY.ValueLabels.Clear()
        atmpAxisY2.ValueLabels.Clear()

        For intIdx = 0 To mTrendMemo.TREND_MAX_DOIDX
            If mTrendMemo.gTrendSetting.DOSet(intIdx).intSelIdx <> 0 Then
                ' Each assigned slot is labelled at 13 - 2 × index: slot 0 at 13, slot 1 at 11,
                ' slot 6 at 1. Unassigned slots leave their row unlabelled.
                atmpAxisY.ValueLabels.Add(13 - (intIdx * 2), mTrendMemo.gTrendSetting.DOSet(intIdx).strTitle)
                atmpAxisY2.ValueLabels.Add(13 - (intIdx * 2), mTrendMemo.gTrendSetting.DOSet(intIdx).strTitle)
            End If

        Next intIdx
        ' When no DO slot is assigned, slot 0's title is still placed at 13, so the axes never end
        ' with zero labels for mAdjustChart to measure.
        If atmpAxisY.ValueLabels.Count = 0 Then
            atmpAxisY.ValueLabels.Add(13, mTrendMemo.gTrendSetting.DOSet(0).strTitle)
            atmpAxisY2.ValueLabels.Add(13, mTrendMemo.gTrendSetting.DOSet(0).strTitle)
        End If
        ChartDO.Refresh()
        ' mAdjustChart measures the label rectangles and titles set above, so it runs last.
        mAdjustChart()
    End Sub
    ''' <summary>
    ''' Fills strCmd with one entry per slot, AI slots at indexes 0 to TREND_MAX_AIIDX and DO slot k
    ''' at TREND_MAX_AIIDX + 1 + k. Only assigned and checked slots get a command, looked up in
    ''' gstrAICmd or gstrDOCmd by intSelIdx; every other entry is "". Returns False and shrinks
    ''' strCmd to a single empty element when no slot qualifies.
    ''' </summary>
    Private Function mGetTrendSendCmd(ByRef strCmd() As String) As Boolean
        Dim intICnt, intDCnt As Integer
        Dim intIdx As Integer

        ' ReDim without Preserve discards whatever the caller passed in. With maximums of 7 and 3
        ' the array has 12 entries, 0 to 11, and DO slot 0 lands at 8.
        ReDim strCmd(0 To mTrendMemo.TREND_MAX_AIIDX + mTrendMemo.TREND_MAX_DOIDX + 1)

        intICnt = 0
        For intIdx = 0 To mTrendMemo.TREND_MAX_AIIDX
            If mTrendMemo.gTrendSetting.AISet(intIdx).intSelIdx > 0 And mTrendMemo.gTrendSetting.AISet(intIdx).blnCheck = True Then
                strCmd(intIdx) = mTrendMemo.gstrAICmd(mTrendMemo.gTrendSetting.AISet(intIdx).intSelIdx)
                intICnt = intICnt + 1
            Else
                strCmd(intIdx) = ""
            End If
        Next intIdx

        intDCnt = 0
        For intIdx = 0 To mTrendMemo.TREND_MAX_DOIDX
            If mTrendMemo.gTrendSetting.DOSet(intIdx).intSelIdx > 0 And mTrendMemo.gTrendSetting.DOSet(intIdx).blnCheck = True Then
                strCmd(mTrendMemo.TREND_MAX_AIIDX + intIdx + 1) = mTrendMemo.gstrDOCmd(mTrendMemo.gTrendSetting.DOSet(intIdx).intSelIdx)
                intDCnt = intDCnt + 1
            Else
                strCmd(mTrendMemo.TREND_MAX_AIIDX + intIdx + 1) = ""
            End If
        Next intIdx

        If intICnt + intDCnt < 1 Then
            ReDim strCmd(0)
            mGetTrendSendCmd = False
        Else
            mGetTrendSendCmd = True
        End If
    End Function
    ''' <summary>
    ''' Uses the same index layout as mGetTrendSendCmd, but includes every assigned slot whether or
    ''' not it is checked. It also fills intAdr with each slot's address, using "" and 0 for
    ''' unassigned slots. Returns False, with both arrays cut to one element, when no slot is
    ''' assigned.
    ''' </summary>
    Private Function mGetTrendSendParameter(ByRef intAdr() As Integer, ByRef strCmd() As String) As Boolean
        Dim intICnt, intDCnt As Integer
        Dim intIdx As Integer

        ReDim intAdr(0 To mTrendMemo.TREND_MAX_AIIDX + mTrendMemo.TREND_MAX_DOIDX + 1)
        ReDim strCmd(0 To mTrendMemo.TREND_MAX_AIIDX + mTrendMemo.TREND_MAX_DOIDX + 1)


        intICnt = 0
        For intIdx = 0 To mTrendMemo.TREND_MAX_AIIDX
            If mTrendMemo.gTrendSetting.AISet(intIdx).intSelIdx > 0 Then
                strCmd(intIdx) = mTrendMemo.gstrAICmd(mTrendMemo.gTrendSetting.AISet(intIdx).intSelIdx)
                intAdr(intIdx) = mTrendMemo.gTrendSetting.AISet(intIdx).intAdr
                intICnt = intICnt + 1
            Else
                strCmd(intIdx) = ""
                intAdr(intIdx) = 0
            End If
        Next intIdx

        intDCnt = 0
        For intIdx = 0 To mTrendMemo.TREND_MAX_DOIDX
            If mTrendMemo.gTrendSetting.DOSet(intIdx).intSelIdx > 0 Then
                strCmd(mTrendMemo.TREND_MAX_AIIDX + intIdx + 1) = mTrendMemo.gstrDOCmd(mTrendMemo.gTrendSetting.DOSet(intIdx).intSelIdx)
                intAdr(mTrendMemo.TREND_MAX_AIIDX + intIdx + 1) = mTrendMemo.gTrendSetting.DOSet(intIdx).intAdr
                intDCnt = intDCnt + 1
            Else
                strCmd(mTrendMemo.TREND_MAX_AIIDX + intIdx + 1) = ""
                intAdr(mTrendMemo.TREND_MAX_AIIDX + intIdx + 1) = 0
            End If
        Next intIdx

        If intICnt + intDCnt < 1 Then
            ReDim intAdr(0)
            ReDim strCmd(0)
            Return False
        Else
            Return True
        End If
    End Function
    ''' <summary>
    ''' Application.DoEvents first processes pending window messages, including repaints, before the
    ''' form's pixels are copied. On any exception bitmapImage ends as Nothing.
    ''' </summary>
    Private Sub mGetPrintImage()
        Application.DoEvents()
        Dim g1 As Graphics = Nothing
        Dim g2 As Graphics = Nothing
        Try

            ' Get the Graphics context of the Form you wish to print  
            g1 = Me.CreateGraphics()
            ' Create a new Bitmap and Graphics device  

            Me.bitmapImage = New Bitmap(Me.Width, Me.Height, g1)
            ' The bitmap is the full window size, Width by Height, not just the client area.
            g2 = Graphics.FromImage(Me.bitmapImage)

            ' Get the DeviceContext Handles  
            Dim dc1 As IntPtr = g1.GetHdc()
            Dim dc2 As IntPtr = g2.GetHdc()

            '' Compute TopBar Height and LeftBorder Width

            Dim LeftBorderWidth As Integer
            Dim TopBarHeight As Integer

            ' The frame width is taken as half the difference between the window and client
            ' widths; for example, 816 and 800 give 8.
            LeftBorderWidth = Math.Round((Me.Width - Me.ClientRectangle.Width) * 0.5)
            ' The title bar height is what remains of the height difference after one border: 639
            ' - 600 - 8 gives 31.
            TopBarHeight = Me.Height - Me.ClientRectangle.Height - LeftBorderWidth

            ' Call BitBlt with the appropriate parameters, with the Bitmap as the destination  
            BitBlt(dc2, 0, 0, Me.Width, Me.Height, dc1, 0 - LeftBorderWidth, 0 - TopBarHeight, SRCCOPY)
            ' Clean up  
            g1.ReleaseHdc(dc1)
            ' SRCCOPY copies the source pixels unchanged. The source origin is shifted by minus
            ' the border and minus the title bar relative to the client-area context, and both
            ' handles are released before the Graphics objects are disposed.
            g2.ReleaseHdc(dc2)
        Catch ex As Exception
            Me.bitmapImage = Nothing
        Finally
            ' Also after an error: disposing a Graphics releases a device context still taken from it.
            If g1 IsNot Nothing Then g1.Dispose()
            If g2 IsNot Nothing Then g2.Dispose()
        End Try
    End Sub
    ''' <summary>
    ''' Enables or disables the open menu, the read button and the end menu together. The Object
    ''' argument is converted to Boolean at each assignment.
    ''' </summary>
    Private Sub SetFormControlEnableParam(ByRef blnEnable As Object)
        mnuMonitorOpen.Enabled = blnEnable
        btnRead.Enabled = blnEnable
        mnuEnd.Enabled = blnEnable
    End Sub
    ''' <summary>
    ''' Clamps one AI Y axis into TREND_AXISMIN to TREND_AXISMAX and rebuilds its labels at
    ''' AI_YAXIS_MAJORNUM + 1 evenly spaced values. Any index other than AXISLEFT selects AxisY2.
    ''' </summary>
    Private Sub SetAIYAxisUnitMajor(ByVal intYAxisIdx As Object)
        Dim mblnYAxisAuto As Boolean = False
        Dim mValue As Double
        Dim mUnitMajor As Double
        Dim i As Integer
        Dim aAxis As C1.Win.C1Chart.Axis
        Dim mMin, mMax As Double

        If intYAxisIdx = mTrendMemo.YAXIS.AXISLEFT Then aAxis = ChartAI.ChartArea.AxisY Else aAxis = ChartAI.ChartArea.AxisY2
        ''''Fixed Value
        mMin = aAxis.Min
        mMax = aAxis.Max
        ' Each end is clamped separately, so a Max above TREND_AXISMAX becomes TREND_AXISMAX while
        ' Min keeps its value if it is already in range.
        If mMin < mTrendMemo.TREND_AXISMIN Then mMin = mTrendMemo.TREND_AXISMIN
        If mMin > mTrendMemo.TREND_AXISMAX Then mMin = mTrendMemo.TREND_AXISMAX
        If mMax < mTrendMemo.TREND_AXISMIN Then mMax = mTrendMemo.TREND_AXISMIN
        If mMax > mTrendMemo.TREND_AXISMAX Then mMax = mTrendMemo.TREND_AXISMAX

        aAxis.SetMinMax(mMin, mMax)

        aAxis.ValueLabels.Clear()
        ' Worked example: Min 0, Max 100 and 5 divisions give a step of 20 and labels at 0, 20,
        ' 40, 60, 80 and 100, both ends included.
        mUnitMajor = (aAxis.Max - aAxis.Min) / AI_YAXIS_MAJORNUM
        For i = 0 To AI_YAXIS_MAJORNUM
            mValue = aAxis.Min + (mUnitMajor * i)
            ' The label text is rounded to four decimals by scaling: 33.333333 becomes CInt
            ' 333333, which times 0.0001 is 33.3333.
            aAxis.ValueLabels.Add(mValue, (CInt(mValue * 10000) * 0.0001).ToString)
        Next
        ChartAI.Refresh()

    End Sub
    ''' <summary>
    ''' Aligns the AI and DO plot areas horizontally. For each side it finds the widest Y label on
    ''' each chart, adding font height for a non-empty AI title. The chart with the narrower axis
    ''' then gets a margin equal to the difference. Left and right sides are handled separately.
    ''' </summary>
    Private Sub mAdjustChart()
        Dim LABELWIDTH As Integer = 24
        Dim intFontHt, intFontWt As Integer
        Dim intAxisLbWidth, intIdx, intRightAxisWidth, intLeftAxisWidth As Integer
        Dim atmp As C1.Win.C1Chart.Axis

        intFontHt = Me.Font.Height
        intFontWt = Me.Font.Unit

        intAxisLbWidth = 0
        atmp = ChartAI.ChartArea.AxisY

        ' Widths come from each value label's rectangle, so labels must already be set.
        For intIdx = 0 To atmp.ValueLabels.Count - 1
            If atmp.ValueLabels(intIdx).Rectangle.Width > intAxisLbWidth Then
                intAxisLbWidth = atmp.ValueLabels(intIdx).Rectangle.Width
            End If
        Next intIdx

        ' A whitespace-only title is emptied. If labels are narrower than LABELWIDTH (24), the
        ' title is set to a single space, which counts as non-empty and adds one font height of
        ' padding to the axis.
        If atmp.Text.Trim = "" Then atmp.Text = ""
        If atmp.Text = "" And intAxisLbWidth < LABELWIDTH Then atmp.Text = " "
        If atmp.Text <> "" Then intAxisLbWidth = intAxisLbWidth + intFontHt

        intRightAxisWidth = 0
        atmp = ChartDO.ChartArea.AxisY
        For intIdx = 0 To atmp.ValueLabels.Count - 1
            If atmp.ValueLabels(intIdx).Rectangle.Width > intRightAxisWidth Then
                intRightAxisWidth = atmp.ValueLabels(intIdx).Rectangle.Width
            End If
        Next intIdx

        ' Only the AI axis adds title space; the DO axis width is just its widest label.
        intLeftAxisWidth = intRightAxisWidth
        If intAxisLbWidth > intLeftAxisWidth Then intLeftAxisWidth = intAxisLbWidth

        ' Example: AI labels 40 plus title 12 give 52, DO labels give 70, so the shared width is
        ' 70. The AI left margin becomes 18 and the DO left margin 0.
        If intLeftAxisWidth > intAxisLbWidth Then ChartAI.ChartArea.Margins.Left = intLeftAxisWidth - intAxisLbWidth Else ChartAI.ChartArea.Margins.Left = 0
        If intLeftAxisWidth > intRightAxisWidth Then ChartDO.ChartArea.Margins.Left = intLeftAxisWidth - intRightAxisWidth Else ChartDO.ChartArea.Margins.Left = 0

        intAxisLbWidth = 0

        atmp = ChartAI.ChartArea.AxisY2
        For intIdx = 0 To atmp.ValueLabels.Count - 1
            If atmp.ValueLabels(intIdx).Rectangle.Width > intAxisLbWidth Then
                intAxisLbWidth = atmp.ValueLabels(intIdx).Rectangle.Width
            End If
        Next intIdx
        If atmp.Text.Trim = "" Then atmp.Text = ""
        If atmp.Text = "" And intAxisLbWidth < LABELWIDTH Then atmp.Text = " "
        If atmp.Text <> "" Then intAxisLbWidth = intAxisLbWidth + intFontHt

        intRightAxisWidth = 0

        atmp = ChartDO.ChartArea.AxisY2
        For intIdx = 0 To atmp.ValueLabels.Count - 1
            If atmp.ValueLabels(intIdx).Rectangle.Width > intRightAxisWidth Then
                intRightAxisWidth = atmp.ValueLabels(intIdx).Rectangle.Width
            End If
        Next intIdx

        intLeftAxisWidth = intRightAxisWidth
        If intAxisLbWidth > intLeftAxisWidth Then intLeftAxisWidth = intAxisLbWidth
        ' The right side repeats the left-side steps using the AxisY2 of both charts.
        If intLeftAxisWidth > intAxisLbWidth Then ChartAI.ChartArea.Margins.Right = intLeftAxisWidth - intAxisLbWidth Else ChartAI.ChartArea.Margins.Right = 0
        If intLeftAxisWidth > intRightAxisWidth Then ChartDO.ChartArea.Margins.Right = intLeftAxisWidth - intRightAxisWidth Else ChartDO.ChartArea.Margins.Right = 0
    End Sub
#End Region

End Class
