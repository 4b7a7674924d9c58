' Exposes one SEt05 parameter set of a shared cLimitParam object, chosen by an index fixed at
' construction, in three forms: ITEM_INFO entries for editing, five-character strings for sending
' to the board, and setters that write values and check states back. Every method addresses the
' seven parameters by positions 0 to 6 (suffixes 1, H, L, C, T, 2, P). These positions are also
' the column order of a gstrCmdSet05 row and of SEt05ParamRWBL. The setters find a position by
' looking a command string up in this index's gstrCmdSet05 row. Nothing is cached here, so every
' read and write goes straight to cLimitParam.
Option Explicit On 

Imports System.Math
Imports Microsoft.VisualBasic
Imports SystemDef.SystemDefWrap

Public Class cSEt05Param

    Private mclsLimitParam As cLimitParam
    ''' <summary>
    ''' Zero-based set index; it selects the row in every two-dimensional lookup below and appears
    ''' one-based in hashtable keys.
    ''' </summary>
    Private mintSEtIdx As Integer

    Public Sub New(ByVal clsLimitParam As cLimitParam, ByVal intSEtIdx As Integer)

        mclsLimitParam = clsLimitParam
        mintSEtIdx = intSEtIdx

    End Sub

    Public Function GetParam() As Hashtable

        Dim udtItemInfo As cSystemDef.ITEM_INFO = cSystemDef.ITEM_INFO.Init
        Dim htParam As New Hashtable

        ' Keys are "E" plus this one-based number plus a suffix, so index 0 gives "E11", "E1H",
        ' "E1L", "E1C", "E1T", "E12" and "E1P".
        Dim strParamNo As String = (mintSEtIdx + 1).ToString

        ' NVE
        udtItemInfo = cSystemDef.ITEM_INFO.Init
        ' The two-part selection code is kept as two separate combo indexes in strIdx(0) and
        ' strIdx(1).
        udtItemInfo.EditValue.strIdx(0) = mclsLimitParam.ValEx1(mintSEtIdx, 0)
        udtItemInfo.EditValue.strIdx(1) = mclsLimitParam.ValEx1(mintSEtIdx, 1)
        udtItemInfo.CheckValue = mclsLimitParam.SEt05ParamRWBL(mintSEtIdx, 0)
        htParam("E" & strParamNo & "1") = udtItemInfo

        ' H
        udtItemInfo = cSystemDef.ITEM_INFO.Init
        Dim udtLimitParam As cSystemDef.LIMIT_PARAM
        ' The H range depends on IsInpEvt. Case 0 allows either whole numbers from -1999 to 2999
        ' or one decimal place. Case 1 scales by ValDP, so ValDP 2 gives max 99.99, min -19.99 and
        ' step 0.01.
        Select Case mclsLimitParam.IsInpEvt()
            Case 0
                If mclsLimitParam.ValDP = 0 Then
                    udtLimitParam.decMax = 2999
                    udtLimitParam.decMin = -1999
                    udtLimitParam.decIncriment = 1
                    udtLimitParam.intDecimalPlaces = 0
                Else
                    udtLimitParam.decMax = 29999 / Pow(10, 1)
                    udtLimitParam.decMin = -19999 / Pow(10, 1)
                    udtLimitParam.decIncriment = 1 / Pow(10, 1)
                    udtLimitParam.intDecimalPlaces = 1
                End If
            Case 1
                udtLimitParam.decMax = 9999 * Pow(10, -mclsLimitParam.ValDP)
                udtLimitParam.decMin = -1999 * Pow(10, -mclsLimitParam.ValDP)
                udtLimitParam.decIncriment = Pow(10, -mclsLimitParam.ValDP)
                udtLimitParam.intDecimalPlaces = mclsLimitParam.ValDP
            Case 2
                udtLimitParam.decMax = 29999 * Pow(10, -mclsLimitParam.ValDP)
                udtLimitParam.decMin = -19999 * Pow(10, -mclsLimitParam.ValDP)
                udtLimitParam.decIncriment = Pow(10, -mclsLimitParam.ValDP)
                udtLimitParam.intDecimalPlaces = mclsLimitParam.ValDP
            ' For any other result the item is reset, but udtLimitParam keeps its structure
            ' defaults, and those are still assigned below.
            Case Else
                udtItemInfo = cSystemDef.ITEM_INFO.Init
        End Select
        udtItemInfo.LimitParam = udtLimitParam
        udtItemInfo.EditValue.decParam = mclsLimitParam.ValExH(mintSEtIdx)
        udtItemInfo.CheckValue = mclsLimitParam.SEt05ParamRWBL(mintSEtIdx, 1)
        htParam("E" & strParamNo & "H") = udtItemInfo

        ' L
        udtItemInfo.EditValue.decParam = mclsLimitParam.ValExL(mintSEtIdx)
        udtItemInfo.CheckValue = mclsLimitParam.SEt05ParamRWBL(mintSEtIdx, 2)
        htParam("E" & strParamNo & "L") = udtItemInfo

        ' C
        If mclsLimitParam.IsInpType() = cSystemDef.InpTyp.TEMP Then
            If mclsLimitParam.ValDP = 0 Then
                udtLimitParam.decMax = 999
                udtLimitParam.decMin = 0
            Else
                udtLimitParam.decMax = 9999 / Pow(10, 1)
                udtLimitParam.decMin = 0
            End If
        Else
            udtLimitParam.decMax = 9999 * Pow(10, -mclsLimitParam.ValDP)
            udtLimitParam.decMin = 0
        End If
        udtLimitParam.decIncriment = Pow(10, -mclsLimitParam.ValDP)
        udtLimitParam.intDecimalPlaces = mclsLimitParam.ValDP
        udtItemInfo.LimitParam = udtLimitParam
        udtItemInfo.EditValue.decParam = mclsLimitParam.ValExC(mintSEtIdx)
        udtItemInfo.CheckValue = mclsLimitParam.SEt05ParamRWBL(mintSEtIdx, 3)
        htParam("E" & strParamNo & "C") = udtItemInfo

        ' T
        udtLimitParam.decMax = 9999
        udtLimitParam.decMin = 0
        udtLimitParam.decIncriment = 1
        udtLimitParam.intDecimalPlaces = 0
        udtItemInfo.LimitParam = udtLimitParam
        udtItemInfo.EditValue.decParam = mclsLimitParam.ValExT(mintSEtIdx)
        udtItemInfo.CheckValue = mclsLimitParam.SEt05ParamRWBL(mintSEtIdx, 4)
        htParam("E" & strParamNo & "T") = udtItemInfo

        ' NVP
        udtItemInfo = cSystemDef.ITEM_INFO.Init
        udtItemInfo.EditValue.strIdx(0) = mclsLimitParam.ValEx2(mintSEtIdx, 0)
        udtItemInfo.EditValue.strIdx(1) = mclsLimitParam.ValEx2(mintSEtIdx, 1)
        udtItemInfo.CheckValue = mclsLimitParam.SEt05ParamRWBL(mintSEtIdx, 5)
        htParam("E" & strParamNo & "2") = udtItemInfo

        ' PMD
        udtItemInfo = cSystemDef.ITEM_INFO.Init
        udtItemInfo.EditValue.strIdx(0) = mclsLimitParam.ValExP(mintSEtIdx)
        udtItemInfo.CheckValue = mclsLimitParam.SEt05ParamRWBL(mintSEtIdx, 6)
        htParam("E" & strParamNo & "P") = udtItemInfo

        Return htParam

    End Function

    ''' <summary>
    ''' Get Set05 Param for Send to Board.
    ''' </summary>
    Public Function GetParamSendFormat() As String()

        Dim aryParamList() As String
        ' The array length is the SEtxx name count, but positions 0 to 6 are written directly, so
        ' SEtxx must have at least seven names.
        Dim intParamCnt As Integer = System.Enum.GetNames(GetType(cSystemDef.SEtxx)).Length

        ReDim aryParamList(intParamCnt - 1)
        ' Codes "1" and "2" give "00012"; the array-based SetParam reads them back from characters
        ' 3 and 4.
        aryParamList(0) = "000" & mclsLimitParam.ValEx1(mintSEtIdx, 0) & mclsLimitParam.ValEx1(mintSEtIdx, 1)
        ' Values are scaled to integers before formatting, so 12.5 with ValDP 1 becomes 125 and
        ' then "00125".
        aryParamList(1) = Format(mclsLimitParam.ValExH(mintSEtIdx) * 10 ^ mclsLimitParam.ValDP, "00000")
        aryParamList(2) = Format(mclsLimitParam.ValExL(mintSEtIdx) * 10 ^ mclsLimitParam.ValDP, "00000")
        aryParamList(3) = Format(mclsLimitParam.ValExC(mintSEtIdx) * 10 ^ mclsLimitParam.ValDP, "00000")
        ' T is sent unscaled, matching its whole-number range.
        aryParamList(4) = Format(mclsLimitParam.ValExT(mintSEtIdx), "00000")
        aryParamList(5) = "000" & mclsLimitParam.ValEx2(mintSEtIdx, 0) & mclsLimitParam.ValEx2(mintSEtIdx, 1)
        aryParamList(6) = Format(mclsLimitParam.ValExP(mintSEtIdx), "00000")

        Return aryParamList

    End Function

    ''' <summary>
    ''' Set Set05 ADC Limit Input value
    ''' </summary>
    Public Function SetParam(ByVal strCommand As String, ByVal decValue As Decimal) As Integer

        Dim intParamCnt As Integer = System.Enum.GetNames(GetType(cSystemDef.SEtxx)).Length
        Dim aryParamList(intParamCnt - 1) As String
        Dim intCmdPos As Integer

        ' Copies this index's row of command strings so that Array.IndexOf can map a command to
        ' its position.
        For intCmdPos = 0 To intParamCnt - 1
            aryParamList(intCmdPos) = cSystemDef.gstrCmdSet05(mintSEtIdx, intCmdPos)
        Next

        Dim intFindCmdIdx As Integer = Array.IndexOf(aryParamList, strCommand)

        Dim intResult As Integer = 1

        ' Only positions 1 to 4 take numeric values. The function returns 1 when a value was
        ' stored and 0 for any other position, including -1 when the command is not found.
        Select Case intFindCmdIdx
            Case 1
                mclsLimitParam.ValExH(mintSEtIdx) = decValue
            Case 2
                mclsLimitParam.ValExL(mintSEtIdx) = decValue
            Case 3
                mclsLimitParam.ValExC(mintSEtIdx) = decValue
            Case 4
                ' CInt rounds halves to the nearest even number, so 2.5 stores 2.
                mclsLimitParam.ValExT(mintSEtIdx) = CInt(decValue)
            Case Else
                intResult = 0
        End Select

        Return intResult

    End Function

    ''' <summary>
    ''' Set Input value
    ''' </summary>
    Public Function SetParam(ByVal strCommand As String, ByVal intComboIndex As Integer, ByVal intSelectedIndex As Integer) As Integer

        Dim intParamCnt As Integer = System.Enum.GetNames(GetType(cSystemDef.SEtxx)).Length
        Dim aryParamList(intParamCnt - 1) As String
        Dim intCmdPos As Integer

        For intCmdPos = 0 To intParamCnt - 1
            aryParamList(intCmdPos) = cSystemDef.gstrCmdSet05(mintSEtIdx, intCmdPos)
        Next

        Dim intFindCmdIdx As Integer = Array.IndexOf(aryParamList, strCommand)

        Dim intResult As Integer = 1

        ' intComboIndex chooses which half of a two-part code changes. For position 6 it is only
        ' checked for 0 or 1, and the selected index goes to ValExP as is.
        If intComboIndex = 0 OrElse intComboIndex = 1 Then
            Select Case intFindCmdIdx
                Case 0
                    mclsLimitParam.ValEx1(mintSEtIdx, intComboIndex) = intSelectedIndex
                Case 5
                    mclsLimitParam.ValEx2(mintSEtIdx, intComboIndex) = intSelectedIndex
                Case 6
                    mclsLimitParam.ValExP(mintSEtIdx) = intSelectedIndex
                Case Else
                    intResult = 0
            End Select
        Else
            intResult = 0
        End If

        Return intResult

    End Function

    ''' <summary>
    ''' The four arrays are parallel and indexed alike. Every command in this index's gstrCmdSet05
    ''' row must be present in strCommand, because the found position indexes intBlind, intExec and
    ''' strData directly.
    ''' </summary>
    Public Function SetParam(ByVal strCommand() As String, _
    ByVal strData() As String, _
    ByVal intBlind() As Integer, _
    ByVal intExec() As Integer, _
    Optional ByVal intLoadFile As Integer = 0) As Integer

        Dim intMax As Integer = System.Enum.GetNames(GetType(cSystemDef.SEtxx)).Length - 1
        Dim intCmdP(intMax) As Integer            ' Command Postion
        Dim intP As Integer
        Dim udtRWBL As cSystemDef.CHECK_VALUE

        For intP = 0 To intMax
            udtRWBL = cSystemDef.CHECK_VALUE.Init
            ' intCmdP maps each parameter position to its slot in the parallel arrays; the blind
            ' value and exec flag from that slot are merged into the stored check value.
            intCmdP(intP) = Array.IndexOf(strCommand, cSystemDef.gstrCmdSet05(mintSEtIdx, intP))
            udtRWBL = mclsLimitParam.SEt05ParamRWBL(mintSEtIdx, intP)
            udtRWBL.intBlind = intBlind(intCmdP(intP))
            udtRWBL.blnSelected = IIf(intExec(intCmdP(intP)) = 1, True, False)
            mclsLimitParam.SEt05ParamRWBL(mintSEtIdx, intP) = udtRWBL
        Next

        ' With intLoadFile 1 every value is written whatever the exec flags say; otherwise only
        ' parameters flagged for execution change.
        If intExec(intCmdP(0)) = 1 OrElse intLoadFile = 1 Then
            ' Characters 3 and 4 undo the "000" prefix added in GetParamSendFormat.
            mclsLimitParam.ValEx1(mintSEtIdx, 0) = strData(intCmdP(0)).Substring(3, 1)
            mclsLimitParam.ValEx1(mintSEtIdx, 1) = strData(intCmdP(0)).Substring(4, 1)
        End If
        ' Data is scaled back down, so "00125" with ValDP 1 becomes 12.5.
        If intExec(intCmdP(1)) = 1 OrElse intLoadFile = 1 Then mclsLimitParam.ValExH(mintSEtIdx) = CInt(strData(intCmdP(1))) * 10 ^ -mclsLimitParam.ValDP
        If intExec(intCmdP(2)) = 1 OrElse intLoadFile = 1 Then mclsLimitParam.ValExL(mintSEtIdx) = CInt(strData(intCmdP(2))) * 10 ^ -mclsLimitParam.ValDP
        If intExec(intCmdP(3)) = 1 OrElse intLoadFile = 1 Then mclsLimitParam.ValExC(mintSEtIdx) = CInt(strData(intCmdP(3))) * 10 ^ -mclsLimitParam.ValDP
        If intExec(intCmdP(4)) = 1 OrElse intLoadFile = 1 Then mclsLimitParam.ValExT(mintSEtIdx) = CInt(strData(intCmdP(4)))
        If intExec(intCmdP(5)) = 1 OrElse intLoadFile = 1 Then
            mclsLimitParam.ValEx2(mintSEtIdx, 0) = strData(intCmdP(5)).Substring(3, 1)
            mclsLimitParam.ValEx2(mintSEtIdx, 1) = strData(intCmdP(5)).Substring(4, 1)
        End If
        If intExec(intCmdP(6)) = 1 OrElse intLoadFile = 1 Then mclsLimitParam.ValExP(mintSEtIdx) = strData(intCmdP(6))

        ' The blind state of the set itself comes from the command formed as index plus 5 in three
        ' digits, so index 0 uses "005" and index 1 uses "006"; that command must be present.
        intP = Array.IndexOf(strCommand, Format(mintSEtIdx + 5, "000"))
        mclsLimitParam.SEtBlind(cSystemDef.BLIND.IDX_SET05 + mintSEtIdx) = intBlind(intP)
        ' Always returns 1, whatever was written.
        Return 1

    End Function

    Public Function SetRWBL(ByVal strCommand As String, _
    ByVal udtCheckValue As cSystemDef.CHECK_VALUE) As Integer

        ' The list length comes from the second dimension of gstrCmdSet05 rather than from the
        ' SEtxx name count used elsewhere.
        Dim aryParamList(cSystemDef.gstrCmdSet05.GetLength(1) - 1) As String
        Dim intCmdPos As Integer

        For intCmdPos = 0 To aryParamList.Length - 1
            aryParamList(intCmdPos) = cSystemDef.gstrCmdSet05(mintSEtIdx, intCmdPos)
        Next

        Dim intFindCmdIdx As Integer = Array.IndexOf(aryParamList, strCommand)

        Dim intResult As Integer = 1

        ' The found position is used directly as the SEt05ParamRWBL column. An unknown command
        ' returns 0 and changes nothing.
        If intFindCmdIdx >= 0 Then
            mclsLimitParam.SEt05ParamRWBL(mintSEtIdx, intFindCmdIdx) = udtCheckValue
            Return 1
        Else
            Return 0
        End If

    End Function

End Class
