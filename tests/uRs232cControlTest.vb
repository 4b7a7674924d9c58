Imports System.IO
Imports Rs232cControl
Imports SystemDef.SystemDefWrap.cSystemDef
Imports Xunit

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' The stand-in cable and controller (stubs/cable.sh) in the test host's working folder, where
''' the control opens "COM1". The test host runs with the cable's pty shim preloaded (Tests.vbproj).
''' </summary>
Public Class CableFixture
    Implements IDisposable

    Public Sub New()
        Cable("start .")
    End Sub

    ''' <summary>Runs stubs/cable.sh with the given arguments and checks that it succeeded.</summary>
    Public Shared Sub Cable(ByVal strArgs As String)
        Dim strDir As String = Environment.CurrentDirectory
        Do Until File.Exists(Path.Combine(strDir, "stubs", "cable.sh"))
            strDir = Path.GetDirectoryName(strDir)
        Loop
        Using prc As Process = Process.Start(New ProcessStartInfo("sh", """" & Path.Combine(strDir, "stubs", "cable.sh") & """ " & strArgs) With {.UseShellExecute = False})
            Assert.True(prc.WaitForExit(60000))
            Assert.Equal(0, prc.ExitCode)
        End Using
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Cable("stop .")
    End Sub
End Class

''' <summary>Test classes on the stand-in cable share one cable; the tests run one at a time.</summary>
<CollectionDefinition("Cable")>
Public Class CableCollection
    Implements ICollectionFixture(Of CableFixture)
End Class

''' <summary>Waiting in tests whose controls raise their events from the message loop.</summary>
Public Module mPump
    ''' <summary>Pumps messages until fncDone holds (intSeconds at most) and returns whether it does.</summary>
    Public Function PumpUntil(ByVal fncDone As Func(Of Boolean), Optional ByVal intSeconds As Integer = 60) As Boolean
        Dim datEnd As DateTime = DateTime.Now.AddSeconds(intSeconds)
        Do Until fncDone() OrElse DateTime.Now > datEnd
            Application.DoEvents()
            Threading.Thread.Sleep(5)
        Loop
        Return fncDone()
    End Function
End Module

''' <summary>A real uRs232cControl (created, not shown) against the stand-in controller.</summary>
<Collection("Cable")>
Public Class uRs232cControlTest
    Implements IDisposable

    Private WithEvents mctlRs232c As uRs232cControl
    ''' <summary>The events that ended the request, e.g. "Read: DP=00000"</summary>
    Private mstrEvent As String

    Public Sub New()
        mctlRs232c = New uRs232cControl()
        mctlRs232c.CreateControl()
        mctlRs232c.ComSettings = New COM_SETTINGS With {.intPortNo = 1, .intBaudrate = 9600, .intStopBit = 2, .strParity = "N", _
                                                        .intDataLen = 8, .intBcc = 1, .intAddr = 1, .intTimeOut = 1000}
        mctlRs232c.CtrlEnabled(0) = True
        Assert.True(mctlRs232c.CtrlEnabled(0))
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        mctlRs232c.Dispose()
    End Sub

    ''' <summary>Checks that the request went out and waits for its end.</summary>
    Private Function Ask(ByVal intResult As Integer) As String
        Assert.Equal(Success, intResult)
        Return WaitEnd()
    End Function

    ''' <summary>Pumps messages until an event ends the request (5 s at most) and returns it.</summary>
    Private Function WaitEnd() As String
        PumpUntil(Function() mstrEvent IsNot Nothing, 5)
        WaitEnd = mstrEvent
        mstrEvent = Nothing
    End Function

    <Fact>
    Public Sub ReadAnswersUnderTheIdAsked()
        Assert.Equal("Read: DP=00000", Ask(mctlRs232c.SendReadRequest(1, " DP")))
    End Sub

    <Fact>
    Public Sub BlindReadAnswersTheBlindState()
        Assert.Equal("Read:001=1", Ask(mctlRs232c.SendReadBlindRequest(1, "001")))
    End Sub

    <Fact>
    Public Sub WriteThenReadBack()
        Assert.Equal("Write", Ask(mctlRs232c.SendWriteRequest(1, "SLH", "00500")))
        Assert.Equal("Read:SLH=00500", Ask(mctlRs232c.SendReadRequest(1, "SLH")))
    End Sub

    <Fact>
    Public Sub ProgramStepWriteThenReadBackUnderTheSevenCharacterId()
        Assert.Equal("Write", Ask(mctlRs232c.SendWriteRequest(1, "SSV", 2, 3, "00150")))
        Assert.Equal("Read:SSV0203=00150", Ask(mctlRs232c.SendReadRequest(1, "SSV", 2, 3)))
    End Sub

    <Fact>
    Public Sub TestRequestReadsAtTheSettingsAddress()
        Assert.Equal("Test:01.00=True", Ask(mctlRs232c.SendTestRequest("VER")))
    End Sub

    <Fact>
    Public Sub UnknownCommandGetsNak()
        Assert.Equal("Nak:ZZZ=1", Ask(mctlRs232c.SendReadRequest(1, "ZZZ")))
        Assert.Equal("Test:01=False", Ask(mctlRs232c.SendTestRequest("ZZZ")))
    End Sub

    <Fact>
    Public Sub OneRequestAtATime()
        Assert.Equal(Success, mctlRs232c.SendReadRequest(1, "VER"))
        Assert.Equal(Error_, mctlRs232c.SendReadRequest(1, "TTM"))
        Assert.Equal("Read:VER=01.00", WaitEnd())
    End Sub

    <Fact>
    Public Sub PortThatCannotOpenGivesInitErrAndStaysClosed()
        Dim udtCom As COM_SETTINGS = mctlRs232c.ComSettings
        mctlRs232c.CtrlEnabled(0) = False
        udtCom.intPortNo = 9
        mctlRs232c.ComSettings = udtCom
        mctlRs232c.CtrlEnabled(0) = True
        Assert.False(mctlRs232c.CtrlEnabled(0))
        Assert.StartsWith("InitErr:", mstrEvent)
        Assert.Equal(Error_, mctlRs232c.SendReadRequest(1, "VER"))
    End Sub

    <Fact>
    Public Sub StoppedControllerGivesTimeOut()
        CableFixture.Cable("stop . controller")
        Try
            Assert.Equal("TimeOut:VER", Ask(mctlRs232c.SendReadRequest(1, "VER")))
        Finally
            CableFixture.Cable("start .")
        End Try
    End Sub

    <Fact>
    Public Sub BccMismatchGivesFormatError()
        ' The controller leaves BCC off after acknowledging COM " N8N2"; its replies then end
        ' without the BCC this side still expects.
        Assert.Equal("Write", Ask(mctlRs232c.SendWriteRequest(1, "COM", " N8N2")))
        Try
            Assert.Equal("FormatError", Ask(mctlRs232c.SendReadRequest(1, "VER")))
        Finally
            Dim udtCom As COM_SETTINGS = mctlRs232c.ComSettings
            udtCom.intBcc = 0
            mctlRs232c.ComSettings = udtCom
            Assert.Equal("Write", Ask(mctlRs232c.SendWriteRequest(1, "COM", " B8N2")))
        End Try
    End Sub

    Private Sub mctlRs232c_OnReadResponse(ByVal strCommand As String, ByVal strData As String) Handles mctlRs232c.OnReadResponse
        mstrEvent &= "Read:" & strCommand & "=" & strData
    End Sub

    Private Sub mctlRs232c_OnWriteResponse() Handles mctlRs232c.OnWriteResponse
        mstrEvent &= "Write"
    End Sub

    Private Sub mctlRs232c_OnTestResponce(ByVal strData As String, ByVal blnFlg As Boolean) Handles mctlRs232c.OnTestResponce
        mstrEvent &= "Test:" & strData & "=" & blnFlg.ToString()
    End Sub

    Private Sub mctlRs232c_OnErrorResponse(ByVal intErrCode As Integer, ByVal strErrCmd As String) Handles mctlRs232c.OnErrorResponse
        mstrEvent &= "Nak:" & strErrCmd & "=" & intErrCode.ToString()
    End Sub

    Private Sub mctlRs232c_OnResponseTimeOut(ByVal strSndCmd As String) Handles mctlRs232c.OnResponseTimeOut
        mstrEvent &= "TimeOut:" & strSndCmd
    End Sub

    Private Sub mctlRs232c_OnInitErr(ByVal strErrMsg As String) Handles mctlRs232c.OnInitErr
        mstrEvent &= "InitErr:" & strErrMsg
    End Sub

    Private Sub mctlRs232c_OnReceivedFormatError() Handles mctlRs232c.OnReceivedFormatError
        mstrEvent &= "FormatError"
    End Sub
End Class
