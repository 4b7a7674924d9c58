' Connects one shared cLimitParam object to the SEt04 group of parameters. GetParam builds a
' Hashtable of editor entries keyed by a label, each holding limits, the current value and a
' CHECK_VALUE. Many of those limits depend on ValDP, the input type and the current values of
' other parameters. The three SetParam overloads write values back: one for numbers, one for combo
' selections, and one that decodes whole arrays of command codes, digit strings, blind values and
' execute flags. GetParamSendFormat reverses that decoding, and every lookup by command code uses
' Array.IndexOf on gstrCmdSet04, so that array's order must match the SEt04 values.
Imports SystemDef.SystemDefWrap.cSystemDef

Public Class cSEt04Param
    ''' <summary>
    ''' The single parameter store for this class. Every method reads and writes its members
    ''' directly, so a value stored by SetParam appears in the next GetParam or GetParamSendFormat
    ''' call.
    ''' </summary>
    Private mclsLimitParam As cLimitParam

    ''' <summary>
    ''' Must be given a usable object, since every other member dereferences it without checking.
    ''' </summary>
    Public Sub New(ByVal clsLimitParam As cLimitParam)
        mclsLimitParam = clsLimitParam
    End Sub

    ''' <summary>
    ''' Adds one ITEM_INFO per shown item in a fixed order, keyed by label. Several keys start with
    ''' a space (" AT", " P1", " I1", " T1", " DB" and others), so readers must use exactly the same
    ''' strings. The limit and item variables are reused from block to block, so any field a block
    ''' does not assign keeps the value from the block before it; moving blocks changes what those
    ''' fields hold.
    ''' </summary>
    Public Function GetParam() As Hashtable
        Dim udtLimitParam As LIMIT_PARAM
        Dim udtItemInfo As ITEM_INFO = ITEM_INFO.Init
        'Hashtable作成
        GetParam = New Hashtable
        udtItemInfo = ITEM_INFO.Init
        'SLH表示
        If mclsLimitParam.IsInpType = InpTyp.TEMP Then
            ' For TEMP input the table entry is the maximum as it stands. Otherwise the entry is a
            ' raw count scaled by the decimal point, e.g. an entry of 10000 with ValDP 1 gives
            ' 1000.0.
            udtLimitParam.decMax = CDec(mclsLimitParam.SlhTable(mclsLimitParam.ValINP))
            ' SLH must stay 5 above SLL for TEMP input. The other branch keeps a gap of 50 counts,
            ' so ValSLL 0 gives a minimum of 5.0 with ValDP 1 and 0.50 with ValDP 2.
            udtLimitParam.decMin = mclsLimitParam.ValSLL + CDec(5)
        Else
            udtLimitParam.decMax = CDec(mclsLimitParam.SlhTable(mclsLimitParam.ValINP) * (10 ^ -mclsLimitParam.ValDP))
            udtLimitParam.decMin = CDec(mclsLimitParam.ValSLL + 50 * 10 ^ -mclsLimitParam.ValDP)
        End If
        ' One step is one unit of the last shown digit: ValDP 0 gives 1, ValDP 2 gives 0.01.
        udtLimitParam.decIncriment = CDec(10 ^ -mclsLimitParam.ValDP)
        udtLimitParam.intDecimalPlaces = mclsLimitParam.ValDP
        udtItemInfo.LimitParam = udtLimitParam
        udtItemInfo.EditValue.decParam = mclsLimitParam.ValSLH
        udtItemInfo.CheckValue = mclsLimitParam.SEt04ParamRWBL(SEt04.SLH)
        GetParam.Item("SLH") = udtItemInfo
        'SLL表示
        If mclsLimitParam.IsInpType = InpTyp.TEMP Then
            ' Mirrors the SLH rule. SLL's ceiling is SLH minus the same gap, so the two stay at
            ' least that far apart as long as each edit keeps within its range.
            udtLimitParam.decMax = mclsLimitParam.ValSLH - CDec(5)
            udtLimitParam.decMin = CDec(mclsLimitParam.SllTable(mclsLimitParam.ValINP))
        Else
            udtLimitParam.decMax = CDec(mclsLimitParam.ValSLH - 50 * 10 ^ -mclsLimitParam.ValDP)
            udtLimitParam.decMin = CDec(mclsLimitParam.SllTable(mclsLimitParam.ValINP) * (10 ^ -mclsLimitParam.ValDP))
        End If
        udtLimitParam.decIncriment = CDec(10 ^ -mclsLimitParam.ValDP)
        udtLimitParam.intDecimalPlaces = mclsLimitParam.ValDP
        udtItemInfo.LimitParam = udtLimitParam
        udtItemInfo.EditValue.decParam = mclsLimitParam.ValSLL
        udtItemInfo.CheckValue = mclsLimitParam.SEt04ParamRWBL(SEt04.SLL)
        GetParam.Item("SLL") = udtItemInfo
        'CNT表示
        udtItemInfo = ITEM_INFO.Init
        udtItemInfo.EditValue.strIdx(0) = CStr(mclsLimitParam.ValCNT)
        udtItemInfo.CheckValue = mclsLimitParam.SEt04ParamRWBL(SEt04.CNT)
        GetParam.Item("CNT") = udtItemInfo
        'DIR表示
        udtItemInfo = ITEM_INFO.Init
        udtItemInfo.EditValue.strIdx(0) = CStr(mclsLimitParam.ValDIR)
        udtItemInfo.CheckValue = mclsLimitParam.SEt04ParamRWBL(SEt04.DIR)
        GetParam.Item("DIR") = udtItemInfo
        'MV1表示
        udtItemInfo = ITEM_INFO.Init
        ' MV1 has a fixed range of 0 to 100 in steps of 0.1, whatever ValDP is, and
        ' GetParamSendFormat sends it multiplied by 10.
        udtLimitParam.decMax = CDec(100)
        udtLimitParam.decMin = CDec(0)
        udtLimitParam.decIncriment = CDec(0.1)
        udtLimitParam.intDecimalPlaces = 1
        udtItemInfo.LimitParam = udtLimitParam
        udtItemInfo.EditValue.decParam = mclsLimitParam.ValMV1
        udtItemInfo.CheckValue = mclsLimitParam.SEt04ParamRWBL(SEt04.MV1)
        GetParam.Item("MV1") = udtItemInfo
        'TUN表示
        udtItemInfo = ITEM_INFO.Init
        udtItemInfo.EditValue.strIdx(0) = CStr(mclsLimitParam.ValTUN)
        udtItemInfo.CheckValue = mclsLimitParam.SEt04ParamRWBL(SEt04.TUN)
        GetParam.Item("TUN") = udtItemInfo
        'ATG表示
        udtItemInfo = ITEM_INFO.Init
        ' ATG uses a fixed range of 0.1 to 10 in tenths, which GetParamSendFormat also sends
        ' multiplied by 10.
        udtLimitParam.decMax = CDec(10)
        udtLimitParam.decMin = CDec(0.1)
        udtLimitParam.decIncriment = CDec(0.1)
        udtLimitParam.intDecimalPlaces = 1
        udtItemInfo.LimitParam = udtLimitParam
        udtItemInfo.EditValue.decParam = mclsLimitParam.ValATG
        udtItemInfo.CheckValue = mclsLimitParam.SEt04ParamRWBL(SEt04.ATG)
        GetParam.Item("ATG") = udtItemInfo
        'ATC表示
        udtItemInfo = ITEM_INFO.Init
        ' For TEMP the ceiling is 999 or 999.9, depending on whether a decimal is shown. Otherwise
        ' it is 9999 counts scaled by ValDP, e.g. ValDP 2 gives 99.99.
        If mclsLimitParam.IsInpType = InpTyp.TEMP Then
            If mclsLimitParam.ValDP = 0 Then
                udtLimitParam.decMax = CDec(999)
                udtLimitParam.decMin = CDec(0)
            Else
                udtLimitParam.decMax = CDec(999.9)
                udtLimitParam.decMin = CDec(0)
            End If
        Else
            udtLimitParam.decMax = CDec(9999 * 10 ^ -mclsLimitParam.ValDP)
            udtLimitParam.decMin = CDec(0)
        End If
        udtLimitParam.decIncriment = CDec(10 ^ -mclsLimitParam.ValDP)
        udtLimitParam.intDecimalPlaces = mclsLimitParam.ValDP
        udtItemInfo.LimitParam = udtLimitParam
        udtItemInfo.EditValue.decParam = mclsLimitParam.ValATC
        udtItemInfo.CheckValue = mclsLimitParam.SEt04ParamRWBL(SEt04.ATC)
        GetParam.Item("ATC") = udtItemInfo
        'AT1表示
        udtItemInfo = ITEM_INFO.Init
        ' AT1, AT2 and AT3 sit in bands between neighbouring values: SLL to PM1, PM1 to PM2, and
        ' PM2 to SLH. These are read when GetParam runs, so the bands move whenever PM1, PM2, SLL
        ' or SLH change.
        udtLimitParam.decMax = mclsLimitParam.ValPM1
        udtLimitParam.decMin = mclsLimitParam.ValSLL
        udtLimitParam.decIncriment = CDec(10 ^ -mclsLimitParam.ValDP)
        udtLimitParam.intDecimalPlaces = mclsLimitParam.ValDP
        udtItemInfo.LimitParam = udtLimitParam
        udtItemInfo.EditValue.decParam = mclsLimitParam.ValAT1
        udtItemInfo.CheckValue = mclsLimitParam.SEt04ParamRWBL(SEt04.AT1)
        GetParam.Item("AT1") = udtItemInfo
        'AT2表示
        udtItemInfo = ITEM_INFO.Init
        udtLimitParam.decMax = mclsLimitParam.ValPM2
        udtLimitParam.decMin = mclsLimitParam.ValPM1
        udtLimitParam.decIncriment = CDec(10 ^ -mclsLimitParam.ValDP)
        udtLimitParam.intDecimalPlaces = mclsLimitParam.ValDP
        udtItemInfo.LimitParam = udtLimitParam
        udtItemInfo.EditValue.decParam = mclsLimitParam.ValAT2
        udtItemInfo.CheckValue = mclsLimitParam.SEt04ParamRWBL(SEt04.AT2)
        GetParam.Item("AT2") = udtItemInfo
        'AT3表示
        udtItemInfo = ITEM_INFO.Init
        udtLimitParam.decMax = mclsLimitParam.ValSLH
        udtLimitParam.decMin = mclsLimitParam.ValPM2
        udtLimitParam.decIncriment = CDec(10 ^ -mclsLimitParam.ValDP)
        udtLimitParam.intDecimalPlaces = mclsLimitParam.ValDP
        udtItemInfo.LimitParam = udtLimitParam
        udtItemInfo.EditValue.decParam = mclsLimitParam.ValAT3
        udtItemInfo.CheckValue = mclsLimitParam.SEt04ParamRWBL(SEt04.AT3)
        GetParam.Item("AT3") = udtItemInfo
        ' The " AT" entry reuses the AT3 item as it stands, with AT3's limits and value, and only
        ' swaps in ATR's check value. ATR itself holds no value: SetParam ignores it and
        ' GetParamSendFormat sends zeros.
        udtItemInfo.CheckValue = mclsLimitParam.SEt04ParamRWBL(SEt04.ATR)
        GetParam.Item(" AT") = udtItemInfo
        'P1表示
        udtItemInfo = ITEM_INFO.Init
        ' P1's limits of 0.1 to 200 in tenths stay in place for P2 and P3, which replace only the
        ' value and check value.
        udtLimitParam.decMax = CDec(200)
        udtLimitParam.decMin = CDec(0.1)
        udtLimitParam.decIncriment = CDec(0.1)
        udtLimitParam.intDecimalPlaces = 1
        udtItemInfo.LimitParam = udtLimitParam
        udtItemInfo.EditValue.decParam = mclsLimitParam.ValP1
        udtItemInfo.CheckValue = mclsLimitParam.SEt04ParamRWBL(SEt04.P1)
        GetParam.Item(" P1") = udtItemInfo
        'P2表示
        udtItemInfo.EditValue.decParam = mclsLimitParam.ValP2
        udtItemInfo.CheckValue = mclsLimitParam.SEt04ParamRWBL(SEt04.P2)
        GetParam.Item(" P2") = udtItemInfo
        'P3表示
        udtItemInfo.EditValue.decParam = mclsLimitParam.ValP3
        udtItemInfo.CheckValue = mclsLimitParam.SEt04ParamRWBL(SEt04.P3)
        GetParam.Item(" P3") = udtItemInfo
        'I1表示
        udtLimitParam.decMax = CDec(3600)
        udtLimitParam.decMin = CDec(0)
        udtLimitParam.decIncriment = CDec(1)
        udtLimitParam.intDecimalPlaces = 0
        udtItemInfo.LimitParam = udtLimitParam
        ' The integer values are converted to Decimal because decParam is the field the editor
        ' reads for numeric entries.
        udtItemInfo.EditValue.decParam = CDec(mclsLimitParam.ValI1)
        udtItemInfo.CheckValue = mclsLimitParam.SEt04ParamRWBL(SEt04.I1)
        GetParam.Item(" I1") = udtItemInfo
        'D1表示
        udtItemInfo.EditValue.decParam = CDec(mclsLimitParam.ValD1)
        udtItemInfo.CheckValue = mclsLimitParam.SEt04ParamRWBL(SEt04.D1)
        GetParam.Item(" D1") = udtItemInfo
        'I2表示
        udtItemInfo.EditValue.decParam = CDec(mclsLimitParam.ValI2)
        udtItemInfo.CheckValue = mclsLimitParam.SEt04ParamRWBL(SEt04.I2)
        GetParam.Item(" I2") = udtItemInfo
        'D2表示
        udtItemInfo.EditValue.decParam = CDec(mclsLimitParam.ValD2)
        udtItemInfo.CheckValue = mclsLimitParam.SEt04ParamRWBL(SEt04.D2)
        GetParam.Item(" D2") = udtItemInfo
        'I3表示
        udtItemInfo.EditValue.decParam = CDec(mclsLimitParam.ValI3)
        udtItemInfo.CheckValue = mclsLimitParam.SEt04ParamRWBL(SEt04.I3)
        GetParam.Item(" I3") = udtItemInfo
        'D3表示
        udtItemInfo.EditValue.decParam = CDec(mclsLimitParam.ValD3)
        udtItemInfo.CheckValue = mclsLimitParam.SEt04ParamRWBL(SEt04.D3)
        GetParam.Item(" D3") = udtItemInfo
        'LP1表示
        udtItemInfo.EditValue.decParam = CDec(mclsLimitParam.ValLP1)
        udtItemInfo.CheckValue = mclsLimitParam.SEt04ParamRWBL(SEt04.LP1)
        GetParam.Item("LP1") = udtItemInfo
        'LP2表示
        udtItemInfo.EditValue.decParam = CDec(mclsLimitParam.ValLP2)
        udtItemInfo.CheckValue = mclsLimitParam.SEt04ParamRWBL(SEt04.LP2)
        GetParam.Item("LP2") = udtItemInfo

        'PM1表示
        udtItemInfo = ITEM_INFO.Init
        ' PM1 may range from SLL up to SLH minus the same gap used between SLH and SLL: 5 for
        ' TEMP, 50 counts otherwise.
        If mclsLimitParam.IsInpType = InpTyp.TEMP Then
            udtLimitParam.decMax = mclsLimitParam.ValSLH - CDec(5)
            udtLimitParam.decMin = mclsLimitParam.ValSLL
        Else
            udtLimitParam.decMax = CDec(mclsLimitParam.ValSLH - 50 * 10 ^ -mclsLimitParam.ValDP)
            udtLimitParam.decMin = mclsLimitParam.ValSLL
        End If
        udtLimitParam.decIncriment = CDec(10 ^ -mclsLimitParam.ValDP)
        udtLimitParam.intDecimalPlaces = mclsLimitParam.ValDP
        udtItemInfo.LimitParam = udtLimitParam
        udtItemInfo.EditValue.decParam = mclsLimitParam.ValPM1
        udtItemInfo.CheckValue = mclsLimitParam.SEt04ParamRWBL(SEt04.PM1)
        GetParam.Item("PM1") = udtItemInfo
        'PM2表示
        udtItemInfo = ITEM_INFO.Init
        ' PM2 lies between the current PM1 and SLH, which keeps the order SLL ≤ PM1 ≤ PM2 ≤ SLH
        ' that the AT1 to AT3 bands rely on.
        udtLimitParam.decMax = mclsLimitParam.ValSLH
        udtLimitParam.decMin = mclsLimitParam.ValPM1
        udtLimitParam.decIncriment = CDec(10 ^ -mclsLimitParam.ValDP)
        udtLimitParam.intDecimalPlaces = mclsLimitParam.ValDP
        udtItemInfo.LimitParam = udtLimitParam
        udtItemInfo.EditValue.decParam = mclsLimitParam.ValPM2
        udtItemInfo.CheckValue = mclsLimitParam.SEt04ParamRWBL(SEt04.PM2)
        GetParam.Item("PM2") = udtItemInfo
        'T1表示
        udtLimitParam.decMax = CDec(120)
        udtLimitParam.decMin = CDec(0.1)
        udtLimitParam.decIncriment = CDec(0.1)
        udtLimitParam.intDecimalPlaces = 1
        udtItemInfo.LimitParam = udtLimitParam
        udtItemInfo.EditValue.decParam = mclsLimitParam.ValT1
        udtItemInfo.CheckValue = mclsLimitParam.SEt04ParamRWBL(SEt04.T1)
        GetParam.Item(" T1") = udtItemInfo
        'T2表示
        udtItemInfo.EditValue.decParam = mclsLimitParam.ValT2
        udtItemInfo.CheckValue = mclsLimitParam.SEt04ParamRWBL(SEt04.T2)
        GetParam.Item(" T2") = udtItemInfo
        'ARW表示
        udtLimitParam.decMax = CDec(110)
        udtLimitParam.decMin = CDec(0)
        udtLimitParam.decIncriment = CDec(0.1)
        udtLimitParam.intDecimalPlaces = 1
        udtItemInfo.LimitParam = udtLimitParam
        udtItemInfo.EditValue.decParam = mclsLimitParam.ValARW
        udtItemInfo.CheckValue = mclsLimitParam.SEt04ParamRWBL(SEt04.ARW)
        GetParam.Item("ARW") = udtItemInfo
        '1PS表示
        udtItemInfo = ITEM_INFO.Init
        ' Uses the same TEMP and ValDP ceiling rule as ATC. 2PS, CC1 and CC2 follow without
        ' changing these limits, so they share them.
        If mclsLimitParam.IsInpType = InpTyp.TEMP Then
            If mclsLimitParam.ValDP = 0 Then
                udtLimitParam.decMax = CDec(999)
                udtLimitParam.decMin = CDec(0)
            Else
                udtLimitParam.decMax = CDec(999.9)
                udtLimitParam.decMin = CDec(0)
            End If
        Else
            udtLimitParam.decMax = CDec(9999 * 10 ^ -mclsLimitParam.ValDP)
            udtLimitParam.decMin = CDec(0)
        End If
        udtLimitParam.decIncriment = CDec(10 ^ -mclsLimitParam.ValDP)
        udtLimitParam.intDecimalPlaces = mclsLimitParam.ValDP
        udtItemInfo.LimitParam = udtLimitParam
        udtItemInfo.EditValue.decParam = mclsLimitParam.Val1PS
        udtItemInfo.CheckValue = mclsLimitParam.SEt04ParamRWBL(SEt04._1PS)
        GetParam.Item("1PS") = udtItemInfo
        '2PS表示
        udtItemInfo.EditValue.decParam = mclsLimitParam.Val2PS
        udtItemInfo.CheckValue = mclsLimitParam.SEt04ParamRWBL(SEt04._2PS)
        GetParam.Item("2PS") = udtItemInfo
        'CC1表示
        udtItemInfo.EditValue.decParam = mclsLimitParam.ValCC1
        udtItemInfo.CheckValue = mclsLimitParam.SEt04ParamRWBL(SEt04.CC1)
        GetParam.Item("CC1") = udtItemInfo
        'CC2表示
        udtItemInfo.EditValue.decParam = mclsLimitParam.ValCC2
        udtItemInfo.CheckValue = mclsLimitParam.SEt04ParamRWBL(SEt04.CC2)
        GetParam.Item("CC2") = udtItemInfo
        'CMD表示
        udtItemInfo = ITEM_INFO.Init
        udtItemInfo.EditValue.strIdx(0) = CStr(mclsLimitParam.ValCMD)
        udtItemInfo.CheckValue = mclsLimitParam.SEt04ParamRWBL(SEt04.CMD)
        GetParam.Item("CMD") = udtItemInfo
        'CP1表示
        udtItemInfo = ITEM_INFO.Init
        ' The range is symmetric around zero, e.g. ValDP 1 with non-TEMP input gives -999.9 to
        ' 999.9. This block does not assign intDecimalPlaces, so it keeps ValDP from the 1PS
        ' block. CP2 and DB reuse these limits.
        If mclsLimitParam.IsInpType = InpTyp.TEMP Then
            If mclsLimitParam.ValDP = 0 Then
                udtLimitParam.decMax = CDec(999)
                udtLimitParam.decMin = CDec(-999)
            Else
                udtLimitParam.decMax = CDec(999.9)
                udtLimitParam.decMin = CDec(-999.9)
            End If
        Else
            udtLimitParam.decMax = CDec(9999 * 10 ^ -mclsLimitParam.ValDP)
            udtLimitParam.decMin = CDec(-9999 * 10 ^ -mclsLimitParam.ValDP)
        End If
        udtLimitParam.decIncriment = CDec(10 ^ -mclsLimitParam.ValDP)
        udtItemInfo.LimitParam = udtLimitParam
        udtItemInfo.EditValue.decParam = mclsLimitParam.ValCP1
        udtItemInfo.CheckValue = mclsLimitParam.SEt04ParamRWBL(SEt04.CP1)
        GetParam.Item("CP1") = udtItemInfo
        'CP2表示
        udtItemInfo.EditValue.decParam = mclsLimitParam.ValCP2
        udtItemInfo.CheckValue = mclsLimitParam.SEt04ParamRWBL(SEt04.CP2)
        GetParam.Item("CP2") = udtItemInfo
        'DB表示
        udtItemInfo.EditValue.decParam = mclsLimitParam.ValDB
        udtItemInfo.CheckValue = mclsLimitParam.SEt04ParamRWBL(SEt04.DB)
        GetParam.Item(" DB") = udtItemInfo
        'MV2表示
        udtLimitParam.decMax = CDec(100)
        udtLimitParam.decMin = CDec(0)
        udtLimitParam.decIncriment = CDec(0.1)
        udtLimitParam.intDecimalPlaces = 1
        udtItemInfo.LimitParam = udtLimitParam
        udtItemInfo.EditValue.decParam = mclsLimitParam.ValMV2
        udtItemInfo.CheckValue = mclsLimitParam.SEt04ParamRWBL(SEt04.MV2)
        GetParam.Item("MV2") = udtItemInfo
        'PC1表示
        udtLimitParam.decMax = CDec(10)
        udtLimitParam.decMin = CDec(0.1)
        udtLimitParam.decIncriment = CDec(0.01)
        udtLimitParam.intDecimalPlaces = 2
        udtItemInfo.LimitParam = udtLimitParam
        udtItemInfo.EditValue.decParam = mclsLimitParam.ValPC1
        udtItemInfo.CheckValue = mclsLimitParam.SEt04ParamRWBL(SEt04.PC1)
        GetParam.Item("PC1") = udtItemInfo
        'PC2表示
        udtItemInfo.EditValue.decParam = mclsLimitParam.ValPC2
        udtItemInfo.CheckValue = mclsLimitParam.SEt04ParamRWBL(SEt04.PC2)
        GetParam.Item("PC2") = udtItemInfo
        'PC3表示
        udtItemInfo.EditValue.decParam = mclsLimitParam.ValPC3
        udtItemInfo.CheckValue = mclsLimitParam.SEt04ParamRWBL(SEt04.PC3)
        GetParam.Item("PC3") = udtItemInfo
        'PBB表示
        '制御タイプによって設定範囲が異なる
        If mclsLimitParam.ValCNT = eCNT.ONOFF Then
            ' ValCNT is read from the shared object. After CNT is changed through the combo
            ' overload, GetParam must be called again before the PBB range matches the new value.
            udtLimitParam.decMax = CDec(100)
            udtLimitParam.decMin = CDec(0)
        Else
            udtLimitParam.decMax = CDec(100)
            udtLimitParam.decMin = CDec(-100)
        End If
        udtLimitParam.decIncriment = CDec(0.1)
        udtLimitParam.intDecimalPlaces = 1
        udtItemInfo.LimitParam = udtLimitParam
        udtItemInfo.EditValue.decParam = mclsLimitParam.ValPBB
        udtItemInfo.CheckValue = mclsLimitParam.SEt04ParamRWBL(SEt04.PBB)
        GetParam.Item("PBB") = udtItemInfo
        ' Cleared so the selection items below start without the PBB limits and value.
        udtItemInfo = ITEM_INFO.Init
        'O1F表示
        udtItemInfo.EditValue.strIdx(0) = CStr(mclsLimitParam.ValO1F)
        udtItemInfo.CheckValue = mclsLimitParam.SEt04ParamRWBL(SEt04.O1F)
        GetParam.Item("O1F") = udtItemInfo
        'O2F表示
        udtItemInfo = ITEM_INFO.Init
        udtItemInfo.EditValue.strIdx(0) = CStr(mclsLimitParam.ValO2F)
        udtItemInfo.CheckValue = mclsLimitParam.SEt04ParamRWBL(SEt04.O2F)
        GetParam.Item("O2F") = udtItemInfo
        'TR1表示
        udtItemInfo = ITEM_INFO.Init
        ' TR1 carries two selections, in strIdx(0) and strIdx(1). These match intComboIndex 0 and
        ' 1 in the combo overload and the last two digits of the sent string.
        udtItemInfo.EditValue.strIdx(0) = CStr(mclsLimitParam.ValTR1(0))
        udtItemInfo.EditValue.strIdx(1) = CStr(mclsLimitParam.ValTR1(1))
        udtItemInfo.CheckValue = mclsLimitParam.SEt04ParamRWBL(SEt04.TR1)
        GetParam.Item("TR1") = udtItemInfo
        'TR2表示
        udtItemInfo = ITEM_INFO.Init
        udtItemInfo.EditValue.strIdx(0) = CStr(mclsLimitParam.ValTR2(0))
        udtItemInfo.EditValue.strIdx(1) = CStr(mclsLimitParam.ValTR2(1))
        udtItemInfo.CheckValue = mclsLimitParam.SEt04ParamRWBL(SEt04.TR2)
        GetParam.Item("TR2") = udtItemInfo
        'TH1表示
        udtItemInfo = ITEM_INFO.Init
        ' TH1's floor is the current TL1, and the TL1 block below uses the current TH1 as its
        ' ceiling, so each limits the other. The non-TEMP ceiling is 29999 counts, e.g. 2999.9
        ' with ValDP 1.
        If mclsLimitParam.IsInpType = InpTyp.TEMP Then
            If mclsLimitParam.ValDP = 0 Then
                udtLimitParam.decMax = CDec(2999)
                udtLimitParam.decMin = mclsLimitParam.ValTL1
            Else
                udtLimitParam.decMax = CDec(2999.9)
                udtLimitParam.decMin = mclsLimitParam.ValTL1
            End If
        Else
            udtLimitParam.decMax = CDec(29999 * 10 ^ -mclsLimitParam.ValDP)
            udtLimitParam.decMin = mclsLimitParam.ValTL1
        End If
        udtLimitParam.decIncriment = CDec(10 ^ -mclsLimitParam.ValDP)
        udtLimitParam.intDecimalPlaces = mclsLimitParam.ValDP
        udtItemInfo.LimitParam = udtLimitParam
        udtItemInfo.EditValue.decParam = mclsLimitParam.ValTH1
        udtItemInfo.CheckValue = mclsLimitParam.SEt04ParamRWBL(SEt04.TH1)
        GetParam.Item("TH1") = udtItemInfo
        'TL1表示
        If mclsLimitParam.IsInpType = InpTyp.TEMP Then
            If mclsLimitParam.ValDP = 0 Then
                udtLimitParam.decMax = mclsLimitParam.ValTH1
                udtLimitParam.decMin = CDec(-1999)
            Else
                udtLimitParam.decMax = mclsLimitParam.ValTH1
                udtLimitParam.decMin = CDec(-1999.9)
            End If
        Else
            udtLimitParam.decMax = mclsLimitParam.ValTH1
            udtLimitParam.decMin = CDec(-19999 * 10 ^ -mclsLimitParam.ValDP)
        End If
        udtLimitParam.decIncriment = CDec(10 ^ -mclsLimitParam.ValDP)
        udtLimitParam.intDecimalPlaces = mclsLimitParam.ValDP
        udtItemInfo.LimitParam = udtLimitParam
        udtItemInfo.EditValue.decParam = mclsLimitParam.ValTL1
        udtItemInfo.CheckValue = mclsLimitParam.SEt04ParamRWBL(SEt04.TL1)
        GetParam.Item("TL1") = udtItemInfo
        'TH2表示
        If mclsLimitParam.IsInpType = InpTyp.TEMP Then
            If mclsLimitParam.ValDP = 0 Then
                udtLimitParam.decMax = CDec(2999)
                udtLimitParam.decMin = mclsLimitParam.ValTL2
            Else
                udtLimitParam.decMax = CDec(2999.9)
                udtLimitParam.decMin = mclsLimitParam.ValTL2
            End If
        Else
            udtLimitParam.decMax = CDec(29999 * 10 ^ -mclsLimitParam.ValDP)
            udtLimitParam.decMin = mclsLimitParam.ValTL2
        End If
        udtLimitParam.decIncriment = CDec(10 ^ -mclsLimitParam.ValDP)
        udtLimitParam.intDecimalPlaces = mclsLimitParam.ValDP
        udtItemInfo.LimitParam = udtLimitParam
        udtItemInfo.EditValue.decParam = mclsLimitParam.ValTH2
        udtItemInfo.CheckValue = mclsLimitParam.SEt04ParamRWBL(SEt04.TH2)
        GetParam.Item("TH2") = udtItemInfo
        'TL2表示
        If mclsLimitParam.IsInpType = InpTyp.TEMP Then
            If mclsLimitParam.ValDP = 0 Then
                udtLimitParam.decMax = mclsLimitParam.ValTH2
                udtLimitParam.decMin = CDec(-1999)
            Else
                udtLimitParam.decMax = mclsLimitParam.ValTH2
                udtLimitParam.decMin = CDec(-1999.9)

            End If
        Else
            udtLimitParam.decMax = mclsLimitParam.ValTH2
            udtLimitParam.decMin = CDec(-19999 * 10 ^ -mclsLimitParam.ValDP)
        End If
        udtLimitParam.decIncriment = CDec(10 ^ -mclsLimitParam.ValDP)
        udtLimitParam.intDecimalPlaces = mclsLimitParam.ValDP
        udtItemInfo.LimitParam = udtLimitParam
        udtItemInfo.EditValue.decParam = mclsLimitParam.ValTL2
        udtItemInfo.CheckValue = mclsLimitParam.SEt04ParamRWBL(SEt04.TL2)
        GetParam.Item("TL2") = udtItemInfo
    End Function

    ''' <summary>
    ''' Encodes every SEt04 parameter as text. Each value is multiplied back to whole counts and
    ''' padded to five digits with "00000", which reverses the scaling done by the array overload of
    ''' SetParam. For example, ValSLH 123.4 with ValDP 1 becomes 1234 and is sent as "01234"; Format
    ''' rounds any remaining fraction to the nearest count.
    ''' </summary>
    Public Function GetParamSendFormat() As String()

        Dim strParam() As String
        Dim intParamCount As Integer

        ' One slot per SEt04 name; ReDim takes the upper bound, hence the minus one. Slots are
        ' addressed by enum value, so the values must run from 0 without gaps for each assignment
        ' to land in range.
        intParamCount = [Enum].GetNames(GetType(SEt04)).Length - 1
        ReDim strParam(intParamCount)
        strParam(SEt04.SLH) = Format((mclsLimitParam.ValSLH * (10 ^ mclsLimitParam.ValDP)), "00000")
        strParam(SEt04.SLL) = Format((mclsLimitParam.ValSLL * (10 ^ mclsLimitParam.ValDP)), "00000")
        strParam(SEt04.CNT) = Format(mclsLimitParam.ValCNT, "00000")
        strParam(SEt04.DIR) = Format(mclsLimitParam.ValDIR, "00000")
        ' Fixed-scale items ignore ValDP. Tenths are multiplied by 10 (MV1, ATG, P1 to P3, T1, T2,
        ' ARW, MV2, PBB), hundredths by 100 (PC1 to PC3), and whole-number and selection items are
        ' formatted as they are.
        strParam(SEt04.MV1) = Format((mclsLimitParam.ValMV1 * 10.0), "00000")
        strParam(SEt04.TUN) = Format(mclsLimitParam.ValTUN, "00000")
        strParam(SEt04.ATG) = Format(mclsLimitParam.ValATG * 10.0, "00000")
        strParam(SEt04.ATC) = Format(mclsLimitParam.ValATC * (10 ^ mclsLimitParam.ValDP), "00000")
        strParam(SEt04.AT1) = Format(mclsLimitParam.ValAT1 * (10 ^ mclsLimitParam.ValDP), "00000")
        strParam(SEt04.AT2) = Format(mclsLimitParam.ValAT2 * (10 ^ mclsLimitParam.ValDP), "00000")
        strParam(SEt04.AT3) = Format(mclsLimitParam.ValAT3 * (10 ^ mclsLimitParam.ValDP), "00000")
        ' ATR has no stored value, so a constant string of zeros fills its slot.
        strParam(SEt04.ATR) = "00000"
        strParam(SEt04.P1) = Format(mclsLimitParam.ValP1 * (10 ^ 1), "00000")
        strParam(SEt04.P2) = Format(mclsLimitParam.ValP2 * (10 ^ 1), "00000")
        strParam(SEt04.P3) = Format(mclsLimitParam.ValP3 * (10 ^ 1), "00000")
        strParam(SEt04.I1) = Format(mclsLimitParam.ValI1, "00000")
        strParam(SEt04.D1) = Format(mclsLimitParam.ValD1, "00000")
        strParam(SEt04.I2) = Format(mclsLimitParam.ValI2, "00000")
        strParam(SEt04.D2) = Format(mclsLimitParam.ValD2, "00000")
        strParam(SEt04.I3) = Format(mclsLimitParam.ValI3, "00000")
        strParam(SEt04.D3) = Format(mclsLimitParam.ValD3, "00000")
        strParam(SEt04.LP1) = Format(mclsLimitParam.ValLP1, "00000")
        strParam(SEt04.LP2) = Format(mclsLimitParam.ValLP2, "00000")
        strParam(SEt04.PM1) = Format(mclsLimitParam.ValPM1 * (10 ^ mclsLimitParam.ValDP), "00000")
        strParam(SEt04.PM2) = Format(mclsLimitParam.ValPM2 * (10 ^ mclsLimitParam.ValDP), "00000")
        strParam(SEt04.T1) = Format(mclsLimitParam.ValT1 * 10.0, "00000")
        strParam(SEt04.T2) = Format(mclsLimitParam.ValT2 * 10.0, "00000")
        strParam(SEt04.ARW) = Format(mclsLimitParam.ValARW * 10.0, "00000")
        strParam(SEt04._1PS) = Format(mclsLimitParam.Val1PS * (10 ^ mclsLimitParam.ValDP), "00000")
        strParam(SEt04._2PS) = Format(mclsLimitParam.Val2PS * (10 ^ mclsLimitParam.ValDP), "00000")
        strParam(SEt04.CC1) = Format(mclsLimitParam.ValCC1 * (10 ^ mclsLimitParam.ValDP), "00000")
        strParam(SEt04.CC2) = Format(mclsLimitParam.ValCC2 * (10 ^ mclsLimitParam.ValDP), "00000")
        strParam(SEt04.CMD) = Format(mclsLimitParam.ValCMD, "00000")
        strParam(SEt04.CP1) = Format(mclsLimitParam.ValCP1 * (10 ^ mclsLimitParam.ValDP), "00000")
        strParam(SEt04.CP2) = Format(mclsLimitParam.ValCP2 * (10 ^ mclsLimitParam.ValDP), "00000")
        strParam(SEt04.DB) = Format(mclsLimitParam.ValDB * (10 ^ mclsLimitParam.ValDP), "00000")
        strParam(SEt04.MV2) = Format(mclsLimitParam.ValMV2 * 10.0, "00000")
        strParam(SEt04.PC1) = Format(mclsLimitParam.ValPC1 * 100.0, "00000")
        strParam(SEt04.PC2) = Format(mclsLimitParam.ValPC2 * 100.0, "00000")
        strParam(SEt04.PC3) = Format(mclsLimitParam.ValPC3 * 100.0, "00000")
        strParam(SEt04.PBB) = Format(mclsLimitParam.ValPBB * 10.0, "00000")
        strParam(SEt04.O1F) = Format(mclsLimitParam.ValO1F, "00000")
        strParam(SEt04.O2F) = Format(mclsLimitParam.ValO2F, "00000")
        ' TR1 and TR2 are sent as three zeros followed by the two selection indexes, e.g.
        ' selections 2 and 1 give "00021". The array overload of SetParam reads them back from
        ' positions 3 and 4, which holds only while each index is a single digit.
        strParam(SEt04.TR1) = "000" & CStr(mclsLimitParam.ValTR1(0)) & CStr(mclsLimitParam.ValTR1(1))
        strParam(SEt04.TR2) = "000" & CStr(mclsLimitParam.ValTR2(0)) & CStr(mclsLimitParam.ValTR2(1))
        strParam(SEt04.TH1) = Format((mclsLimitParam.ValTH1 * (10 ^ mclsLimitParam.ValDP)), "00000")
        strParam(SEt04.TL1) = Format((mclsLimitParam.ValTL1 * (10 ^ mclsLimitParam.ValDP)), "00000")
        strParam(SEt04.TH2) = Format((mclsLimitParam.ValTH2 * (10 ^ mclsLimitParam.ValDP)), "00000")
        strParam(SEt04.TL2) = Format((mclsLimitParam.ValTL2 * (10 ^ mclsLimitParam.ValDP)), "00000")

        Return (strParam)

    End Function

    ''' <summary>
    ''' Stores one edited numeric value by command code. Returns 1 when the code is a numeric item
    ''' and 0 otherwise: an unknown code gives -1 from Array.IndexOf, and it and the selection items
    ''' fall into Case Else. No range check is made here.
    ''' </summary>
    Public Function SetParam(ByVal strCommand As String, ByVal decValue As Decimal) As Integer
        Dim intCommandIndex As Integer
        intCommandIndex = Array.IndexOf(gstrCmdSet04, strCommand)
        Dim intReturnValue As Integer = 1
        Select Case intCommandIndex
            Case SEt04.SLH
                mclsLimitParam.ValSLH = decValue
            Case SEt04.SLL
                mclsLimitParam.ValSLL = decValue
            Case SEt04.MV1
                mclsLimitParam.ValMV1 = decValue
            Case SEt04.ATG
                mclsLimitParam.ValATG = decValue
            Case SEt04.ATC
                mclsLimitParam.ValATC = decValue
            Case SEt04.AT1
                mclsLimitParam.ValAT1 = decValue
            Case SEt04.AT2
                mclsLimitParam.ValAT2 = decValue
            Case SEt04.AT3
                mclsLimitParam.ValAT3 = decValue
            ' ATR is accepted and reported as handled, but nothing is stored for it.
            Case SEt04.ATR
            Case SEt04.P1
                mclsLimitParam.ValP1 = decValue
            Case SEt04.I1
                ' The integer items go through CInt, which rounds half to even, so 2.5 becomes 2
                ' and 3.5 becomes 4.
                mclsLimitParam.ValI1 = CInt(decValue)
            Case SEt04.D1
                mclsLimitParam.ValD1 = CInt(decValue)
            Case SEt04.PM1
                mclsLimitParam.ValPM1 = decValue
            Case SEt04.P2
                mclsLimitParam.ValP2 = decValue
            Case SEt04.I2
                mclsLimitParam.ValI2 = CInt(decValue)
            Case SEt04.D2
                mclsLimitParam.ValD2 = CInt(decValue)
            Case SEt04.PM2
                mclsLimitParam.ValPM2 = decValue
            Case SEt04.P3
                mclsLimitParam.ValP3 = decValue
            Case SEt04.I3
                mclsLimitParam.ValI3 = CInt(decValue)
            Case SEt04.D3
                mclsLimitParam.ValD3 = CInt(decValue)
            Case SEt04.T1
                mclsLimitParam.ValT1 = decValue
            Case SEt04.ARW
                mclsLimitParam.ValARW = decValue
            Case SEt04._1PS
                mclsLimitParam.Val1PS = decValue
            Case SEt04.LP1
                mclsLimitParam.ValLP1 = CInt(decValue)
            Case SEt04.CC1
                mclsLimitParam.ValCC1 = decValue
            Case SEt04.CP1
                mclsLimitParam.ValCP1 = decValue
            Case SEt04.MV2
                mclsLimitParam.ValMV2 = decValue
            Case SEt04.PC1
                mclsLimitParam.ValPC1 = decValue
            Case SEt04.PC2
                mclsLimitParam.ValPC2 = decValue
            Case SEt04.PC3
                mclsLimitParam.ValPC3 = decValue
            Case SEt04.T2
                mclsLimitParam.ValT2 = decValue
            Case SEt04._2PS
                mclsLimitParam.Val2PS = decValue
            Case SEt04.LP2
                mclsLimitParam.ValLP2 = CInt(decValue)
            Case SEt04.CC2
                mclsLimitParam.ValCC2 = decValue
            Case SEt04.CP2
                mclsLimitParam.ValCP2 = decValue
            Case SEt04.PBB
                mclsLimitParam.ValPBB = decValue
            Case SEt04.DB
                mclsLimitParam.ValDB = decValue
            Case SEt04.TH1
                mclsLimitParam.ValTH1 = decValue
            Case SEt04.TL1
                mclsLimitParam.ValTL1 = decValue
            Case SEt04.TH2
                mclsLimitParam.ValTH2 = decValue
            Case SEt04.TL2
                mclsLimitParam.ValTL2 = decValue
            Case Else
                intReturnValue = 0
        End Select
        Return (intReturnValue)
    End Function

    ''' <summary>
    ''' Stores a selection index for a choice item. intComboIndex picks which of the two TR1 or TR2
    ''' selections is set; for the other items it only has to be 0 or 1. Returns 0 for an
    ''' intComboIndex outside 0 to 1 or for a code that is not a selection item.
    ''' </summary>
    Public Function SetParam(ByVal strCommand As String, ByVal intComboIndex As Integer, ByVal intSelectedIndex As Integer) As Integer
        Dim intCommandIndex As Integer
        intCommandIndex = Array.IndexOf(gstrCmdSet04, strCommand)
        Dim intReturnValue As Integer = 1
        If intComboIndex = 0 OrElse intComboIndex = 1 Then
            Select Case intCommandIndex
                Case SEt04.CNT
                    mclsLimitParam.ValCNT = intSelectedIndex
                Case SEt04.DIR
                    mclsLimitParam.ValDIR = intSelectedIndex
                Case SEt04.TUN
                    mclsLimitParam.ValTUN = intSelectedIndex
                Case SEt04.CMD
                    mclsLimitParam.ValCMD = intSelectedIndex
                Case SEt04.O1F
                    mclsLimitParam.ValO1F = intSelectedIndex
                Case SEt04.TR1
                    mclsLimitParam.ValTR1(intComboIndex) = intSelectedIndex
                Case SEt04.O2F
                    mclsLimitParam.ValO2F = intSelectedIndex
                Case SEt04.TR2
                    mclsLimitParam.ValTR2(intComboIndex) = intSelectedIndex
                Case Else
                    intReturnValue = 0
            End Select
        Else
            intReturnValue = 0
        End If
        Return (intReturnValue)
    End Function

    ''' <summary>
    ''' Loads a whole SEt04 data set from parallel arrays: strCommand holds the command codes, and
    ''' strData, intBlind and intExec hold each code's digit string, blind value and execute flag at
    ''' the same position. The check value of each parameter is refreshed first, then each parameter
    ''' whose flag is 1 is decoded. intLoadFile = 1 decodes all of them whatever the flags say, and
    ''' the method always returns 1.
    ''' </summary>
    Public Function SetParam(ByVal strCommand() As String, ByVal strData() As String, ByVal intBlind() As Integer, _
        ByVal intExec() As Integer, Optional ByVal intLoadFile As Integer = 0) As Integer
        Dim i As Integer
        Dim intExecIndex() As Integer
        Dim udtCheckValue As CHECK_VALUE
        Dim intParamCount As Integer = ([Enum].GetNames(GetType(SEt04))).Length - 1
        ReDim intExecIndex(intParamCount)
        For i = 0 To intParamCount
            udtCheckValue = CHECK_VALUE.Init
            ' Maps enum index i to where its code sits in the caller's arrays. Every code in
            ' gstrCmdSet04 must be present, since a missing one yields -1 and indexing intBlind or
            ' intExec with it throws.
            intExecIndex(i) = Array.IndexOf(strCommand, gstrCmdSet04(i))
            ' The stored check value is read first, so fields other than intBlind and blnSelected
            ' keep their values.
            udtCheckValue = mclsLimitParam.SEt04ParamRWBL(i)
            udtCheckValue.intBlind = intBlind(intExecIndex(i))
            udtCheckValue.blnSelected = IIf(intExec(intExecIndex(i)) = 1, True, False)
            mclsLimitParam.SEt04ParamRWBL(i) = udtCheckValue
        Next
        'Setコマンドの拡大はPropertiesに送信するとき行う
        If intExec(intExecIndex(SEt04.SLH)) = 1 OrElse intLoadFile = 1 Then mclsLimitParam.ValSLH = CInt(strData(intExecIndex(SEt04.SLH))) * (10 ^ -mclsLimitParam.ValDP)
        ' Like SLH before it, each digit string is read as a whole count and scaled down by the
        ' current ValDP, e.g. "01234" with ValDP 1 gives 123.4. ValDP is not set here, so it must
        ' already be correct before this call.
        If intExec(intExecIndex(SEt04.SLL)) = 1 OrElse intLoadFile = 1 Then mclsLimitParam.ValSLL = CInt(strData(intExecIndex(SEt04.SLL))) * (10 ^ -mclsLimitParam.ValDP)
        ' Selection items are taken as plain integers with no scaling.
        If intExec(intExecIndex(SEt04.CNT)) = 1 OrElse intLoadFile = 1 Then mclsLimitParam.ValCNT = CInt(strData(intExecIndex(SEt04.CNT)))
        If intExec(intExecIndex(SEt04.DIR)) = 1 OrElse intLoadFile = 1 Then mclsLimitParam.ValDIR = CInt(strData(intExecIndex(SEt04.DIR)))
        ' Fixed-scale items use the constant factors that match GetParamSendFormat: 0.1 for tenths
        ' here and for ATG, P1 to P3, T1, T2, ARW, MV2 and PBB, and 0.01 for PC1 to PC3.
        If intExec(intExecIndex(SEt04.MV1)) = 1 OrElse intLoadFile = 1 Then mclsLimitParam.ValMV1 = CInt(strData(intExecIndex(SEt04.MV1))) * 0.1
        If intExec(intExecIndex(SEt04.TUN)) = 1 OrElse intLoadFile = 1 Then mclsLimitParam.ValTUN = CInt(strData(intExecIndex(SEt04.TUN)))
        If intExec(intExecIndex(SEt04.ATG)) = 1 OrElse intLoadFile = 1 Then mclsLimitParam.ValATG = CInt(strData(intExecIndex(SEt04.ATG))) * 0.1
        If intExec(intExecIndex(SEt04.ATC)) = 1 OrElse intLoadFile = 1 Then mclsLimitParam.ValATC = CInt(strData(intExecIndex(SEt04.ATC))) * (10 ^ -mclsLimitParam.ValDP)
        If intExec(intExecIndex(SEt04.AT1)) = 1 OrElse intLoadFile = 1 Then mclsLimitParam.ValAT1 = CInt(strData(intExecIndex(SEt04.AT1))) * (10 ^ -mclsLimitParam.ValDP)
        If intExec(intExecIndex(SEt04.AT2)) = 1 OrElse intLoadFile = 1 Then mclsLimitParam.ValAT2 = CInt(strData(intExecIndex(SEt04.AT2))) * (10 ^ -mclsLimitParam.ValDP)
        If intExec(intExecIndex(SEt04.AT3)) = 1 OrElse intLoadFile = 1 Then mclsLimitParam.ValAT3 = CInt(strData(intExecIndex(SEt04.AT3))) * (10 ^ -mclsLimitParam.ValDP)
        ' ATR has no decode step; only its check value was refreshed in the loop above.
        If intExec(intExecIndex(SEt04.P1)) = 1 OrElse intLoadFile = 1 Then mclsLimitParam.ValP1 = CInt(strData(intExecIndex(SEt04.P1))) * 0.1
        ' I, D and LP items are whole numbers and are stored without scaling.
        If intExec(intExecIndex(SEt04.I1)) = 1 OrElse intLoadFile = 1 Then mclsLimitParam.ValI1 = CInt(strData(intExecIndex(SEt04.I1)))
        If intExec(intExecIndex(SEt04.D1)) = 1 OrElse intLoadFile = 1 Then mclsLimitParam.ValD1 = CInt(strData(intExecIndex(SEt04.D1)))
        If intExec(intExecIndex(SEt04.PM1)) = 1 OrElse intLoadFile = 1 Then mclsLimitParam.ValPM1 = CInt(strData(intExecIndex(SEt04.PM1))) * (10 ^ -mclsLimitParam.ValDP)
        If intExec(intExecIndex(SEt04.P2)) = 1 OrElse intLoadFile = 1 Then mclsLimitParam.ValP2 = CInt(strData(intExecIndex(SEt04.P2))) * 0.1
        If intExec(intExecIndex(SEt04.I2)) = 1 OrElse intLoadFile = 1 Then mclsLimitParam.ValI2 = CInt(strData(intExecIndex(SEt04.I2)))
        If intExec(intExecIndex(SEt04.D2)) = 1 OrElse intLoadFile = 1 Then mclsLimitParam.ValD2 = CInt(strData(intExecIndex(SEt04.D2)))
        If intExec(intExecIndex(SEt04.PM2)) = 1 OrElse intLoadFile = 1 Then mclsLimitParam.ValPM2 = CInt(strData(intExecIndex(SEt04.PM2))) * (10 ^ -mclsLimitParam.ValDP)
        If intExec(intExecIndex(SEt04.P3)) = 1 OrElse intLoadFile = 1 Then mclsLimitParam.ValP3 = CInt(strData(intExecIndex(SEt04.P3))) * 0.1
        If intExec(intExecIndex(SEt04.I3)) = 1 OrElse intLoadFile = 1 Then mclsLimitParam.ValI3 = CInt(strData(intExecIndex(SEt04.I3)))
        If intExec(intExecIndex(SEt04.D3)) = 1 OrElse intLoadFile = 1 Then mclsLimitParam.ValD3 = CInt(strData(intExecIndex(SEt04.D3)))
        If intExec(intExecIndex(SEt04.T1)) = 1 OrElse intLoadFile = 1 Then mclsLimitParam.ValT1 = CInt((strData(intExecIndex(SEt04.T1)))) * 0.1
        If intExec(intExecIndex(SEt04.ARW)) = 1 OrElse intLoadFile = 1 Then mclsLimitParam.ValARW = CInt((strData(intExecIndex(SEt04.ARW)))) * 0.1
        If intExec(intExecIndex(SEt04._1PS)) = 1 OrElse intLoadFile = 1 Then mclsLimitParam.Val1PS = CInt((strData(intExecIndex(SEt04._1PS)))) * (10 ^ -mclsLimitParam.ValDP)
        If intExec(intExecIndex(SEt04.LP1)) = 1 OrElse intLoadFile = 1 Then mclsLimitParam.ValLP1 = CInt(strData(intExecIndex(SEt04.LP1)))
        If intExec(intExecIndex(SEt04.CMD)) = 1 OrElse intLoadFile = 1 Then mclsLimitParam.ValCMD = CInt(strData(intExecIndex(SEt04.CMD)))
        If intExec(intExecIndex(SEt04.CC1)) = 1 OrElse intLoadFile = 1 Then mclsLimitParam.ValCC1 = CInt((strData(intExecIndex(SEt04.CC1)))) * (10 ^ -mclsLimitParam.ValDP)
        If intExec(intExecIndex(SEt04.CP1)) = 1 OrElse intLoadFile = 1 Then mclsLimitParam.ValCP1 = CInt((strData(intExecIndex(SEt04.CP1)))) * (10 ^ -mclsLimitParam.ValDP)
        If intExec(intExecIndex(SEt04.MV2)) = 1 OrElse intLoadFile = 1 Then mclsLimitParam.ValMV2 = CInt((strData(intExecIndex(SEt04.MV2)))) * 0.1
        If intExec(intExecIndex(SEt04.PC1)) = 1 OrElse intLoadFile = 1 Then mclsLimitParam.ValPC1 = CInt((strData(intExecIndex(SEt04.PC1)))) * 0.01
        If intExec(intExecIndex(SEt04.PC2)) = 1 OrElse intLoadFile = 1 Then mclsLimitParam.ValPC2 = CInt((strData(intExecIndex(SEt04.PC2)))) * 0.01
        If intExec(intExecIndex(SEt04.PC3)) = 1 OrElse intLoadFile = 1 Then mclsLimitParam.ValPC3 = CInt((strData(intExecIndex(SEt04.PC3)))) * 0.01
        If intExec(intExecIndex(SEt04.T2)) = 1 OrElse intLoadFile = 1 Then mclsLimitParam.ValT2 = CInt((strData(intExecIndex(SEt04.T2)))) * 0.1
        If intExec(intExecIndex(SEt04._2PS)) = 1 OrElse intLoadFile = 1 Then mclsLimitParam.Val2PS = CInt((strData(intExecIndex(SEt04._2PS)))) * (10 ^ -mclsLimitParam.ValDP)
        If intExec(intExecIndex(SEt04.LP2)) = 1 OrElse intLoadFile = 1 Then mclsLimitParam.ValLP2 = CInt(strData(intExecIndex(SEt04.LP2)))
        If intExec(intExecIndex(SEt04.CC2)) = 1 OrElse intLoadFile = 1 Then mclsLimitParam.ValCC2 = CInt((strData(intExecIndex(SEt04.CC2)))) * (10 ^ -mclsLimitParam.ValDP)
        If intExec(intExecIndex(SEt04.CP2)) = 1 OrElse intLoadFile = 1 Then mclsLimitParam.ValCP2 = CInt((strData(intExecIndex(SEt04.CP2)))) * (10 ^ -mclsLimitParam.ValDP)
        If intExec(intExecIndex(SEt04.PBB)) = 1 OrElse intLoadFile = 1 Then mclsLimitParam.ValPBB = CInt((strData(intExecIndex(SEt04.PBB)))) * 0.1
        If intExec(intExecIndex(SEt04.DB)) = 1 OrElse intLoadFile = 1 Then mclsLimitParam.ValDB = CInt((strData(intExecIndex(SEt04.DB)))) * (10 ^ -mclsLimitParam.ValDP)
        If intExec(intExecIndex(SEt04.O1F)) = 1 OrElse intLoadFile = 1 Then mclsLimitParam.ValO1F = CInt((strData(intExecIndex(SEt04.O1F))))
        If intExec(intExecIndex(SEt04.TR1)) = 1 OrElse intLoadFile = 1 Then
            ' TR1's two selections come from the fourth and fifth characters, after the "000"
            ' prefix that GetParamSendFormat writes. The string must be at least five characters
            ' long, or Substring throws.
            mclsLimitParam.ValTR1(0) = CInt(strData(intExecIndex(SEt04.TR1)).Substring(3, 1))
            mclsLimitParam.ValTR1(1) = CInt(strData(intExecIndex(SEt04.TR1)).Substring(4, 1))
        End If
        If intExec(intExecIndex(SEt04.TH1)) = 1 OrElse intLoadFile = 1 Then mclsLimitParam.ValTH1 = CInt((strData(intExecIndex(SEt04.TH1)))) * (10 ^ -mclsLimitParam.ValDP)
        If intExec(intExecIndex(SEt04.TL1)) = 1 OrElse intLoadFile = 1 Then mclsLimitParam.ValTL1 = CInt((strData(intExecIndex(SEt04.TL1)))) * (10 ^ -mclsLimitParam.ValDP)
        If intExec(intExecIndex(SEt04.O2F)) = 1 OrElse intLoadFile = 1 Then mclsLimitParam.ValO2F = CInt((strData(intExecIndex(SEt04.O2F))))
        If intExec(intExecIndex(SEt04.TR2)) = 1 OrElse intLoadFile = 1 Then
            mclsLimitParam.ValTR2(0) = CInt(strData(intExecIndex(SEt04.TR2)).Substring(3, 1))
            mclsLimitParam.ValTR2(1) = CInt(strData(intExecIndex(SEt04.TR2)).Substring(4, 1))
        End If
        If intExec(intExecIndex(SEt04.TH2)) = 1 OrElse intLoadFile = 1 Then mclsLimitParam.ValTH2 = CInt((strData(intExecIndex(SEt04.TH2)))) * (10 ^ -mclsLimitParam.ValDP)
        If intExec(intExecIndex(SEt04.TL2)) = 1 OrElse intLoadFile = 1 Then mclsLimitParam.ValTL2 = CInt((strData(intExecIndex(SEt04.TL2)))) * (10 ^ -mclsLimitParam.ValDP)
        'ブラインド送信
        i = Array.IndexOf(strCommand, "004")
        ' The blind value sent with command code "004" is stored for the whole SEt04 group. That
        ' code must be in strCommand, because IndexOf returning -1 would make intBlind(i) throw.
        mclsLimitParam.SEtBlind(BLIND.IDX_SET04) = intBlind(i)
        Return (1)
    End Function

    ''' <summary>
    ''' Replaces one parameter's check value by command code. Returns 1 when the code is found in
    ''' gstrCmdSet04, and 0 when it is not, in which case the store is left unchanged.
    ''' </summary>
    Public Function SetRWBL(ByVal strCommand As String, ByVal udtCheckValue As CHECK_VALUE) As Integer
        Dim intCommandIndex As Integer
        intCommandIndex = Array.IndexOf(gstrCmdSet04, strCommand)
        Dim intReturnValue As Integer = 1
        If intCommandIndex >= 0 Then
            mclsLimitParam.SEt04ParamRWBL(intCommandIndex) = udtCheckValue
            Return (1)
        Else
            Return (0)
        End If
    End Function
End Class
