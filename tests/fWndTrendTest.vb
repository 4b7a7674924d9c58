Imports System.Windows.Forms
Imports C1.Win.C1Chart
Imports MainControl
Imports SystemDef.SystemDefWrap
Imports SystemDef.SystemDefWrap.cSystemDef
Imports Trend
Imports Xunit

''' <summary>
''' The trend tests share the trend module's settings and data, and the start/stop test the stand-in
''' cable in the test host's folder: they run one at a time, after the other tests.
''' </summary>
<CollectionDefinition("Trend", DisableParallelization:=True)>
Public Class TrendCollection
End Class

''' <summary>
''' The trend window driven the way a user's click reaches it; modal windows it opens are answered by
''' the test. Needs a display (xvfb-run).
''' </summary>
<Collection("Trend")>
Public Class fWndTrendTest
    Implements IClassFixture(Of CableFixture)

    ''' <summary>
    ''' A fixed decimal symbol "." and CSV separator "," keep parsing and saving independent of the
    ''' machine's regional settings.
    ''' </summary>
    Private Shared ReadOnly mudtTransToTrend As New cSystemDef.TransToTrendInfo With {.intOsLanguage = cSystemDef.OS_LANGUAGE.ENG, _
                                                      .strVersion = "1.0", .strOsDecimalSymbol = ".", .strOSCsvSeparator = ","}

    ''' <summary>Each test opens the window on the default settings (TrendPara.txt holds them).</summary>
    Public Sub New()
        ' xUnit builds a new instance for each test, so this runs before every test: the globals
        ' are reset, and only then is TrendPara written, so the file matches them.
        gTransToTrend = mudtTransToTrend
        InitilizeSetting(gTrendSetting)
        TrendPara_SaveFile()
    End Sub

    Private Shared Function Open() As fWndTrend
        ' Show and DoEvents let the window's load work finish before the test uses it.
        Dim frmTrend As New fWndTrend(mudtTransToTrend)
        frmTrend.Show()
        Application.DoEvents()
        Return frmTrend
    End Function

    Private Shared Function Find(Of T As Control)(ByVal frm As Form, ByVal strName As String) As T
        ' The first control with the name is taken, searching nested containers; a missing name
        ' fails on the empty result.
        Return CType(frm.Controls.Find(strName, True)(0), T)
    End Function

    ''' <summary>Runs subAnswer on the next modal window (dialog or message box) once it is up.</summary>
    Friend Shared Sub AnswerNextModal(ByVal subAnswer As Action(Of Form))
        ' A Windows Forms timer ticks on the UI thread while the modal loop of ShowDialog or a
        ' message box runs, which is what lets the handler reach the modal form.
        Dim tmrWait As New Timer With {.Interval = 50}
        AddHandler tmrWait.Tick, Sub()
                                     Dim frmModal As Form = Application.OpenForms.Cast(Of Form)().FirstOrDefault(Function(frm) frm.Modal AndAlso frm.Visible)
                                     ' If no modal form is up yet, the timer keeps polling every
                                     ' 50 ms.
                                     If frmModal Is Nothing Then Return
                                     ' The timer is disposed before answering, so it acts only
                                     ' once and cannot answer a later modal form.
                                     tmrWait.Dispose()
                                     subAnswer(frmModal)
                                 End Sub
        ' The timer must be started before the click that opens the modal window, because that
        ' click does not return until the window closes.
        tmrWait.Start()
    End Sub

    ''' <summary>A real uMainControl (handle made) on the stand-in cable, port open.</summary>
    Private Shared Function Connect() As uMainControl
        Dim ctrlMain As New uMainControl
        ' Reading Handle creates the control's window handle before the port settings are applied.
        Dim hCtrl As IntPtr = ctrlMain.Handle
        ' Port 1 at 9600 baud, 8 data bits, no parity and 2 stop bits, with controller address 1.
        ctrlMain.ComSettings = New COM_SETTINGS With {.intPortNo = 1, .intBaudrate = 9600, .intStopBit = 2, .strParity = "N", _
                                                      .intDataLen = 8, .intBcc = 1, .intAddr = 1, .intTimeOut = 200, .intMaxRetry = 1}
        ctrlMain.CtrlEnabled = True
        ' If the port cannot be opened, the test stops here.
        Assert.True(ctrlMain.CtrlEnabled)
        Return ctrlMain
    End Function

    <Fact>
    Public Sub StartAndStopMonitorThroughTheStandInController()
        Dim ctrlMain As uMainControl = Connect()
        ' The pattern and step that the stand-in then reports at the monitor address.
        Dim blnWritten As Boolean
        ' The flag is set when the controller answers a write request.
        AddHandler ctrlMain.ctrlRs232c.OnWriteResponse, Sub() blnWritten = True
        ' PA is written with "00002" and STP with "00005"; the monitor is later expected to show
        ' them as "2" and "5".
        For Each strWrite As String() In New String()() {New String() {" PA", "00002"}, New String() {"STP", "00005"}}
            blnWritten = False
            Assert.Equal(Success, ctrlMain.ctrlRs232c.SendWriteRequest(1, strWrite(0), strWrite(1)))
            ' The next write, and the opening of the window, wait until this write's answer has
            ' set the flag.
            PumpUntil(Function() blnWritten)
        Next
        Using frmTrend As fWndTrend = Open()
            frmTrend.CtrlMain = ctrlMain
            Dim btnTest As Button = Find(Of Button)(frmTrend, "btnTest")
            ' Starting asks for confirmation, so a Yes is queued before the click.
            AnswerNextModal(Sub(frmBox) frmBox.DialogResult = DialogResult.Yes)
            btnTest.PerformClick()
            ' Monitoring counts as running right after the click returns.
            Assert.True(gTrendInfo.blnTrend)
            Assert.Equal("Stop", btnTest.Text)
            ' Read is disabled while monitoring runs.
            Assert.False(Find(Of Button)(frmTrend, "btnRead").Enabled)

            ' The wait goes on until the STP field shows the written value and at least two
            ' samples exist, since intDataIndex counts from 0.
            PumpUntil(Function() Find(Of TextBox)(frmTrend, "txtSTP").Text = "5" AndAlso gTrendInfo.intDataIndex >= 1)
            Assert.Equal("2", Find(Of TextBox)(frmTrend, "txtPA").Text)
            Assert.Equal("5", Find(Of TextBox)(frmTrend, "txtSTP").Text)
            ' SV of the stand-in is 100 with no decimal place; PV1 moves toward it.
            Assert.Equal(100D, gTrendInfo.AIData(1).decData(gTrendInfo.intDataIndex))
            ' PV1 is in slot 0 and only has to lie between 0 and 100.
            Assert.InRange(gTrendInfo.AIData(0).decData(gTrendInfo.intDataIndex), 0D, 100D)
            Dim chtAI As C1Chart = Find(Of C1Chart)(frmTrend, "ChartAI")
            ' Series 1 of the AI chart plots slot 1; its first point must carry SV.
            PumpUntil(Function() chtAI.ChartGroups(0).ChartData.SeriesList(1).Y.Length > 0)
            Assert.Equal(100.0, chtAI.ChartGroups(0).ChartData.SeriesList(1).Y(0))

            ' Stopping asks for confirmation as well.
            AnswerNextModal(Sub(frmBox) frmBox.DialogResult = DialogResult.Yes)
            btnTest.PerformClick()
            Assert.False(gTrendInfo.blnTrend)
            Assert.Equal("Start", btnTest.Text)
            Assert.True(Find(Of Button)(frmTrend, "btnRead").Enabled)
            ' MainStatus returns to 0 once monitoring has stopped.
            Assert.Equal(0, ctrlMain.MainStatus)
            ' Closing with data not saved asks whether to save it.
            AnswerNextModal(Sub(frmBox) frmBox.DialogResult = DialogResult.No)
            frmTrend.Close()
        End Using
        ' The port is closed before Dispose, so that the next test can open it again.
        ctrlMain.CtrlEnabled = False
        ctrlMain.Dispose()
    End Sub

    <Fact>
    Public Sub StopEndsMonitoringAfterTheMainWindowCancelled()
        Dim ctrlMain As uMainControl = Connect()
        Using frmTrend As fWndTrend = Open()
            frmTrend.CtrlMain = ctrlMain
            Dim btnTest As Button = Find(Of Button)(frmTrend, "btnTest")
            AnswerNextModal(Sub(frmBox) frmBox.DialogResult = DialogResult.Yes)
            btnTest.PerformClick()
            ' intDataIndex starts at -1, so 0 means that the first sample has arrived.
            PumpUntil(Function() gTrendInfo.intDataIndex >= 0)
            ' Communication > Cancel of the main window ends the control's trend read.
            ctrlMain.ExecCancel()
            AnswerNextModal(Sub(frmBox) frmBox.DialogResult = DialogResult.Yes)
            ' Stop still asks for confirmation after the cancel and still resets the button.
            btnTest.PerformClick()
            Assert.False(gTrendInfo.blnTrend)
            Assert.Equal("Start", btnTest.Text)
        End Using
        ctrlMain.CtrlEnabled = False
        ctrlMain.Dispose()
    End Sub

    <Fact>
    Public Sub MonitoringEndsWhenTheTypeCannotBeRead()
        Dim ctrlMain As uMainControl = Connect()
        Using frmTrend As fWndTrend = Open()
            frmTrend.CtrlMain = ctrlMain
            ' No controller answers at address 2.
            gTrendSetting.AISet(0).intAdr = 2
            AnswerNextModal(Sub(frmBox) frmBox.DialogResult = DialogResult.Yes)
            Find(Of Button)(frmTrend, "btnTest").PerformClick()
            ' The start itself succeeds; the failure only shows once the first read goes
            ' unanswered.
            Assert.True(gTrendInfo.blnTrend)

            ' The wait lasts until monitoring has turned itself off.
            PumpUntil(Function() Not gTrendInfo.blnTrend)
            Assert.Equal("Start", Find(Of Button)(frmTrend, "btnTest").Text)
            ' The failure leaves an error window among the open forms.
            Assert.Contains(Application.OpenForms.Cast(Of Form)(), Function(frm) TypeOf frm Is fWndErrorMsg)
            frmTrend.Close()
        End Using
        ctrlMain.CtrlEnabled = False
        ctrlMain.Dispose()
    End Sub

    <Fact>
    Public Sub AMissingSampleInALiveBatchBreaksTheLineOnce()
        Using frmTrend As fWndTrend = Open()
            ' The samples are cleared, and mThreadMeasure is fed directly with no port, as a
            ' measure cycle would feed it.
            InitilizeData()
            Dim clsMeasure As New mThreadMeasure
            ' Each string is one sample of PV1 (slot 0) and of OM1 (slot 16: Event1 is its bit 0), drawn
            ' batch by batch: a no-answer code after a value of the same batch, then two codes in a row.
            For Each strBatch As String() In New String()() {New String() {"0200", "1000000"}, _
                                                             New String() {"0210", "1000001", "1000001", "0215"}}
                For Each strValue As String In strBatch
                    ' Each cycle carries 23 slots, numbered 0 to 22.
                    Dim udtData(22) As cSystemDef.TREND_DATA_INFO
                    udtData(0) = New cSystemDef.TREND_DATA_INFO With {.strData = strValue, .intValDP = 1}
                    ' The same string goes to OM1 with no decimal places, so bit 0 follows the
                    ' last digit of the number: 200 and 210 are clear, 215 is set.
                    udtData(16) = New cSystemDef.TREND_DATA_INFO With {.strData = strValue}
                    clsMeasure.OnTrendComplete(udtData)
                Next
                ' The graph is drawn after each batch, so breaks are judged within the batch that
                ' has just been added.
                frmTrend.mRealTimeDrawGraph()
            Next

            Dim chtAI As C1Chart = Find(Of C1Chart)(frmTrend, "ChartAI")
            Dim chtDO As C1Chart = Find(Of C1Chart)(frmTrend, "ChartDO")
            ' Traced: 20, then one break for "1000000"; then 21, and a single break for the two
            ' error codes in a row, then 21.5.
            Assert.Equal(New Double() {20, -100000, 21, -100000, 21.5}, CType(chtAI.ChartGroups(0).ChartData.SeriesList(0).Y.CopyDataOut(), Double()))
            ' Bit 0 clear plots as 13 and bit 0 set as 14 in this DO channel, with the breaks in
            ' the same places as in the AI chart.
            Assert.Equal(New Double() {13, -100000, 13, -100000, 14}, CType(chtDO.ChartGroups(0).ChartData.SeriesList(0).Y.CopyDataOut(), Double()))
        End Using
    End Sub

    <Fact>
    Public Sub OkInTheSettingsDialogChangesTheSettingsAndTheWindow()
        Using frmTrend As fWndTrend = Open()
            ' The answer is queued before btnSet opens the settings dialog modally.
            AnswerNextModal(Sub(dlg)
                                Find(Of NumericUpDown)(dlg, "numCircle").Value = 3
                                ' cboAIItem3 sets AI channel 3, which is AISet(3).
                                Find(Of ComboBox)(dlg, "cboAIItem3").SelectedIndex = TREND_IDX_MV2
                                Find(Of NumericUpDown)(dlg, "numAIAdr3").Value = 2
                                Find(Of Button)(dlg, "btnOK").PerformClick()
                            End Sub)
            Find(Of Button)(frmTrend, "btnSet").PerformClick()

            Assert.Equal(3, gTrendSetting.intCircle)
            Assert.Equal(TREND_IDX_MV2, gTrendSetting.AISet(3).intSelIdx)
            Assert.Equal("MV2", gTrendSetting.AISet(3).strTitle)
            Assert.Equal(TREND_TYPE_AI, gTrendSetting.AISet(3).intType)
            ' A change of setting marks the graph to be cleared.
            Assert.True(gTrendInfo.blnClearGraph)
            ' Circle 3 shows as "3000" in the period field.
            Assert.Equal("3000", Find(Of TextBox)(frmTrend, "txtPeriod").Text)
            ' CheckBox4 is AI channel 3, and its text joins the title, the address and an axis
            ' mark.
            Assert.Equal("MV2 : 2 ( L )", Find(Of CheckBox)(frmTrend, "CheckBox4").Text)
        End Using
    End Sub

    <Fact>
    Public Sub CancelInTheSettingsDialogChangesNothing()
        Using frmTrend As fWndTrend = Open()
            ' The settings are snapshot before the dialog, so that anything Cancel let through
            ' would show.
            Dim udtBefore As TREND_SETTINGS = gTrendSetting
            ' The AI channel array is cloned, so the comparison after Cancel has an array of its
            ' own.
            Dim udtAIBefore As TREND_GRAPH() = CType(gTrendSetting.AISet.Clone(), TREND_GRAPH())
            AnswerNextModal(Sub(dlg)
                                Find(Of NumericUpDown)(dlg, "numCircle").Value = udtBefore.intCircle + 1
                                Find(Of ComboBox)(dlg, "cboAIItem0").SelectedIndex = TREND_IDX_TIM
                                Find(Of Button)(dlg, "btnCancel").PerformClick()
                            End Sub)
            Find(Of Button)(frmTrend, "btnSet").PerformClick()

            Assert.Equal(udtBefore.intCircle, gTrendSetting.intCircle)
            ' Assert.Equal compares the two arrays element by element.
            Assert.Equal(udtAIBefore, gTrendSetting.AISet)
        End Using
    End Sub

    <Fact>
    Public Sub ClosingWritesTrendParaAndReopeningReadsItBack()
        ' The window is not in a Using block because Close is called explicitly, and closing is
        ' what writes TrendPara.
        Dim frmTrend As fWndTrend = Open()
        AnswerNextModal(Sub(dlg)
                            Find(Of ComboBox)(dlg, "cboDOItem1").SelectedIndex = TREND_IDX_DI2_HOLD
                            Find(Of TextBox)(dlg, "txtDOTitle1").Text = "保持入力"
                            ' numYMax1 sets the right Y axis maximum, which is checked as
                            ' dblYRightMax.
                            Find(Of NumericUpDown)(dlg, "numYMax1").Value = 250
                            Find(Of Button)(dlg, "btnOK").PerformClick()
                        End Sub)
        Find(Of Button)(frmTrend, "btnSet").PerformClick()
        frmTrend.Close()
        ' The globals are reset, so every value after reopening has to come from the file.
        InitilizeSetting(gTrendSetting)

        Using frmAgain As fWndTrend = Open()
            Assert.Equal(TREND_IDX_DI2_HOLD, gTrendSetting.DOSet(1).intSelIdx)
            Assert.Equal("保持入力", gTrendSetting.DOSet(1).strTitle)
            Assert.Equal(250D, gTrendSetting.dblYRightMax)
            ' The title read back from the file is also shown in CheckBox23's text.
            Assert.Equal("保持入力 : 1", Find(Of CheckBox)(frmAgain, "CheckBox23").Text)
        End Using
    End Sub
End Class
