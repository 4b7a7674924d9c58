Imports ParameterControl
Imports SystemDef.SystemDefWrap.cSystemDef
Imports TempController
Imports Xunit

''' <summary>
''' Exercises cLimitParam through xUnit facts, each on a fresh instance. They cover group lookup by
''' number, setting single values by number, by combo index and by text, and the read/write and
''' blind flags. They also cover the bulk SetParam fed with the command list, data, blind and
''' execution arrays that mParamData builds, and rescaling when the input type or decimal point
''' changes. Throughout, a return of 1 means the input was accepted and 0 means it was refused.
''' </summary>
Public Class cLimitParamTest

    ''' <summary>All groups applied to a fresh cLimitParam the way the program joins them.</summary>
    Private Shared Function Apply(ByVal clsFrom As cLimitParam, ByVal clsTo As cLimitParam, Optional ByVal intLoadFile As Integer = 1) As Integer
        ' Every array comes from clsFrom, so clsTo takes over its values and states together;
        ' intLoadFile defaults to 1, and only the selected-values test passes 0.
        Return clsTo.SetParam(mParamData.SendCommand(), mParamData.SendData(clsFrom), mParamData.BlindState(clsFrom), mParamData.ExecState(clsFrom), intLoadFile)
    End Function

    <Fact>
    Public Sub GetParamGivesEveryGroupAndLimitsFromTheInputType()
        Dim cls As New cLimitParam
        For intSEt As Integer = 1 To 13
            Assert.NotNull(cls.GetParam(intSEt))
        Next
        ' Group numbers outside 1 to 13 give Nothing rather than throwing.
        Assert.Null(cls.GetParam(0))
        Assert.Null(cls.GetParam(14))

        Dim udtSLH As ITEM_INFO = cls.GetParam(4, "SLH")
        Assert.Equal(CDec(cls.SlhTable(0)), udtSLH.LimitParam.decMax)
        ' A fresh instance has SLL 0 (see the selected-values test), so SLH's lower limit there is
        ' 5.
        Assert.Equal(cls.ValSLL + 5D, udtSLH.LimitParam.decMin)
        Assert.Equal(1200D, udtSLH.EditValue.decParam)
        Assert.Equal(4, udtSLH.EditValue.strIdx.Length)
        Assert.Equal("1", cls.GetParam(4, "CNT").EditValue.strIdx(0))
    End Sub

    <Fact>
    Public Sub SetParamByNumberComboCodeAndText()
        Dim cls As New cLimitParam
        Assert.Equal(1, cls.SetParam("SLH", 500D))
        Assert.Equal(500D, cls.ValSLH)
        Assert.Equal(1, cls.SetParam("ADR", 5D))
        Assert.Equal(5, cls.ValADR)

        ' CNT 0 is ON/OFF control, which rules out a negative PBB.
        Assert.Equal(-100D, cls.GetParam(4, "PBB").LimitParam.decMin)
        ' With a third argument, the value comes from that argument (an index here, text for BPS),
        ' and the numeric argument is passed as 0.
        Assert.Equal(1, cls.SetParam("CNT", 0, 0))
        Assert.Equal(0, cls.ValCNT)
        Assert.Equal(0D, cls.GetParam(4, "PBB").LimitParam.decMin)

        Assert.Equal(1, cls.SetParam("BPS", 0, "19.2"))
        Assert.Equal("00192", cls.ParamSendFormat(12)(SEt12.BPS))
    End Sub

    <Fact>
    Public Sub UnknownCommandsAreRefused()
        Dim cls As New cLimitParam
        Assert.Equal(0, cls.SetParam("XYZ", 1D))
        Assert.Equal(0, cls.SetParam("XYZ", 0, 1))
        Assert.Equal(0, cls.SetParam("XYZ", 0, "1"))
        Assert.Equal(0, cls.SetRWBL("XYZ", New CHECK_VALUE(True, BLND_ON)))
        ' A command list without group 9's blind command "009" fails the bulk set.
        Dim strCmd() As String = mParamData.SendCommand()
        strCmd(Array.IndexOf(strCmd, "009")) = "XYZ"
        Assert.Equal(0, cls.SetParam(strCmd, mParamData.SendData(cls), mParamData.BlindState(cls), mParamData.ExecState(cls), 1))
    End Sub

    <Fact>
    Public Sub SetRWBLShowsInSEtParamRWAndBL()
        Dim cls As New cLimitParam
        Assert.Equal(1, cls.SetRWBL("SLL", New CHECK_VALUE(True, BLND_ON)))
        Assert.Equal(1, cls.SetRWBL("E2H", New CHECK_VALUE(True, BLND_ON)))
        ' SLL sits at index 1 of group 4, so its RW becomes 1 and its BL 0, while its neighbours
        ' keep RW 0 and BL 1.
        Assert.Equal(New Integer() {0, 1, 0}, cls.SEtParamRW(4).Take(3).ToArray())
        Assert.Equal(New Integer() {1, 0, 1}, cls.SEtParamBL(4).Take(3).ToArray())
        ' The ExH slot uses the same index in several groups; E2H marks it only in group 6.
        Assert.Equal(1, cls.SEtParamRW(6)(SEtxx.IDX_ExH))
        Assert.Equal(0, cls.SEtParamRW(5)(SEtxx.IDX_ExH))
        Assert.Null(cls.SEtParamRW(14))
    End Sub

    <Fact>
    Public Sub BulkSetParamRoundTripsParamSendFormat()
        Dim clsFrom As New cLimitParam
        clsFrom.ValDP = 1
        clsFrom.ValSLH = 123.4D
        clsFrom.ValPVS = 2.5D
        clsFrom.ValMH3 = 55.5D
        clsFrom.SetParam("COM", 2, "e")
        clsFrom.SetRWBL("SLH", New CHECK_VALUE(True, BLND_ON))
        ' SEtBlind is indexed by group number; blinding groups 8 and 12 makes the round trip carry
        ' group-level blind state as well.
        clsFrom.SEtBlind(8) = BLND_ON
        clsFrom.SEtBlind(12) = BLND_ON

        Dim clsTo As New cLimitParam
        Assert.Equal(1, Apply(clsFrom, clsTo))
        For intSEt As Integer = 1 To 13
            ' Group 11's send format is not compared, but its RW and BL flags still are.
            If intSEt <> 11 Then Assert.Equal(clsFrom.ParamSendFormat(intSEt), clsTo.ParamSendFormat(intSEt))
            Assert.Equal(clsFrom.SEtParamRW(intSEt), clsTo.SEtParamRW(intSEt))
            Assert.Equal(clsFrom.SEtParamBL(intSEt), clsTo.SEtParamBL(intSEt))
        Next
        Assert.Equal(clsFrom.SEtBlind, clsTo.SEtBlind)
        Assert.Equal(123.4D, clsTo.ValSLH)
    End Sub

    <Fact>
    Public Sub BulkSetParamTakesOnlySelectedValuesUnlessLoadingAFile()
        Dim clsFrom As New cLimitParam
        clsFrom.ValSLL = 100D
        clsFrom.ValPAT = 3D
        clsFrom.SetRWBL("PAT", New CHECK_VALUE(True, BLND_OFF))
        Dim clsTo As New cLimitParam
        ' With intLoadFile 0, only PAT, which is selected through SetRWBL, is copied; SLL stays 0
        ' although clsFrom holds 100.
        Assert.Equal(1, Apply(clsFrom, clsTo, 0))
        Assert.Equal(3D, clsTo.ValPAT)
        Assert.Equal(0D, clsTo.ValSLL)
    End Sub

    <Fact>
    Public Sub InputTypeChangeRescalesAndClamps()
        Dim cls As New cLimitParam
        ' Type 2 allows -200 to 400, so SLH 1200 is capped.
        cls.ValINP = 2
        Assert.Equal(400D, cls.ValSLH)
        ' Industrial input with one decimal place, then back to temperature divides by ten.
        cls.ValINP = 15
        cls.ValDP = 1
        cls.ValWZ1 = 250D
        cls.ValINP = 0
        Assert.Equal(25D, cls.ValWZ1)
        ' With no argument, IsInpType judges the current type; it gives 0 for type 0 and 1 for the
        ' industrial type 15.
        Assert.Equal(0, cls.IsInpType())
        Assert.Equal(1, cls.IsInpType(15))
    End Sub

    <Fact>
    Public Sub DecimalPointChangeRescalesIndustrialValuesOnly()
        Dim cls As New cLimitParam
        cls.ValFSH = 1000D
        cls.ValDP = 1
        ' With a temperature input, a DP change leaves FSH at 1000. Only under type 15 does DP 1
        ' divide it to 100, whose send form, without its decimal point, reads 01000.
        Assert.Equal(1000D, cls.ValFSH)
        cls.ValDP = 0
        cls.ValINP = 15
        cls.ValDP = 1
        Assert.Equal(100D, cls.ValFSH)
        Assert.Equal("01000", cls.ParamSendFormat(10)(SEt10.FSH))
    End Sub
End Class
