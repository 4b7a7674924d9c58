Imports System.IO
Imports ParameterControl
Imports SystemDef.SystemDefWrap.cSystemDef
Imports TempController
Imports Xunit

Public Class mParamDataTest

    <Fact>
    Public Sub SendCommandListsEveryGroupThenTheGroupBlinds()
        ' SendCommand lists the commands of groups 1 to 13 in order, followed by one blind command
        ' per group.
        Dim strCmd() As String = mParamData.SendCommand()
        Assert.Equal(200, strCmd.Length)
        Assert.Equal(New String() {"PAT", " PS"}, strCmd.Take(2).ToArray())
        ' Groups 5 to 8 are the rows of gstrCmdSet05, after group 4 and before group 9.
        Dim intE11 As Integer = Array.IndexOf(strCmd, "E11")
        ' E11 follows TL2 directly.
        Assert.Equal(Array.IndexOf(strCmd, "TL2") + 1, intE11)
        ' E21 comes 7 after E11, so each row of gstrCmdSet05 holds 7 commands, and the four rows
        ' end 28 after E11, where MLF stands.
        Assert.Equal("E21", strCmd(intE11 + 7))
        Assert.Equal("MLF", strCmd(intE11 + 28))
        ' The last 13 entries, one per group, are exactly gstrCmdBlind.
        Assert.Equal(gstrCmdBlind, strCmd.Skip(strCmd.Length - 13).ToArray())
        ' No command appears twice, so every IndexOf lookup here is unambiguous.
        Assert.Equal(strCmd.Length, strCmd.Distinct().Count())
    End Sub

    <Fact>
    Public Sub SetParamArraysLineUpWithTheCommands()
        Dim cls As New cLimitParam
        cls.ValSLH = 300D
        cls.SetRWBL("SLH", New CHECK_VALUE(True, BLND_ON))
        ' SEtBlind is zero-based: index 3 is read back under the blind command "004".
        cls.SEtBlind(3) = BLND_ON
        Dim strCmd() As String = mParamData.SendCommand()
        ' SendData, ExecState and BlindState each give one entry per command, in SendCommand's
        ' order.
        Dim strData() As String = mParamData.SendData(cls)
        Dim intExec() As Integer = mParamData.ExecState(cls)
        Dim intBlind() As Integer = mParamData.BlindState(cls)
        Assert.Equal(strCmd.Length, strData.Length)
        Assert.Equal(strCmd.Length, intExec.Length)
        Assert.Equal(strCmd.Length, intBlind.Length)
        Dim intSLH As Integer = Array.IndexOf(strCmd, "SLH")
        ' 300 is sent as five zero-padded digits.
        Assert.Equal("00300", strData(intSLH))
        Assert.Equal(1, intExec(intSLH))
        Assert.Equal(BLND_ON, intBlind(intSLH))
        ' The command after SLH is not selected, so only SLH's exec flag is 1.
        Assert.Equal(0, intExec(intSLH + 1))
        ' A value never set is sent as "00000".
        Assert.Equal("00000", strData(Array.IndexOf(strCmd, "BKU")))
        Assert.Equal(BLND_ON, intBlind(Array.IndexOf(strCmd, "004")))
        ' The neighbouring group blind stays off.
        Assert.Equal(BLND_OFF, intBlind(Array.IndexOf(strCmd, "005")))
    End Sub

    Private Shared Function Program() As StepInfo(,)
        Dim udt(1, 2) As StepInfo
        For p As Integer = 0 To 1
            For s As Integer = 0 To 2
                ' The set temperature encodes pattern and step: pattern 1, step 2 gives "00102".
                udt(p, s).strSetTemp = Format(100 * p + s, "00000")
                udt(p, s).strWait = "00001"
                udt(p, s).strTimer1 = "00002"
                udt(p, s).strTimer2 = "00003"
                udt(p, s).strTimer3 = "00004"
                udt(p, s).strTimer4 = "00005"
                udt(p, s).strML = "00006"
                udt(p, s).strSetTime = Format(10 + s, "00000")
            Next
        Next
        Return udt
    End Function

    <Fact>
    Public Sub ProgramDataIsCommandPatternStepData()
        Dim strPrg() As String = mParamData.ProgramData(Program())
        ' Each step makes 8 strings, so 2 patterns of 3 steps give 48.
        Assert.Equal(2 * 3 * 8, strPrg.Length)
        ' Each string is the command, then pattern and step as two digits each, counted from 1,
        ' then the five-digit value.
        Assert.Equal("SSV010100000", strPrg(0))
        ' Entry 7 is the last of step (0, 0): STI carries the set time, which is 10 for step 0.
        Assert.Equal("STI010100010", strPrg(7))
        ' Entry 40 is the sixth step in pattern-major order, that is pattern 2, step 3, whose set
        ' temperature is "00102".
        Assert.Equal("SSV020300102", strPrg(5 * 8))
        ' No program gives no data, rather than an empty array.
        Assert.Null(mParamData.ProgramData(Nothing))
    End Sub

    <Fact>
    Public Sub SettingsFileRoundTrip()
        Dim cls As New cLimitParam
        cls.ValDP = 1
        cls.ValSLH = 123.4D
        cls.SetParam("COM", 3, "1")
        cls.SetRWBL("E3T", New CHECK_VALUE(True, BLND_ON))
        ' A temporary file is used, and it is deleted in Finally even when an assert fails.
        Dim strPath As String = Path.GetTempFileName()
        Try
            mParamData.SaveParamFile(strPath, cls, Program(), "1.02", "TTM-204")
            Dim strData() As String = Nothing
            Dim intBlind() As Integer = Nothing
            Dim intExec() As Integer = Nothing
            Dim udtProgram(,) As StepInfo = Nothing
            Dim strVer As String = Nothing
            Dim strType As String = Nothing
            ' Loading fills each ByRef argument and returns Success.
            Assert.Equal(Success, mParamData.LoadParamFile(strPath, strData, intBlind, intExec, udtProgram, strVer, strType))
            Assert.Equal("1.02", strVer)
            Assert.Equal("TTM-204", strType)
            ' The loaded arrays must equal what SendData, BlindState and ExecState give for the
            ' same parameters.
            Assert.Equal(mParamData.SendData(cls), strData)
            Assert.Equal(mParamData.BlindState(cls), intBlind)
            Assert.Equal(mParamData.ExecState(cls), intExec)
            Assert.Equal(Program(), udtProgram)

            ' A short line, a letter in a number column, a program step missing or renumbered.
            Dim strSaved() As String = File.ReadAllLines(strPath)
            ' Swapped returns the saved lines with prefix f replaced by t on each line that starts
            ' with f.
            Dim Swapped As Func(Of String, String, String()) = _
                Function(f, t) strSaved.Select(Function(l) If(l.StartsWith(f), t & l.Substring(f.Length), l)).ToArray()
            ' The five bad files are a two-line file, a " P1," line with a letter appended, a step
            ' field of "xx", the step "PRG,1,2," dropped, and that step renumbered to 200.
            For Each strBad As String() In New String()() {New String() {"VER,1", "PAT,00001,1,1"}, _
                    strSaved.Select(Function(l) If(l.StartsWith(" P1,"), l & "x", l)).ToArray(), Swapped("PRG,1,2,", "PRG,1,xx,"), _
                    strSaved.Where(Function(l) Not l.StartsWith("PRG,1,2,")).ToArray(), Swapped("PRG,1,2,", "PRG,1,200,")}
                File.WriteAllLines(strPath, strBad)
                ' Each bad file must make the load return Error_.
                Assert.Equal(Error_, mParamData.LoadParamFile(strPath, strData, intBlind, intExec, udtProgram, strVer, strType))
            Next
        Finally
            File.Delete(strPath)
        End Try
    End Sub
End Class
