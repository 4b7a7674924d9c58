Option Explicit On
Option Strict On

Imports SystemDef.SystemDefWrap

Partial Public Class mThreadMeasure
    ''' <summary>
    ''' 1周期分の読込み値(スロット0～15がAI、16～22がDO)をgTrendInfoの次の位置に取り込む。
    ''' AIは小数点無しの値を10^小数点桁数で割った値、DOは項目が選ぶ命令値のビット(0/1)。
    ''' NAKはTREND_NAK、未接続はTREND_ERROR、値の無いスロットはTREND_NODATAとする。
    ''' 最初のデータが届くまでは何もしない。計測スレッドから呼ばれる。
    ''' </summary>
    Public Sub OnTrendComplete(ByVal udtData() As cSystemDef.TREND_DATA_INFO)
        Dim intIdx As Integer
        Dim intSlot As Integer
        Dim intSelIdx As Integer
        Dim objData As TREND_DATA

        If udtData Is Nothing Then Exit Sub
        ' A Nothing array, or one in which every slot's strData is Nothing, is ignored: the write
        ' index and the time axis do not move for that cycle.
        For intSlot = 0 To udtData.Length - 1
            If udtData(intSlot).strData IsNot Nothing Then Exit For
        Next
        If intSlot = udtData.Length Then Exit Sub

        ' The buffer is circular with TREND_MAX_DATA + 1 positions: after position TREND_MAX_DATA
        ' the next write goes to 0, blnDataOverMax records that old points are now being
        ' overwritten, and intDataOverCount counts the wraps.
        intIdx = gTrendInfo.intDataIndex + 1
        If intIdx > TREND_MAX_DATA Then
            intIdx = 0
            gTrendInfo.blnDataOverMax = True
            gTrendInfo.intDataOverCount += 1
        End If

        ' The bound caps the loop at the AI plus DO slot count, since both maxima are last
        ' indices; extra slots are dropped, and when fewer arrive, the remaining series keep
        ' whatever this position held before.
        For intSlot = 0 To Math.Min(udtData.Length, TREND_MAX_AIIDX + TREND_MAX_DOIDX + 2) - 1
            If intSlot <= TREND_MAX_AIIDX Then
                objData = gTrendInfo.AIData(intSlot)
                intSelIdx = gTrendSetting.AISet(intSlot).intSelIdx
                ' Only AI series store a decimal-point count; for DO series intValDP is left
                ' untouched.
                objData.intValDP(intIdx) = SelectDPValue(intSelIdx, udtData(intSlot).intValDP)
            Else
                objData = gTrendInfo.DOData(intSlot - TREND_MAX_AIIDX - 1)
                intSelIdx = gTrendSetting.DOSet(intSlot - TREND_MAX_AIIDX - 1).intSelIdx
            End If
            Dim strValue As String = udtData(intSlot).strData
            objData.strData(intIdx) = strValue
            ' A Nothing strData compares equal to "" in VB, so it also becomes TREND_NODATA; the
            ' NAK and unconnected codes are matched by their string form.
            Select Case strValue
                Case ""
                    objData.decData(intIdx) = TREND_NODATA
                Case CStr(MainControl.uMainControl.CL_NAK)
                    objData.decData(intIdx) = TREND_NAK
                Case CStr(MainControl.uMainControl.CL_UNCONNECT)
                    objData.decData(intIdx) = TREND_ERROR
                Case TREND_OVER_STR
                    objData.decData(intIdx) = TREND_OVER
                Case TREND_UNDER_STR
                    objData.decData(intIdx) = TREND_UNDER
                Case Else
                    If Not IsNumeric(strValue) Then
                        objData.decData(intIdx) = TREND_STR_DATA
                    ElseIf intSlot <= TREND_MAX_AIIDX Then
                        ' Example: "12345" with a decimal-point count of 2 gives 12345 / 100 =
                        ' 123.45.
                        objData.decData(intIdx) = CDec(strValue) / CDec(10 ^ objData.intValDP(intIdx))
                    Else
                        ' DOの項目は同じ命令の中でのビット位置: 命令の最初の項目が0
                        Dim intBit As Integer = intSelIdx - Array.IndexOf(gstrDOCmd, gstrDOCmd(intSelIdx))
                        ' Example: if the selected item is the third of three entries sharing one
                        ' command, intBit is 2, and a read value "6" (binary 110) gives (6 >> 2)
                        ' And 1 = 1.
                        objData.decData(intIdx) = (CInt(strValue) >> intBit) And 1
                    End If
            End Select
        Next
        ' Every series and this time share position intIdx, so one index addresses a whole cycle.
        gTrendInfo.dteXData(intIdx) = Now
        ' 書込みを終えてから位置を進め、描画側が書きかけの位置を読まないようにする
        gTrendInfo.intDataIndex = intIdx
    End Sub
End Class
