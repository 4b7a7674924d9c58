' Three classes convert groups of device settings between a cLimitParam object and the forms the
' rest of the program uses: a Hashtable of ITEM_INFO entries for editing, an array of five-digit
' send strings, and received or file-loaded arrays of command codes, data strings, blind flags and
' exec flags. The SEt10 and SEt12 classes also write single edited values back through SetParam
' overloads that return 1 for a handled command code and 0 otherwise. Array positions and command
' lookups rely on the global command tables gstrCmdSet10/11/12 listing codes in the same order as
' the SEt10/SEt11/SEt12 enums. Several values are scaled by ValDP, so DP has to be set before the
' values that depend on it are parsed, displayed or sent. The cLimitParam passed to each
' constructor holds all state, and every method reads and writes through it.
#Region "Imports"
Imports SystemDef.SystemDefWrap.cSystemDef
#End Region

#Region "ADJ_SETCALB_1 Response"

''' <summary>SETCALB_1パラメータの設定/解析クラス</summary>
Public Class cSEt10Param

#Region "Declare Variable"

    ''' <summary>パラメータ設定クラス</summary>
    Private mclsLimitParam As cLimitParam

#End Region

#Region "Constructor/Destructor"

    ''' <summary>
    ''' The given cLimitParam is kept and used by every method; this class holds no other state.
    ''' </summary>
    Public Sub New(ByVal clsLimitParam As cLimitParam)

        mclsLimitParam = clsLimitParam

    End Sub

#End Region

#Region "Public Methods"

    ''' <summary>
    ''' Builds one ITEM_INFO per SEt10 parameter, keyed by its mnemonic. Each item carries the
    ''' current value, edit limits where the item is numeric, and the check state from
    ''' SEt10ParamRWBL.
    ''' </summary>
    Public Function GetParam() As Hashtable

        ' 構造体宣言
        Dim udtItemInfo As ITEM_INFO = ITEM_INFO.Init
        Dim htParam As Hashtable = New Hashtable

        ' SEt10情報初期化
        udtItemInfo = ITEM_INFO.Init

        '入力チャネル(INP)
        udtItemInfo.EditValue.strIdx(0) = Format(mclsLimitParam.ValINP, "00")
        ' INP is a list choice, so it carries a two-digit index string and no LimitParam.
        udtItemInfo.CheckValue = mclsLimitParam.SEt10ParamRWBL(SEt10.INP)
        htParam("INP") = udtItemInfo

        ' Full Scale High
        udtItemInfo = ITEM_INFO.Init
        Dim udtLimitParam As LIMIT_PARAM
        ' With DP 2, the upper bound is 29999 × 0.01 = 299.99 with a step of 0.01. The lower bound
        ' is the current FSL, so FSH cannot be edited below FSL.
        udtLimitParam.decMax = 29999 * (10 ^ -mclsLimitParam.ValDP)
        udtLimitParam.decMin = mclsLimitParam.ValFSL
        udtLimitParam.decIncriment = 10 ^ -mclsLimitParam.ValDP
        udtLimitParam.intDecimalPlaces = mclsLimitParam.ValDP
        udtItemInfo.LimitParam = udtLimitParam
        udtItemInfo.EditValue.decParam = mclsLimitParam.ValFSH
        udtItemInfo.CheckValue = mclsLimitParam.SEt10ParamRWBL(SEt10.FSH)
        htParam("FSH") = udtItemInfo

        ' Full Scale Low
        udtLimitParam.decMax = mclsLimitParam.ValFSH
        ' udtItemInfo is not reset, so the FSL item reuses the FSH item's other fields. Its upper
        ' bound, set just above, is the current FSH. With DP 1, the lower bound is −19999 × 0.1 =
        ' −1999.9.
        udtLimitParam.decMin = -19999 * (10 ^ -mclsLimitParam.ValDP)
        udtLimitParam.decIncriment = 10 ^ -mclsLimitParam.ValDP
        udtLimitParam.intDecimalPlaces = mclsLimitParam.ValDP
        udtItemInfo.LimitParam = udtLimitParam
        udtItemInfo.EditValue.decParam = mclsLimitParam.ValFSL
        udtItemInfo.CheckValue = mclsLimitParam.SEt10ParamRWBL(SEt10.FSL)
        htParam("FSL") = udtItemInfo

        '低通フィルタガード(PVG)
        udtLimitParam.decMax = 2
        ' The fixed range 0.5 to 2 in steps of 0.001 matches the ×1000 scaling used when sending
        ' and the /1000 used when parsing.
        udtLimitParam.decMin = 0.5
        udtLimitParam.decIncriment = 0.001
        udtLimitParam.intDecimalPlaces = 3
        udtItemInfo.LimitParam = udtLimitParam
        udtItemInfo.EditValue.decParam = mclsLimitParam.ValPVG
        udtItemInfo.CheckValue = mclsLimitParam.SEt10ParamRWBL(SEt10.PVG)
        htParam("PVG") = udtItemInfo

        'プロセス値↑(PVS)
        If mclsLimitParam.IsInpType = InpTyp.TEMP Then
            ' Temperature inputs are capped by DP zero or non-zero only. With DP 2, the range is
            ' still ±999.9 while the step is 0.01. Other inputs scale ±9999, so DP 2 gives ±99.99.
            If mclsLimitParam.ValDP = 0 Then
                udtLimitParam.decMax = 999
                udtLimitParam.decMin = -999
            Else
                udtLimitParam.decMax = 999.9
                udtLimitParam.decMin = -999.9
            End If
        Else
            udtLimitParam.decMax = 9999 * (10 ^ -mclsLimitParam.ValDP)
            udtLimitParam.decMin = -9999 * (10 ^ -mclsLimitParam.ValDP)
        End If
        udtLimitParam.decIncriment = 10 ^ -mclsLimitParam.ValDP
        udtLimitParam.intDecimalPlaces = mclsLimitParam.ValDP
        udtItemInfo.LimitParam = udtLimitParam
        udtItemInfo.EditValue.decParam = mclsLimitParam.ValPVS
        udtItemInfo.CheckValue = mclsLimitParam.SEt10ParamRWBL(SEt10.PVS)
        htParam("PVS") = udtItemInfo

        'プロセス値↓(PDF)
        udtLimitParam.decMax = 99.9
        ' Range 0 to 99.9 in steps of 0.1 matches the ×10 send and /10 parse scaling.
        udtLimitParam.decMin = 0
        udtLimitParam.decIncriment = 0.1
        udtLimitParam.intDecimalPlaces = 1
        udtItemInfo.LimitParam = udtLimitParam
        udtItemInfo.EditValue.decParam = mclsLimitParam.ValPDF
        udtItemInfo.CheckValue = mclsLimitParam.SEt10ParamRWBL(SEt10.PDF)
        htParam("PDF") = udtItemInfo

        'プロセス値→(PDS)
        udtItemInfo.EditValue.decParam = mclsLimitParam.ValPDS
        ' PDS keeps the PDF limits, because LimitParam is not changed before this item is stored.
        udtItemInfo.CheckValue = mclsLimitParam.SEt10ParamRWBL(SEt10.PDS)
        htParam("PDS") = udtItemInfo

        ' DP
        udtItemInfo = ITEM_INFO.Init
        ' Reset first so DP does not inherit the numeric limits set above; DP is a list choice
        ' shown as its index text.
        udtItemInfo.EditValue.strIdx(0) = CType(mclsLimitParam.ValDP, String)
        udtItemInfo.CheckValue = mclsLimitParam.SEt10ParamRWBL(SEt10.DP)
        ' The key has a leading space, so lookups must use " DP" exactly.
        htParam(" DP") = udtItemInfo

        Return htParam

    End Function

    ''' <summary>
    ''' Produces the send strings in SEt10 order, slots 0 to 7. Scaled values become integers padded
    ''' to five digits. With DP 1, FSH 123.4 becomes 1234 and "01234". PVG 1.25 becomes "01250". PDF
    ''' 12.3 becomes "00123".
    ''' </summary>
    Public Function GetParamSendFormat() As String()

        Dim strSendMessage() As String
        Dim intParamCount As Integer

        ' The upper bound is the SEt10 member count minus one, so the array has one slot per
        ' member.
        intParamCount = [Enum].GetNames(GetType(SEt10)).Length - 1
        ReDim strSendMessage(intParamCount)

        ' 入力チャネル(INP)
        strSendMessage(0) = Format(mclsLimitParam.ValINP, "00000")

        ' Full Scale High(FSH)
        strSendMessage(1) = Format(CDbl(mclsLimitParam.ValFSH) * 10 ^ mclsLimitParam.ValDP, "00000")

        ' Full Scale Low(FSL)
        strSendMessage(2) = Format(CDbl(mclsLimitParam.ValFSL) * 10 ^ mclsLimitParam.ValDP, "00000")

        '低通フィルタガード(PVG)
        strSendMessage(3) = Format(CDbl(mclsLimitParam.ValPVG) * 1000, "00000")

        'プロセス値↑(PVS)
        strSendMessage(4) = Format(CDbl(mclsLimitParam.ValPVS) * 10 ^ mclsLimitParam.ValDP, "00000")

        'プロセス値↓(PDF)
        strSendMessage(5) = Format(CDbl(mclsLimitParam.ValPDF) * 10, "00000")

        'プロセス値→(PDS)
        strSendMessage(6) = Format(CDbl(mclsLimitParam.ValPDS) * 10, "00000")

        ' DP
        strSendMessage(7) = Format(mclsLimitParam.ValDP, "00000")

        Return strSendMessage

    End Function

    ''' <summary>
    ''' Writes an edited numeric value for the command code. The position of the code in
    ''' gstrCmdSet10 is compared with SEt10 values. INP and DP are list items, so they are not
    ''' handled here and return 0, as does a code that is not found (−1). No range check is made
    ''' here.
    ''' </summary>
    Public Function SetParam(ByVal strCommand As String, ByVal decValue As Decimal) As Integer

        Dim intIdx As Integer = Array.IndexOf(gstrCmdSet10, strCommand)
        Dim intRtn As Integer = 1

        Select Case intIdx
            Case SEt10.FSH
                ' Full Scale High
                mclsLimitParam.ValFSH = decValue
            Case SEt10.FSL
                ' Full Scale Low
                mclsLimitParam.ValFSL = decValue
            Case SEt10.PVG
                '低通フィルタガード
                mclsLimitParam.ValPVG = decValue
            Case SEt10.PVS
                'プロセス値↑
                mclsLimitParam.ValPVS = decValue
            Case SEt10.PDF
                'プロセス値↓
                mclsLimitParam.ValPDF = decValue
            Case SEt10.PDS
                'プロセス値→
                mclsLimitParam.ValPDS = decValue
            Case Else
                intRtn = 0
        End Select

        Return intRtn

    End Function

    ''' <summary>
    ''' Takes list selections for INP and DP. Only combo 0 is accepted. The selected index is stored
    ''' directly as the value, so list position 1 means channel 1 or one decimal place. This method
    ''' rescales nothing when DP changes.
    ''' </summary>
    Public Function SetParam(ByVal strCommand As String, ByVal intComboIndex As Integer, ByVal intSelectedIndex As Integer) As Integer

        Dim intIdx As Integer = Array.IndexOf(gstrCmdSet10, strCommand)
        Dim intRtn As Integer = 1

        If intComboIndex = 0 Then

            Select Case intIdx
                Case SEt10.INP
                    ' 入力チャネル
                    mclsLimitParam.ValINP = intSelectedIndex
                Case SEt10.DP
                    ' DP
                    mclsLimitParam.ValDP = intSelectedIndex
                Case Else
                    '  ERROR 
                    intRtn = 0
            End Select
        Else
            intRtn = 0
        End If

        Return intRtn

    End Function

    ''' <summary>
    ''' Applies a received or file-loaded SEt10 block given as parallel arrays. A command code's
    ''' position selects its entry in strData, intBlind and intExec. With intLoadFile = 1, every
    ''' value is written whatever its exec flag is. Always returns 1.
    ''' </summary>
    Public Function SetParam(ByVal strCommand As String() _
                             , ByVal strData As String() _
                             , ByVal intBlind As Integer() _
                             , ByVal intExec As Integer() _
                             , Optional ByVal intLoadFile As Integer = 0) As Integer

        Dim intIdx As Integer
        Dim intKeyIdx As Integer
        Dim intParamCount As Integer = [Enum].GetNames(GetType(SEt10)).Length - 1
        Dim udtCheckValue As CHECK_VALUE
        Dim intSetted(intParamCount) As Integer

        ' Records where each SEt10 code sits in strCommand and copies its blind value and exec
        ' flag into the stored check state. A code missing from strCommand gives −1, and indexing
        ' intBlind with it throws IndexOutOfRangeException.
        For intKeyIdx = 0 To intParamCount
            udtCheckValue = CHECK_VALUE.Init
            intSetted(intKeyIdx) = Array.IndexOf(strCommand, gstrCmdSet10(intKeyIdx))
            udtCheckValue = mclsLimitParam.SEt10ParamRWBL(intKeyIdx)
            udtCheckValue.intBlind = intBlind(intSetted(intKeyIdx))
            udtCheckValue.blnSelected = IIf(intExec(intSetted(intKeyIdx)) = 1, True, False)
            mclsLimitParam.SEt10ParamRWBL(intKeyIdx) = udtCheckValue
        Next

        ' INP and DP are handled first. DP has to be stored before the scaled values below are
        ' converted.
        If intExec(intSetted(0)) = 1 OrElse intLoadFile = 1 Then
            ' 入力チャネル
            mclsLimitParam.ValINP = CType(strData(intSetted(0)), Integer)
        End If
        If intExec(intSetted(7)) = 1 OrElse intLoadFile = 1 Then
            ' DP
            mclsLimitParam.ValDP = CType(strData(intSetted(7)), Integer)
        End If
        ' FSH, FSL and PVS are scaled with the ValDP just applied above. With DP 1, "01234"
        ' becomes 123.4.
        If intExec(intSetted(1)) = 1 OrElse intLoadFile = 1 Then
            ' Full Scale High
            mclsLimitParam.ValFSH = CType(strData(intSetted(1)), Integer) * (10 ^ -mclsLimitParam.ValDP)
        End If
        If intExec(intSetted(2)) = 1 OrElse intLoadFile = 1 Then
            ' Full Scale Low
            mclsLimitParam.ValFSL = CType(strData(intSetted(2)), Integer) * (10 ^ -mclsLimitParam.ValDP)
        End If
        ' PVG is sent ×1000, so "01250" parses back to 1.25.
        If intExec(intSetted(3)) = 1 OrElse intLoadFile = 1 Then
            '　低通フィルタガード
            mclsLimitParam.ValPVG = CType(strData(intSetted(3)), Integer) / 1000
        End If
        If intExec(intSetted(4)) = 1 OrElse intLoadFile = 1 Then
            'プロセス値↑
            mclsLimitParam.ValPVS = CType(strData(intSetted(4)), Integer) * (10 ^ -mclsLimitParam.ValDP)
        End If
        ' PDF and PDS are sent ×10, so "00123" parses back to 12.3.
        If intExec(intSetted(5)) = 1 OrElse intLoadFile = 1 Then
            'プロセス値↓
            mclsLimitParam.ValPDF = CType(strData(intSetted(5)), Integer) / 10
        End If
        If intExec(intSetted(6)) = 1 OrElse intLoadFile = 1 Then
            'プロセス値→
            mclsLimitParam.ValPDS = CType(strData(intSetted(6)), Integer) / 10
        End If

        ' The blind flag for the whole group comes from the entry with code "010" and is stored at
        ' IDX_SET10.
        intIdx = Array.IndexOf(strCommand, "010")
        mclsLimitParam.SEtBlind(BLIND.IDX_SET10) = intBlind(intIdx)

        Return 1

    End Function

    ''' <summary>
    ''' Stores a check state for one SEt10 code. Returns 1 if the code is in gstrCmdSet10 and 0
    ''' otherwise.
    ''' </summary>
    Public Function SetRWBL(ByVal strCommand As String, ByVal udtCheckValue As CHECK_VALUE) As Integer

        Dim intIdx As Integer = Array.IndexOf(gstrCmdSet10, strCommand)
        Dim intRtn As Integer = 1

        If intIdx >= 0 Then
            '要求パラメータあり
            mclsLimitParam.SEt10ParamRWBL(intIdx) = udtCheckValue
            Return 1
        End If

        '要求パラメータ無し
        Return 0

    End Function

#End Region

End Class
#End Region

#Region "ADJ_SETCALB_2 Response"

''' <summary>SETCALB_2パラメータの設定/解析クラス</summary>
Public Class cSEt11Param

#Region "Declare Variable"

    ''' <summary>パラメータ設定クラス</summary>
    Private mclsLimitParam As cLimitParam
    Private mintSEtIdx As Integer

#End Region

#Region "Constructor/Destructor"

    Public Sub New(ByVal clsLimitParam As cLimitParam)

        mclsLimitParam = clsLimitParam

    End Sub

#End Region

#Region "Public Methods"

    ''' <summary>
    ''' Only check state is offered for BKU and RES; these items carry no value or limits.
    ''' </summary>
    Public Function GetParam() As Hashtable

        ' 構造体宣言
        Dim udtItemInfo As ITEM_INFO = ITEM_INFO.Init
        Dim htParam As Hashtable = New Hashtable

        ' SEt11情報初期化
        udtItemInfo = ITEM_INFO.Init

        udtItemInfo.CheckValue = mclsLimitParam.SEt11ParamRWBL(SEt11.BKU)
        htParam("BKU") = udtItemInfo

        udtItemInfo = ITEM_INFO.Init
        udtItemInfo.CheckValue = mclsLimitParam.SEt11ParamRWBL(SEt11.RES)
        htParam("RES") = udtItemInfo

        Return htParam

    End Function

    ''' <summary>
    ''' Updates only the blind and selected state of each SEt11 item. No data values are parsed, so
    ''' strData is not read. The group blind flag comes from code "011". A missing code throws as in
    ''' the SEt10 version.
    ''' </summary>
    Public Function SetParam(ByVal strCommand As String() _
                             , ByVal strData As String() _
                             , ByVal intBlind As Integer() _
                             , ByVal intExec As Integer() _
                             , Optional ByVal intLoadFile As Integer = 0) As Integer

        Dim intIdx As Integer
        Dim intKeyIdx As Integer
        Dim intParamCount As Integer = [Enum].GetNames(GetType(SEt11)).Length - 1
        Dim udtCheckValue As CHECK_VALUE
        Dim intSetted(intParamCount) As Integer

        For intKeyIdx = 0 To intParamCount
            udtCheckValue = CHECK_VALUE.Init
            intSetted(intKeyIdx) = Array.IndexOf(strCommand, gstrCmdSet11(intKeyIdx))
            udtCheckValue = mclsLimitParam.SEt11ParamRWBL(intKeyIdx)
            udtCheckValue.intBlind = intBlind(intSetted(intKeyIdx))
            udtCheckValue.blnSelected = IIf(intExec(intSetted(intKeyIdx)) = 1, True, False)
            mclsLimitParam.SEt11ParamRWBL(intKeyIdx) = udtCheckValue
        Next

        intIdx = Array.IndexOf(strCommand, "011")
        mclsLimitParam.SEtBlind(BLIND.IDX_SET11) = intBlind(intIdx)

        Return 1

    End Function

    ''' <summary>
    ''' Stores a check state for one SEt11 code. Returns 1 if the code is in gstrCmdSet11 and 0
    ''' otherwise.
    ''' </summary>
    Public Function SetRWBL(ByVal strCommand As String, ByVal udtCheckValue As CHECK_VALUE) As Integer

        Dim intIdx As Integer = Array.IndexOf(gstrCmdSet11, strCommand)
        Dim intRtn As Integer = 1

        If intIdx >= 0 Then
            '要求パラメータあり
            mclsLimitParam.SEt11ParamRWBL(intIdx) = udtCheckValue
            Return 1
        End If

        '要求パラメータ無し
        Return 0

    End Function

#End Region

End Class
#End Region

#Region "ADJ_SETUP_3 Response"

''' <summary>SETCALB_3パラメータの設定/解析クラス</summary>
Public Class cSEt12Param

#Region "Declare Variable"

    ''' <summary>パラメータ設定クラス</summary>
    Private mclsLimitParam As cLimitParam

#End Region

#Region "Constructor/Destructor"

    Public Sub New(ByVal clsLimitParam As cLimitParam)

        mclsLimitParam = clsLimitParam

    End Sub

#End Region

#Region "Public Methods"

    ''' <summary>
    ''' Builds the SEt12 items. PRT and MOD are list indices, COM is four strings, and BPS is text.
    ''' ADR, AWT and SLV are numeric with limits.
    ''' </summary>
    Public Function GetParam() As Hashtable

        ' 構造体宣言
        Dim udtItemInfo As ITEM_INFO = ITEM_INFO.Init
        Dim htParam As Hashtable = New Hashtable

        ' SEt12情報初期化
        udtItemInfo = ITEM_INFO.Init

        'プロトコルタイプ(PRT)
        udtItemInfo.EditValue.strIdx(0) = CType(mclsLimitParam.ValPRT, String)
        udtItemInfo.CheckValue = mclsLimitParam.SEt12ParamRWBL(SEt12.PRT)
        htParam("PRT") = udtItemInfo

        '通信パラメータ(COM)
        udtItemInfo = ITEM_INFO.Init
        ' The four COM parts are copied into slots 0 to 3 in the same order used by
        ' GetParamSendFormat.
        udtItemInfo.EditValue.strIdx(0) = mclsLimitParam.ValCOM(0)
        udtItemInfo.EditValue.strIdx(1) = mclsLimitParam.ValCOM(1)
        udtItemInfo.EditValue.strIdx(2) = mclsLimitParam.ValCOM(2)
        udtItemInfo.EditValue.strIdx(3) = mclsLimitParam.ValCOM(3)
        udtItemInfo.CheckValue = mclsLimitParam.SEt12ParamRWBL(SEt12.COM)
        htParam("COM") = udtItemInfo

        '通信速度(BPS)
        udtItemInfo = ITEM_INFO.Init
        udtItemInfo.EditValue.strIdx(0) = mclsLimitParam.ValBPS
        udtItemInfo.CheckValue = mclsLimitParam.SEt12ParamRWBL(SEt12.BPS)
        htParam("BPS") = udtItemInfo

        'アドレス(ADR)
        udtItemInfo = ITEM_INFO.Init
        Dim udtLimitParam As LIMIT_PARAM
        ' The ADR upper bound follows the stored protocol: 99 for PRT 0 and any unlisted value,
        ' and 247 for PRT 1 or 2. The lower bound is 1.
        Select Case mclsLimitParam.ValPRT
            Case 0   'BSCマスター(0)
                udtLimitParam.decMax = 99
            Case 1, 2     'BSCスレーブ(1)/Ethernet(2)
                udtLimitParam.decMax = 247
            Case Else   '文字が一切でない場合
                udtLimitParam.decMax = 99
        End Select
        udtLimitParam.decMin = 1
        udtLimitParam.decIncriment = 1
        udtItemInfo.LimitParam = udtLimitParam
        udtItemInfo.EditValue.decParam = mclsLimitParam.ValADR
        udtItemInfo.CheckValue = mclsLimitParam.SEt12ParamRWBL(SEt12.ADR)
        htParam("ADR") = udtItemInfo

        '	無反応タイムアウト時間(AWT)
        udtLimitParam.decMax = 250
        ' udtItemInfo is not reset, so the AWT item reuses the ADR item's other fields. Only
        ' limits, value and check state are replaced.
        udtLimitParam.decMin = 0
        udtLimitParam.decIncriment = 1
        udtItemInfo.LimitParam = udtLimitParam
        udtItemInfo.EditValue.decParam = mclsLimitParam.ValAWT
        udtItemInfo.CheckValue = mclsLimitParam.SEt12ParamRWBL(SEt12.AWT)
        htParam("AWT") = udtItemInfo

        'HART通信モード(MOD)
        udtItemInfo = ITEM_INFO.Init
        udtItemInfo.EditValue.strIdx(0) = CType(mclsLimitParam.ValMOD, String)
        udtItemInfo.CheckValue = mclsLimitParam.SEt12ParamRWBL(SEt12.MOD)
        htParam("MOD") = udtItemInfo


        'センサレベル(SLV)
        udtItemInfo = ITEM_INFO.Init
        ' Reset so SLV does not carry the MOD item's index text; its range is 0 to 10 in whole
        ' steps.
        udtLimitParam.decMax = 10
        udtLimitParam.decMin = 0
        udtLimitParam.decIncriment = 1
        udtItemInfo.LimitParam = udtLimitParam
        udtItemInfo.EditValue.decParam = mclsLimitParam.ValSLV
        udtItemInfo.CheckValue = mclsLimitParam.SEt12ParamRWBL(SEt12.SLV)
        htParam("SLV") = udtItemInfo

        Return htParam

    End Function

    ''' <summary>
    ''' Builds SEt12 send strings in enum order. COM becomes one space followed by the four parts
    ''' uppercased. BPS is held as text and sent ×10, so "9.6" becomes 96 and "00096". All other
    ''' values are padded to five digits.
    ''' </summary>
    Public Function GetParamSendFormat() As String()

        Dim strSendMessage() As String
        Dim intParamCount As Integer

        intParamCount = [Enum].GetNames(GetType(SEt12)).Length - 1
        ReDim strSendMessage(intParamCount)

        'プロトコルタイプ(PRT)
        strSendMessage(0) = Format(mclsLimitParam.ValPRT, "00000")
        '通信パラメータ(COM)
        strSendMessage(1) = Space(1) & mclsLimitParam.ValCOM(0).ToUpper _
                                     & mclsLimitParam.ValCOM(1).ToUpper _
                                     & mclsLimitParam.ValCOM(2).ToUpper _
                                     & mclsLimitParam.ValCOM(3).ToUpper

        '通信速度(BPS)
        strSendMessage(2) = Format(CSng(mclsLimitParam.ValBPS) * 10, "00000")
        'アドレス(ADR)
        strSendMessage(3) = Format(mclsLimitParam.ValADR, "00000")
        '無反応タイムアウト時間(AWT)
        strSendMessage(4) = Format(mclsLimitParam.ValAWT, "00000")
        'HART通信モード(MOD)
        strSendMessage(5) = Format(mclsLimitParam.ValMOD, "00000")
        'センサレベル(SLV)
        strSendMessage(6) = Format(mclsLimitParam.ValSLV, "00000")

        Return strSendMessage

    End Function

    ''' <summary>
    ''' Stores edited numeric values for ADR, AWT and SLV. The Decimal is converted to Integer with
    ''' VB's banker's rounding, so 2.5 becomes 2. Other codes return 0.
    ''' </summary>
    Public Function SetParam(ByVal strCommand As String, ByVal decValue As Decimal) As Integer

        Dim intIdx As Integer = Array.IndexOf(gstrCmdSet12, strCommand)
        Dim intRtn As Integer = 1

        Select Case intIdx
            Case SEt12.ADR
                'アドレス
                mclsLimitParam.ValADR = CType(decValue, Integer)
            Case SEt12.AWT
                ' 無反応タイムアウト時間
                mclsLimitParam.ValAWT = CType(decValue, Integer)
            Case SEt12.SLV
                'センサレベル
                mclsLimitParam.ValSLV = CType(decValue, Integer)
            Case Else
                intRtn = 0
        End Select

        Return intRtn

    End Function

    ''' <summary>
    ''' Stores a selected list index. For COM, intComboIndex picks which of the four parts gets the
    ''' index as text. Codes other than PRT, COM, ADR and MOD return 0.
    ''' </summary>
    Public Function SetParam(ByVal strCommand As String, ByVal intComboIndex As Integer, ByVal intSelectedIndex As Integer) As Integer

        Dim intIdx As Integer = Array.IndexOf(gstrCmdSet12, strCommand)
        Dim intRtn As Integer = 1

        Select Case intIdx
            Case SEt12.PRT
                'プロトコルタイプ
                mclsLimitParam.ValPRT = intSelectedIndex
            Case SEt12.COM
                '通信パラメータ
                mclsLimitParam.ValCOM(intComboIndex) = intSelectedIndex.ToString
            Case SEt12.ADR
                'アドレス
                mclsLimitParam.ValADR = intSelectedIndex
            Case SEt12.MOD
                'HART通信モード
                mclsLimitParam.ValMOD = intSelectedIndex
            Case Else
                '  ERROR
                intRtn = 0
        End Select

        Return intRtn

    End Function

    ''' <summary>
    ''' Stores selected text as is. For COM it goes into the part picked by intComboIndex; BPS takes
    ''' the text whole. Other codes return 0.
    ''' </summary>
    Public Function SetParam(ByVal strCommand As String, ByVal intComboIndex As Integer, ByVal strSelectedIndex As String) As Integer

        Dim intIdx As Integer = Array.IndexOf(gstrCmdSet12, strCommand)
        Dim intRtn As Integer = 1

        Select Case intIdx
            Case SEt12.COM
                '通信パラメータ
                mclsLimitParam.ValCOM(intComboIndex) = strSelectedIndex
            Case SEt12.BPS
                '通信速度(BPS)
                mclsLimitParam.ValBPS = strSelectedIndex
            Case Else
                '  ERROR
                intRtn = 0
        End Select

        Return intRtn

    End Function

    ''' <summary>
    ''' Applies a received or file-loaded SEt12 block with the same parallel-array layout and exec
    ''' or load-file rule as the SEt10 version. Always returns 1.
    ''' </summary>
    Public Function SetParam(ByVal strCommand As String() _
                             , ByVal strData As String() _
                             , ByVal intBlind As Integer() _
                             , ByVal intExec As Integer() _
                             , Optional ByVal intLoadFile As Integer = 0) As Integer

        Dim intIdx As Integer
        Dim intKeyIdx As Integer
        Dim intParamCount As Integer = [Enum].GetNames(GetType(SEt12)).Length - 1
        Dim udtCheckValue As CHECK_VALUE
        Dim intSetted(intParamCount) As Integer

        ' Copies blind and exec state for each SEt12 code. A code missing from strCommand gives −1
        ' and throws when used as an index.
        For intKeyIdx = 0 To intParamCount
            udtCheckValue = CHECK_VALUE.Init
            intSetted(intKeyIdx) = Array.IndexOf(strCommand, gstrCmdSet12(intKeyIdx))
            udtCheckValue = mclsLimitParam.SEt12ParamRWBL(intKeyIdx)
            udtCheckValue.intBlind = intBlind(intSetted(intKeyIdx))
            udtCheckValue.blnSelected = IIf(intExec(intSetted(intKeyIdx)) = 1, True, False)
            mclsLimitParam.SEt12ParamRWBL(intKeyIdx) = udtCheckValue
        Next

        ' PRT is parsed first among the values; GetParam later uses it to pick the ADR upper
        ' bound.
        If intExec(intSetted(0)) = 1 OrElse intLoadFile = 1 Then
            'プロトコルタイプ
            mclsLimitParam.ValPRT = CType(strData(intSetted(0)), Integer)
        End If
        ' The COM text must be at least five characters long, or Substring throws. Character 0
        ' is skipped, matching the leading space of the send format. Only the first and third
        ' fields pass through ConvertALRELIACharacter.
        If intExec(intSetted(1)) = 1 OrElse intLoadFile = 1 Then
            '通信パラメータ
            mclsLimitParam.ValCOM(0) = ConvertALRELIACharacter(strData(intSetted(1)).Substring(1, 1))
            mclsLimitParam.ValCOM(1) = strData(intSetted(1)).Substring(2, 1)
            mclsLimitParam.ValCOM(2) = ConvertALRELIACharacter(strData(intSetted(1)).Substring(3, 1))
            mclsLimitParam.ValCOM(3) = strData(intSetted(1)).Substring(4, 1)

        End If
        ' The five-digit value is divided by 10 and rendered with the current culture. "00096"
        ' gives "9.6" and is kept. Any other result, such as "00192" giving "19.2", is replaced
        ' with "1.2".
        If intExec(intSetted(2)) = 1 OrElse intLoadFile = 1 Then
            '通信速度(BPS)
            mclsLimitParam.ValBPS = (CType(strData(intSetted(2)), Integer) / 10).ToString
            Select Case (CType(strData(intSetted(2)), Integer) / 10).ToString
                Case "9.6"
                Case "1.2"
                Case Else
                    mclsLimitParam.ValBPS = "1.2"
            End Select
        End If
        ' ADR is stored without checking it against the bound that GetParam derives from PRT.
        If intExec(intSetted(3)) = 1 OrElse intLoadFile = 1 Then
            'アドレス(ADR)
            mclsLimitParam.ValADR = CType(strData(intSetted(3)), Integer)
        End If
        If intExec(intSetted(4)) = 1 OrElse intLoadFile = 1 Then
            ' 無反応タイムアウト時間
            mclsLimitParam.ValAWT = CType(strData(intSetted(4)), Integer)
        End If
        If intExec(intSetted(5)) = 1 OrElse intLoadFile = 1 Then
            'HART通信モード
            mclsLimitParam.ValMOD = CType(strData(intSetted(5)), Integer)
        End If
        If intExec(intSetted(6)) = 1 OrElse intLoadFile = 1 Then
            'センサレベル
            mclsLimitParam.ValSLV = CType(strData(intSetted(6)), Integer)
        End If

        ' The group blind flag comes from the entry with code "012" and is stored at IDX_SET12.
        intIdx = Array.IndexOf(strCommand, "012")
        mclsLimitParam.SEtBlind(BLIND.IDX_SET12) = intBlind(intIdx)

        Return 1

    End Function

    ''' <summary>
    ''' Stores a check state for one SEt12 code. Returns 1 if the code is in gstrCmdSet12 and 0
    ''' otherwise.
    ''' </summary>
    Public Function SetRWBL(ByVal strCommand As String, ByVal udtCheckValue As CHECK_VALUE) As Integer

        Dim intIdx As Integer = Array.IndexOf(gstrCmdSet12, strCommand)
        Dim intRtn As Integer = 1

        If intIdx >= 0 Then
            '要求パラメータあり
            mclsLimitParam.SEt12ParamRWBL(intIdx) = udtCheckValue
            Return 1
        End If

        '要求パラメータ無し
        Return 0

    End Function

#End Region

End Class
#End Region
