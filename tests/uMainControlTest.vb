Imports MainControl
Imports ParameterControl
Imports SystemDef.SystemDefWrap.cSystemDef
Imports TempController
Imports Xunit

''' <summary>A real uMainControl (created, not shown) on the stand-in controller, joined as fWndMain joins it.</summary>
<Collection("Cable")>
Public Class uMainControlTest
    Implements IDisposable

    ''' <summary>
    ''' Each handler in the events region appends a label to mlstEvent; the tests wait for these
    ''' labels instead of polling the control.
    ''' </summary>
    Private WithEvents mctrlMain As uMainControl
    ''' <summary>What the events reported, in order, e.g. "ParamReceived"</summary>
    Private mlstEvent As New List(Of String)
    ''' <summary>
    ''' Holds the last payload from an event. OnTestComplete and the SV1 monitor event set it to one
    ''' element, and OnParamReceivedComplete sets it to a full array in the order of
    ''' mParamData.SendCommand(). A later event overwrites whatever an earlier one left.
    ''' </summary>
    Private mstrData() As String
    ''' <summary>
    ''' Blind states from OnParamReceivedComplete, indexed like the command list, so
    ''' Array.IndexOf(strCmd, "001") finds the blind of "001".
    ''' </summary>
    Private mintBlind() As Integer
    ''' <summary>
    ''' Program steps from OnGetProgramComplete; the round-trip test reads the first index as
    ''' pattern and the second as step.
    ''' </summary>
    Private mudtProgram(,) As StepInfo
    ''' <summary>
    ''' One entry per slot passed to GetTrend, set by OnGetTrendInfo.
    ''' </summary>
    Private mudtTrendInfo() As TrendInfo
    ''' <summary>Answers any message box the job shows (OK or Yes).</summary>
    Private WithEvents mtmrAnswer As New Timer With {.Interval = 200}

    ''' <summary>
    ''' xUnit builds a new instance of this class for each test, so every test gets its own control,
    ''' event list and answering timer. The steps run in order: handle first, then the command list,
    ''' type and port settings, and only then CtrlEnabled, so the port opens with these settings.
    ''' </summary>
    Public Sub New()
        mctrlMain = New uMainControl()
        ' The control hides itself, so CreateControl would make no handle; BeginInvoke needs one.
        Assert.NotEqual(IntPtr.Zero, mctrlMain.Handle)
        ' Every test indexes its data, blind and exec arrays by the position of a command in this
        ' same list.
        mctrlMain.SendCommand = mParamData.SendCommand()
        mctrlMain.ClsTypeParam = New TypeParam(0, 0, New Boolean() {False, False, False, False})
        ' Address 1 is the address the trend tests monitor and report as "Stp:1=". intBcc 1 makes
        ' this side expect a BCC on each reply.
        mctrlMain.ComSettings = New COM_SETTINGS With {.intPortNo = 1, .intBaudrate = 9600, .intStopBit = 2, .strParity = "N", _
                                                       .intDataLen = 8, .intBcc = 1, .intAddr = 1, .intMaxRetry = 1, .intTimeOut = 500}
        ' If the port cannot open, CtrlEnabled stays False, so this assert stops the test before
        ' any request is tried.
        mctrlMain.CtrlEnabled = True
        Assert.True(mctrlMain.CtrlEnabled)
        ' A Windows Forms timer ticks only while messages are pumped, so message boxes get
        ' answered during WaitFor and PumpUntil.
        mtmrAnswer.Start()
    End Sub

    ''' <summary>
    ''' The order matters: cancel, drain queued work, stop answering, then dispose.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        ' A step already queued with BeginInvoke would reopen the port of a disposed control.
        mctrlMain.ExecCancel()
        ' The condition never holds, so this always pumps for the full second, letting steps
        ' queued before the cancel run while the control still exists.
        PumpUntil(Function() False, 1)
        mtmrAnswer.Stop()
        mctrlMain.Dispose()
    End Sub

    ''' <summary>Pumps messages until the event is reported (at most intSeconds).</summary>
    Private Sub WaitFor(ByVal strEvent As String, Optional ByVal intSeconds As Integer = 20)
        ' An event already in the list from earlier in the same test ends the wait at once, which
        ' is why tests clear mlstEvent before waiting for a label again. On timeout,
        ' Assert.Contains fails and names the missing label.
        PumpUntil(Function() mlstEvent.Contains(strEvent), intSeconds)
        Assert.Contains(strEvent, mlstEvent)
    End Sub

    ''' <summary>Reads one value of the stand-in through the communication check.</summary>
    Private Function ReadBack(ByVal strCmd As String) As String
        ' Clearing stops a "Test" label from an earlier read from ending this wait early.
        mlstEvent.Clear()
        ' Success only means the request went out; the value arrives later through OnTestComplete,
        ' which puts it in mstrData(0).
        Assert.Equal(Success, mctrlMain.CheckCommunication(strCmd))
        WaitFor("Test")
        ' Only valid while polling is off; otherwise an SV1 report could replace mstrData after
        ' the "Test" label.
        Return mstrData(0)
    End Function

    ''' <summary>
    ''' OpenForms is copied with ToArray, because clicking closes the box and changes the collection
    ''' being walked. "Answered" is recorded before the click so a test can prove a box was shown.
    ''' </summary>
    Private Sub mtmrAnswer_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles mtmrAnswer.Tick
        ' The first button of a message box is OK or Yes.
        For Each frm As Form In Application.OpenForms.Cast(Of Form).ToArray()
            If frm.GetType().Name = "MessageBoxForm" Then
                mlstEvent.Add("Answered")
                frm.Controls.OfType(Of Button)().First().PerformClick()
            End If
        Next
    End Sub

    <Fact>
    Public Sub CheckCommunicationAnswersWithTheValue()
        ' MainStatus 0 is the idle state the control returns to when a job ends.
        Assert.Equal("01.00", ReadBack("VER"))
        Assert.Equal(0, mctrlMain.MainStatus)
    End Sub

    <Fact>
    Public Sub PollingReportsTheMonitorValues()
        ' The test waits for OM1, then expects each of the other monitor values to have been
        ' reported by that time.
        mctrlMain.PoolingEnabled = True
        WaitFor("OM1")
        mctrlMain.PoolingEnabled = False
        For Each strEvent As String In New String() {"DP", "CF", "CNT", "PV1", "SV1", "MV1", "MV2"}
            Assert.Contains(strEvent, mlstEvent)
        Next
        ' Monitor keeps only the SV1 data, so "00100" is the SV1 reading.
        Assert.Equal("00100", mstrData(0))
        ' A read that cannot be sent while the line waits for another reply goes out at the next interval.
        mlstEvent.Clear()
        ' This direct test request holds the line, so the next polling read cannot go out;
        ' reaching OM1 again shows polling resumes.
        Assert.Equal(Success, mctrlMain.ctrlRs232c.SendTestRequest("PV1"))
        mctrlMain.PoolingEnabled = True
        WaitFor("OM1")
        mctrlMain.PoolingEnabled = False
    End Sub

    <Fact>
    Public Sub GetParamReadsSelectedValuesThenTheProgramUntilCancelled()
        Dim cls As New cLimitParam
        Dim strCmd() As String = mParamData.SendCommand()
        ' Only group 1 and the group blinds; everything after "TPV" up to "001" is left out.
        Dim intExec(strCmd.Length - 1) As Integer
        For i As Integer = 0 To strCmd.Length - 1
            ' Example: with n group-1 commands, indices 0 to n-1 get 1, the index of "001" gets 1,
            ' and every other index gets 0.
            intExec(i) = If(i < gstrCmdSet01.Length OrElse strCmd(i) = "001", 1, 0)
        Next
        Assert.Equal(Success, mctrlMain.GetParam(intExec, mParamData.SendData(cls), mParamData.BlindState(cls)))
        WaitFor("ParamReceived")
        ' GetParam also reads the version and model, reported before the parameters.
        Assert.Contains("ReadType:01.00/TTMSIM01", mlstEvent)
        ' PAT is read as five digits, "00001" for one pattern; this is the pattern count whose
        ' program is read next.
        Assert.Equal("00001", mstrData(Array.IndexOf(strCmd, "PAT")))
        Assert.Equal(BLND_OFF, mintBlind(Array.IndexOf(strCmd, "001")))
        Assert.Equal(1, cls.SetParam(strCmd, mstrData, mintBlind, intExec))
        ' The program of PAT 1 is read next; cancelling stops it.
        WaitFor("Progress")
        mctrlMain.ExecCancel()
        ' The cancel takes effect at once: the status is idle on return and no "ProgramRead"
        ' arrives.
        Assert.Equal(0, mctrlMain.MainStatus)
        Assert.DoesNotContain("ProgramRead", mlstEvent)
    End Sub

    <Fact>
    Public Sub GetParamRefusedKeepsTheControlIdle()
        Dim cls As New cLimitParam
        Dim strData() As String = mParamData.SendData(cls)
        ' A non-numeric CNT makes GetParam return Error_ without starting a job.
        strData(Array.IndexOf(mParamData.SendCommand(), "CNT")) = "x"
        ' No command is selected, so the refusal turns on the bad CNT value alone.
        Dim intExec(strData.Length - 1) As Integer
        Assert.Equal(Error_, mctrlMain.GetParam(intExec, strData, mParamData.BlindState(cls)))
        Assert.Equal(0, mctrlMain.MainStatus)
    End Sub

    <Fact>
    Public Sub GetParamKeepsEveryGroup9ValueThatTheCntLeavesUnread()
        ' CNT 2 (the program's own, CNT not read) reads no group-9 item: each keeps the program's value.
        Dim cls As New cLimitParam
        ' With CNT 2, the expected value of each group-9 item is the one in strData.
        cls.ValCNT = 2
        Dim strCmd() As String = mParamData.SendCommand()
        Dim strData() As String = mParamData.SendData(cls)
        Dim intExec(strCmd.Length - 1) As Integer
        For Each strSEt09 As String In gstrCmdSet09
            ' Only group-9 items are selected; every other entry stays 0.
            intExec(Array.IndexOf(strCmd, strSEt09)) = 1
        Next
        Assert.Equal(Success, mctrlMain.GetParam(intExec, strData, mParamData.BlindState(cls)))
        WaitFor("ParamReceived")
        For Each strSEt09 As String In gstrCmdSet09
            Assert.Equal(strData(Array.IndexOf(strCmd, strSEt09)), mstrData(Array.IndexOf(strCmd, strSEt09)))
        Next
    End Sub

    <Fact>
    Public Sub SetParamWritesSelectedValuesAndBlinds()
        Dim cls As New cLimitParam
        cls.ValSLL = 30D
        ' Selects SLL for writing with its blind on; the value 30 is read back as "00030".
        cls.SetRWBL("SLL", New CHECK_VALUE(True, BLND_ON))
        ' Turns on the group blind read as "013"; "012" stays off, showing only the chosen group
        ' changed.
        cls.SEtBlind(BLIND.IDX_SET13) = BLND_ON
        Assert.Equal(Success, mctrlMain.SetParam(mParamData.SendData(cls), mParamData.ExecState(cls), mParamData.BlindState(cls)))
        WaitFor("ParamSent")
        ' SetParam writes the program after the parameters, so both labels arrive.
        WaitFor("ProgramWritten")
        Assert.Equal("00030", ReadBack("SLL"))
        Assert.Equal(CStr(BLND_ON), ReadBlind("SLL"))
        Assert.Equal(CStr(BLND_ON), ReadBlind("013"))
        Assert.Equal(CStr(BLND_OFF), ReadBlind("012"))
    End Sub

    <Fact>
    Public Sub SetParamFiltersGroup9ByTheCntBeingWritten()
        ' Nothing has been read: the write of group 9 follows the CNT in the data it writes.
        Dim cls As New cLimitParam
        cls.ValOH1 = 500D
        cls.SetRWBL("OH1", New CHECK_VALUE(True, BLND_OFF))
        Assert.Equal(Success, mctrlMain.SetParam(mParamData.SendData(cls), mParamData.ExecState(cls), mParamData.BlindState(cls)))
        WaitFor("ProgramWritten")
        ' The expected value is taken from SendData rather than a literal, so it has the same
        ' formatting the write sent.
        Assert.Equal(mParamData.SendData(cls)(Array.IndexOf(mParamData.SendCommand(), "OH1")), ReadBack("OH1"))
    End Sub

    Private Function ReadBlind(ByVal strCmd As String) As String
        Dim strBlind As String = Nothing
        ' The handler ignores the command argument and keeps the first answer. It is removed
        ' afterwards so calls do not pile up handlers on the inner control.
        Dim del As Rs232cControl.uRs232cControl.OnReadResponseEventHandler = Sub(c, d) strBlind = d
        AddHandler mctrlMain.ctrlRs232c.OnReadResponse, del
        Assert.Equal(Success, mctrlMain.ctrlRs232c.SendReadBlindRequest(1, strCmd))
        ' If nothing answers within 5 seconds, strBlind stays Nothing and the caller's assert
        ' fails.
        PumpUntil(Function() strBlind IsNot Nothing, 5)
        RemoveHandler mctrlMain.ctrlRs232c.OnReadResponse, del
        Return strBlind
    End Function

    <Fact>
    Public Sub SetProgramThenGetProgramRoundTrip()
        ' Each string is a command, two two-digit indices and a five-digit value. "SSV010200150"
        ' writes 00150 at pattern 01, step 02, which lands at mudtProgram(0, 1).
        mctrlMain.ProgramData = New String() {"SSV010200150", "STI010200045"}
        Assert.Equal(Success, mctrlMain.SetProgram())
        WaitFor("ProgramWritten")
        ' GetParam of PAT alone reads the program of that many patterns next.
        Dim cls As New cLimitParam
        Dim intExec(mParamData.SendCommand().Length - 1) As Integer
        intExec(Array.IndexOf(mParamData.SendCommand(), "PAT")) = 1
        Assert.Equal(Success, mctrlMain.GetParam(intExec, mParamData.SendData(cls), mParamData.BlindState(cls)))
        ' The whole program is read, 99 steps per pattern, hence the 120-second limit.
        WaitFor("ProgramRead", 120)
        Assert.Equal(99, mudtProgram.GetLength(1))
        Assert.Equal("00150", mudtProgram(0, 1).strSetTemp)
        Assert.Equal("00045", mudtProgram(0, 1).strSetTime)
        ' Step 1 was never written, so it reads back "00000".
        Assert.Equal("00000", mudtProgram(0, 0).strSetTemp)
    End Sub

    <Fact>
    Public Sub LoadFileRaisesTheThreeEvents()
        Dim cls As New cLimitParam
        Dim udtProgram(0, 0) As StepInfo
        Assert.Equal(Success, mctrlMain.LoadFile(mParamData.SendData(cls), mParamData.BlindState(cls), mParamData.ExecState(cls), udtProgram, "1.0", "T"))
        ' The event list is compared exactly: LoadFile raises these three in this order before
        ' returning, passing through the version and type it was given.
        Assert.Equal(New String() {"ReadType:1.0/T", "ParamReceived", "ProgramRead"}, mlstEvent.ToArray())
    End Sub

    <Fact>
    Public Sub AutoTuningStartsAndStopsInBothForms()
        Assert.Equal(Success, mctrlMain.ExecAtCommand(uMainControl.AP_ON))
        WaitFor("At:1")
        ' The one-argument AP_ON starts AP 1, so ATR reads "00001".
        Assert.Equal("00001", ReadBack("ATR"))
        ' The two-argument stop reads ATR to find which AP to stop.
        mlstEvent.Clear()
        ' Per the comment above, this reads ATR to find the AP, then stops it.
        Assert.Equal(Success, mctrlMain.ExecAtCommand(1, uMainControl.AP_OFF))
        WaitFor("At:0")
        Assert.Equal("00000", ReadBack("ATR"))
        mlstEvent.Clear()
        Assert.Equal(Success, mctrlMain.ExecAtCommand(2, uMainControl.AP_ON))
        WaitFor("At:1")
        ' The two-argument start of AP 2 makes ATR read "00002".
        Assert.Equal("00002", ReadBack("ATR"))
        mlstEvent.Clear()
        Assert.Equal(Success, mctrlMain.ExecAtCommand(uMainControl.AP_OFF))
        WaitFor("At:0")
        Assert.Equal("00000", ReadBack("ATR"))
    End Sub

    <Fact>
    Public Sub BackupAndInitializeComplete()
        Assert.Equal(Success, mctrlMain.ExecBackup())
        WaitFor("Backup")
        ' After a backup, BKU reads "17600"; after initialize, WDS reads the same value.
        Assert.Equal("17600", ReadBack("BKU"))
        ' Initialize asks the user to acknowledge the reset before WDS.
        Assert.Equal(Success, mctrlMain.ExecInitialize(0))
        WaitFor("Initialize")
        Assert.Contains("Answered", mlstEvent)
        Assert.Equal("17600", ReadBack("WDS"))
        ' A backup that cannot be sent is sent again, then given up with an error, back to Idle.
        mlstEvent.Clear()
        ' This request holds the line, so the backup's own send fails and goes through its retry
        ' path.
        Assert.Equal(Success, mctrlMain.ctrlRs232c.SendTestRequest("BKU"))
        Assert.Equal(Success, mctrlMain.ExecBackup())
        ' Either ending is accepted, but both must leave the control idle.
        Assert.True(PumpUntil(Function() mlstEvent.Contains("Backup") OrElse mlstEvent.Contains("CommunicationError"), 5))
        Assert.Equal(0, mctrlMain.MainStatus)
    End Sub

    <Fact>
    Public Sub ReadTypeGivesVersionAndModel()
        Assert.Equal(Success, mctrlMain.ExecReadType())
        WaitFor("ReadType:01.00/TTMSIM01")
    End Sub

    <Fact>
    Public Sub TrendReadsEverySlotAndTheMonitorHistory()
        mctrlMain.TrendMonitorAdr = 1
        ' Slot 0 reads "PV1", slot 1 " SV", slot 2 the unknown "ZZZ", and slot 3 is switched off
        ' with an empty command.
        Assert.Equal(Success, mctrlMain.GetTrend(200, New Integer() {1, 1, 1, 0}, New String() {"PV1", " SV", "ZZZ", ""}))
        WaitFor("TrendInfo")
        WaitFor("Stp:1=00001")
        Assert.Contains("Pa:1=00001", mlstEvent)
        ' One address is read once: every slot shares its type and DP.
        Assert.Equal(4, mudtTrendInfo.Length)
        ' Only the three enabled slots are checked for the shared address, type and DP.
        Assert.True(mudtTrendInfo.Take(3).All(Function(t) t.intAddr = 1 AndAlso t.strType = "SIM01" AndAlso t.intValDP = 0))
        Dim udtData() As TREND_DATA_INFO = mctrlMain.GetTrendData()
        Assert.Equal("00100", udtData(1).strData)
        ' An unknown command is marked as NAK and the trend goes on.
        Assert.Equal("1000000", udtData(2).strData)
        ' A slot with no command is not read.
        Assert.Equal("", udtData(3).strData)
        ' The NAK on "ZZZ" raises TrendError, but the following Stp report shows the trend keeps
        ' running.
        Assert.Contains("TrendError", mlstEvent)
        mlstEvent.Clear()
        WaitFor("Stp:1=00001")
        Assert.Equal(Success, mctrlMain.StopTrend())
        ' A second stop with no trend running returns Error_.
        Assert.Equal(Error_, mctrlMain.StopTrend())
    End Sub

    <Fact>
    Public Sub TrendTimeOutMarksTheReadingUnconnected()
        mctrlMain.TrendMonitorAdr = 1
        Assert.Equal(Success, mctrlMain.GetTrend(200, New Integer() {1}, New String() {"PV1"}))
        WaitFor("Stp:1=00001")
        ' The controller is stopped so reads time out. Finally restarts it even if an assert
        ' fails, so later tests in the collection have a controller.
        CableFixture.Cable("stop . controller")
        Try
            ' A timed-out reading is marked "1000001", distinct from the NAK mark "1000000".
            Assert.True(PumpUntil(Function() mctrlMain.GetTrendData()(0).strData = "1000001", 20))
            Assert.Contains("TrendError", mlstEvent)
            Assert.Equal(Success, mctrlMain.StopTrend())
        Finally
            CableFixture.Cable("start .")
        End Try
    End Sub

#Region "events"
    ''' <summary>
    ''' blnFlg is ignored here; only the value is kept.
    ''' </summary>
    Private Sub mctrlMain_OnTestComplete(ByVal strData As String, ByVal blnFlg As Boolean) Handles mctrlMain.OnTestComplete
        mstrData = New String() {strData}
        mlstEvent.Add("Test")
    End Sub

    ''' <summary>
    ''' Every monitor event is recorded, but only SV1 replaces mstrData, so the polling test can
    ''' check one value.
    ''' </summary>
    Private Sub Monitor(ByVal strEvent As String, ByVal strData As String)
        mlstEvent.Add(strEvent)
        If strEvent = "SV1" Then mstrData = New String() {strData}
    End Sub

    Private Sub mctrlMain_OnDPStatusChanged(ByVal strData As String) Handles mctrlMain.OnDPStatusChanged
        Monitor("DP", strData)
    End Sub
    Private Sub mctrlMain_OnCFStatusChanged(ByVal strData As String) Handles mctrlMain.OnCFStatusChanged
        Monitor("CF", strData)
    End Sub
    Private Sub mctrlMain_OnCNTStatusChanged(ByVal strData As String) Handles mctrlMain.OnCNTStatusChanged
        Monitor("CNT", strData)
    End Sub
    Private Sub mctrlMain_OnPV1StatusChanged(ByVal strData As String) Handles mctrlMain.OnPV1StatusChanged
        Monitor("PV1", strData)
    End Sub
    Private Sub mctrlMain_OnSV1StatusChanged(ByVal strData As String) Handles mctrlMain.OnSV1StatusChanged
        Monitor("SV1", strData)
    End Sub
    Private Sub mctrlMain_OnMV1StatusChanged(ByVal strData As String) Handles mctrlMain.OnMV1StatusChanged
        Monitor("MV1", strData)
    End Sub
    Private Sub mctrlMain_OnMV2StatusChanged(ByVal strData As String) Handles mctrlMain.OnMV2StatusChanged
        Monitor("MV2", strData)
    End Sub
    Private Sub mctrlMain_OnOM1StatusChanged(ByVal strData As String) Handles mctrlMain.OnOM1StatusChanged
        Monitor("OM1", strData)
    End Sub

    Private Sub mctrlMain_OnParamReceivedComplete(ByVal strData() As String, ByVal intBlind() As Integer, ByVal intExec() As Integer) Handles mctrlMain.OnParamReceivedComplete
        ' These arrays are in the order of mParamData.SendCommand(), so tests find entries with
        ' Array.IndexOf.
        mstrData = strData
        mintBlind = intBlind
        mlstEvent.Add("ParamReceived")
    End Sub
    Private Sub mctrlMain_OnReadTypeComplete(ByVal strVersion As String, ByVal strType As String) Handles mctrlMain.OnReadTypeComplete
        mlstEvent.Add("ReadType:" & strVersion & "/" & strType)
    End Sub
    Private Sub mctrlMain_OnGetProgramComplete(ByVal udtData(,) As StepInfo) Handles mctrlMain.OnGetProgramComplete
        mudtProgram = udtData
        mlstEvent.Add("ProgramRead")
    End Sub
    Private Sub mctrlMain_OnProgresStatusChanged(ByVal intCurrent As Integer, ByVal intTotal As Integer) Handles mctrlMain.OnProgresStatusChanged
        ' Progress raised before the parameters arrive is ignored, so "Progress" marks only the
        ' program read.
        If mlstEvent.Contains("ParamReceived") Then mlstEvent.Add("Progress")
    End Sub
    Private Sub mctrlMain_OnParamSendComplete() Handles mctrlMain.OnParamSendComplete
        mlstEvent.Add("ParamSent")
    End Sub
    Private Sub mctrlMain_OnSetProgramComplete() Handles mctrlMain.OnSetProgramComplete
        mlstEvent.Add("ProgramWritten")
    End Sub
    Private Sub mctrlMain_OnAtCommandComplete(ByVal intSw As Integer) Handles mctrlMain.OnAtCommandComplete
        mlstEvent.Add("At:" & intSw)
    End Sub
    Private Sub mctrlMain_OnBackupComplete() Handles mctrlMain.OnBackupComplete
        mlstEvent.Add("Backup")
    End Sub
    Private Sub mctrlMain_OnInitializeComplete() Handles mctrlMain.OnInitializeComplete
        mlstEvent.Add("Initialize")
    End Sub
    Private Sub mctrlMain_OnGetTrendInfo(ByVal udtTrendInfo() As TrendInfo) Handles mctrlMain.OnGetTrendInfo
        mudtTrendInfo = udtTrendInfo
        mlstEvent.Add("TrendInfo")
    End Sub
    Private Sub mctrlMain_OnTrendPAStatusChanged(ByVal intAddr As Integer, ByVal strData As String) Handles mctrlMain.OnTrendPAStatusChanged
        ' Labels carry the address and value, for example "Pa:1=00001", so WaitFor can match an
        ' exact report.
        mlstEvent.Add("Pa:" & intAddr & "=" & strData)
    End Sub
    Private Sub mctrlMain_OnTrendStpStatusChanged(ByVal intAddr As Integer, ByVal strData As String) Handles mctrlMain.OnTrendStpStatusChanged
        mlstEvent.Add("Stp:" & intAddr & "=" & strData)
    End Sub
    Private Sub mctrlMain_OnTrendError(ByVal strErrMsg As String) Handles mctrlMain.OnTrendError
        mlstEvent.Add("TrendError")
    End Sub
    Private Sub mctrlMain_OnCommunicationError() Handles mctrlMain.OnCommunicationError
        mlstEvent.Add("CommunicationError")
    End Sub
#End Region
End Class
