' Presents eight settings held in a cLimitParam, which alternate by position in
' cSystemDef.gstrCmdSet02. Even positions 0, 2, 4 and 6 are decimal values (WZ1 to WZ4), and odd
' positions 1, 3, 5 and 7 are two-part indexes (WT1 to WT4). That position is also the slot in
' SEt02ParamRWBL and in the send array. GetParam builds editing entries, GetParamSendFormat
' encodes decimals as five-digit integers scaled by 10^ValDP, and it joins each index's parts into
' one five-character field. The batch SetParam reverses that encoding with the current ValDP,
' while the single-value overloads and SetRWBL change one item at a time.
Imports SystemDef.SystemDefWrap

Public Class cSEt02Param
    ''' <summary>
    ''' The object passed to the constructor, through which every read and write goes. It is the
    ''' class's only state.
    ''' </summary>
    Private mclsLimitParam As cLimitParam
    Public Sub New(ByVal clsLimitParam As cLimitParam)
        mclsLimitParam = clsLimitParam
    End Sub

    ''' <summary>
    ''' パラメータの値をDictionary型で返す
    ''' </summary>
    ''' <returns>Dictionary</returns>
    ''' <remarks></remarks>
    Public Function GetParam() As Hashtable
        Dim udtItemInfo As cSystemDef.ITEM_INFO = cSystemDef.ITEM_INFO.Init()
        Dim htParam As Hashtable
   
        htParam = New Hashtable

        ' WZ1-4(パラメータ)
        udtItemInfo = cSystemDef.ITEM_INFO.Init()
        Dim udtLimitParam As cSystemDef.LIMIT_PARAM

        ' All four WZ entries share the limits built here. For TEMP input, ValDP 0 gives 0 to 999
        ' and any other ValDP gives 0 to 999.9. Other input types scale 9999 by 10^-ValDP, so
        ' ValDP 1 gives 0 to 999.9. Step and digit count follow ValDP in every case, so TEMP with
        ' ValDP 2 steps by 0.01.
        If mclsLimitParam.IsInpType(-1) = cSystemDef.InpTyp.TEMP Then
            If mclsLimitParam.ValDP = 0 Then
                udtLimitParam.decMax = 999D
                udtLimitParam.decMin = 0D
            Else
                udtLimitParam.decMax = 999.9D
                udtLimitParam.decMin = 0D
            End If
        Else
            udtLimitParam.decMax = 9999 * (Math.Pow(10, -1 * mclsLimitParam.ValDP))
            udtLimitParam.decMin = 0D
        End If
        udtLimitParam.decIncriment = Math.Pow(10, -1 * mclsLimitParam.ValDP)
        udtLimitParam.intDecimalPlaces = mclsLimitParam.ValDP
        udtItemInfo.LimitParam = udtLimitParam

        ' udtItemInfo is reused for WZ1 to WZ4, and only the value and CheckValue change between
        ' them. CheckValue indexes 0, 2, 4 and 6 are the WZ positions in gstrCmdSet02.
        udtItemInfo.EditValue.decParam = mclsLimitParam.ValWZ1
        udtItemInfo.CheckValue = mclsLimitParam.SEt02ParamRWBL(0)
        htParam("WZ1") = udtItemInfo

        udtItemInfo.EditValue.decParam = mclsLimitParam.ValWZ2
        udtItemInfo.CheckValue = mclsLimitParam.SEt02ParamRWBL(2)
        htParam("WZ2") = udtItemInfo

        udtItemInfo.EditValue.decParam = mclsLimitParam.ValWZ3
        udtItemInfo.CheckValue = mclsLimitParam.SEt02ParamRWBL(4)
        htParam("WZ3") = udtItemInfo

        udtItemInfo.EditValue.decParam = mclsLimitParam.ValWZ4
        udtItemInfo.CheckValue = mclsLimitParam.SEt02ParamRWBL(6)
        htParam("WZ4") = udtItemInfo

        'WT1(インデックス)
        udtItemInfo = cSystemDef.ITEM_INFO.Init()
        ' WT entries have two parts: part 0 as plain text, and part 1 padded to two digits, so 5
        ' shows as "05". Their CheckValues come from the odd positions 1, 3, 5 and 7.
        udtItemInfo.EditValue.strIdx(0) = CStr(mclsLimitParam.IdxWT1(0))
        udtItemInfo.EditValue.strIdx(1) = Format(mclsLimitParam.IdxWT1(1), "00")
        udtItemInfo.CheckValue = mclsLimitParam.SEt02ParamRWBL(1)
        htParam("WT1") = udtItemInfo

        'WT2(インデックス)
        udtItemInfo = cSystemDef.ITEM_INFO.Init()
        udtItemInfo.EditValue.strIdx(0) = CStr(mclsLimitParam.IdxWT2(0))
        udtItemInfo.EditValue.strIdx(1) = Format(mclsLimitParam.IdxWT2(1), "00")
        udtItemInfo.CheckValue = mclsLimitParam.SEt02ParamRWBL(3)
        htParam("WT2") = udtItemInfo

        'WT3(インデックス)
        udtItemInfo = cSystemDef.ITEM_INFO.Init()
        udtItemInfo.EditValue.strIdx(0) = CStr(mclsLimitParam.IdxWT3(0))
        udtItemInfo.EditValue.strIdx(1) = Format(mclsLimitParam.IdxWT3(1), "00")
        udtItemInfo.CheckValue = mclsLimitParam.SEt02ParamRWBL(5)
        htParam("WT3") = udtItemInfo


        'WT4(インデックス)
        udtItemInfo = cSystemDef.ITEM_INFO.Init()
        udtItemInfo.EditValue.strIdx(0) = CStr(mclsLimitParam.IdxWT4(0))
        udtItemInfo.EditValue.strIdx(1) = Format(mclsLimitParam.IdxWT4(1), "00")
        udtItemInfo.CheckValue = mclsLimitParam.SEt02ParamRWBL(7)
        htParam("WT4") = udtItemInfo

        Return htParam

    End Function

    ''' <summary>
    ''' パラメータの送信用データを配列で返す
    ''' </summary>
    ''' <returns>配列</returns>
    ''' <remarks></remarks>
    Public Function GetParamSendFormat() As String()
        Dim length As Int32
        Dim arrParam As String()

        length = [Enum].GetNames(GetType(cSystemDef.SEt02)).Length - 1
        ' There is one slot per SEt02 member, following gstrCmdSet02 order, so WZ fields land in
        ' even slots and WT fields in odd slots whatever order they are written in. A WZ field is
        ' scaled and padded: 99.9 with ValDP 1 gives "00999". A WT field is part 0 as three digits
        ' plus part 1 as two: parts 12 and 5 give "01205".
        ReDim arrParam(length)


        ' WZ1  0
        arrParam(0) = Format(Convert.ToDouble(mclsLimitParam.ValWZ1) * (Math.Pow(10, mclsLimitParam.ValDP)), "00000")

        ' WZ2  2
        arrParam(2) = Format(Convert.ToDouble(mclsLimitParam.ValWZ2) * (Math.Pow(10, mclsLimitParam.ValDP)), "00000")

        ' WZ3   4
        arrParam(4) = Format(Convert.ToDouble(mclsLimitParam.ValWZ3) * (Math.Pow(10, mclsLimitParam.ValDP)), "00000")

        'WZ4   6
        arrParam(6) = Format(Convert.ToDouble(mclsLimitParam.ValWZ4) * (Math.Pow(10, mclsLimitParam.ValDP)), "00000")

        ' WT1  1   (case 8)
        arrParam(1) = Format(mclsLimitParam.IdxWT1(0), "000") + Format(mclsLimitParam.IdxWT1(1), "00")

        ' WT2  3   (case 9)
        arrParam(3) = Format(mclsLimitParam.IdxWT2(0), "000") + Format(mclsLimitParam.IdxWT2(1), "00")

        ' WT3  5  （ case 10)
        arrParam(5) = Format(mclsLimitParam.IdxWT3(0), "000") + Format(mclsLimitParam.IdxWT3(1), "00")

        'WT4  7  （case 11)
        arrParam(7) = Format(mclsLimitParam.IdxWT4(0), "000") + Format(mclsLimitParam.IdxWT4(1), "00")

        Return arrParam

    End Function

    ''' <summary>
    ''' パラメータの値を変更する
    ''' </summary>
    ''' <param name="strCommand">コマンド</param>
    ''' <param name="decValue">設定値</param>
    ''' <returns>成否(1:成功／0:失敗)</returns>
    ''' <remarks></remarks>
    Public Function SetParam(ByVal strCommand As String, ByVal decValue As Decimal) As Integer
        Dim intCmdIndex As Integer
        Dim intRet As Integer

        '戻り値の初期化
        intRet = 1

        'コマンドのインデックスを求める
        intCmdIndex = Array.IndexOf(cSystemDef.gstrCmdSet02, strCommand)

        ' Only the WZ positions 0, 2, 4 and 6 take a decimal. WT commands and unknown text
        ' (IndexOf gives -1) return 0 with nothing changed.
        Select Case intCmdIndex

            ' WZ1  0

            Case 0
                mclsLimitParam.ValWZ1 = decValue

            ' WT1  1   (case 8)

            ' WZ2  2
            Case 2
                mclsLimitParam.ValWZ2 = decValue

            ' WT2  3   (case 9)

            ' WZ3   4
            Case 4
                mclsLimitParam.ValWZ3 = decValue

            ' WT3  5  （ case 10)

            'WZ4   6
            Case 6
                mclsLimitParam.ValWZ4 = decValue

            'WT4  7  （case 11)

            Case Else
                intRet = 0

        End Select

        Return intRet

    End Function

    ''' <summary>
    ''' パラメータの値を変更する
    ''' </summary>
    ''' <param name="strCommand">コマンド</param>
    ''' <param name="intComboIndex">インデックス(入力インデックス)</param>
    ''' <param name="intSelectedIndex">設定値(選択インデックス)</param>
    ''' <returns>成否(1:成功／0:失敗)</returns>
    ''' <remarks></remarks>
    Public Function SetParam(ByVal strCommand As String, ByVal intComboIndex As Integer, _
                             ByVal intSelectedIndex As Integer) As Integer
        Dim intCmdIndex As Integer
        Dim intRet As Integer


        '戻り値の初期化
        intRet = 1

        'コマンドのインデックスを求める
        intCmdIndex = Array.IndexOf(cSystemDef.gstrCmdSet02, strCommand)

        ' intComboIndex picks which part of a WT index to set: 0 for the part sent as three
        ' digits, 1 for the part sent as two. Any other value, or a non-WT command, returns 0.
        If intComboIndex = 0 OrElse intComboIndex = 1 Then

            Select Case intCmdIndex

                ' WT1  1   (case 8)
                Case 1
                    ' Only the chosen part is written, so setting part 1 of WT1 to 5 leaves part 0
                    ' as it was. Both parts are changed by separate calls.
                    mclsLimitParam.IdxWT1(intComboIndex) = intSelectedIndex

                ' WT2  3   (case 9)
                Case 3
                    mclsLimitParam.IdxWT2(intComboIndex) = intSelectedIndex

                ' WT3  5  （ case 10)
                Case 5
                    mclsLimitParam.IdxWT3(intComboIndex) = intSelectedIndex

                'WT4  7  （case 11)
                Case 7
                    mclsLimitParam.IdxWT4(intComboIndex) = intSelectedIndex

                Case Else
                    intRet = 0

            End Select

        Else
            intRet = 0

        End If

        Return intRet

    End Function

    ''' <summary>
    ''' パラメータの値を一括で入力する
    ''' </summary>
    ''' <param name="strCommand">コマンド</param>
    ''' <param name="strData">データ</param>
    ''' <param name="intBlind">ブラインド</param>
    ''' <param name="intExec">デコード有無</param>
    ''' <param name="intLoadFile">１：ファイル読み込み</param>
    ''' <returns>成否(1:成功／0:失敗)</returns>
    ''' <remarks></remarks>
    Public Function SetParam(ByVal strCommand() As String, _
                             ByVal strData() As String, ByVal intBlind() As Integer, ByVal intExec() As Integer, Optional ByVal intLoadFile As Integer = 0) As Integer


        Dim i As Integer
        Dim idx() As Integer
        Dim length As Integer
        Dim strWT1 As String
        Dim strWT2 As String
        Dim udtCheckValue As cSystemDef.CHECK_VALUE
        length = [Enum].GetNames(GetType(cSystemDef.SEt02)).Length - 1
        ReDim idx(length)

        ' idx(i) records where command i of gstrCmdSet02 sits in the caller's arrays, so the four
        ' arrays must be parallel and contain every command. A missing command gives -1, and
        ' intBlind(-1) throws. The CheckValue of all eight items is updated before any value is
        ' written.
        For i = 0 To length
            udtCheckValue = cSystemDef.CHECK_VALUE.Init()
            idx(i) = Array.IndexOf(strCommand, cSystemDef.gstrCmdSet02(i))
            ' CheckValueを取得
            udtCheckValue = mclsLimitParam.SEt02ParamRWBL(i)
            ' CheckValueにブラインド情報とデコード有無を設定
            udtCheckValue.intBlind = intBlind(idx(i))
            ' blnSelected is true only when intExec is exactly 1.
            udtCheckValue.blnSelected = CBool(IIf(intExec(idx(i)) = 1, True, False))
            ' パラメータの RW/BL/SELECT = プロパティ．チェック用(CheckValue)
            mclsLimitParam.SEt02ParamRWBL(i) = udtCheckValue

        Next
        ' WZ1  0
        If intExec(idx(0)) = 1 OrElse intLoadFile = 1 Then
            ' WZ fields are scaled back with the current ValDP, so "00999" with ValDP 1 gives
            ' 99.9. ValDP must already hold the value that was used to encode the data. Values are
            ' applied only to selected items, or to all items when intLoadFile is 1.
            mclsLimitParam.ValWZ1 = CInt(strData(idx(0))) * (Math.Pow(10, -1 * mclsLimitParam.ValDP))

        End If

        ' WT1  1   (case 8)

        ' WZ2  2
        If intExec(idx(2)) = 1 OrElse intLoadFile = 1 Then
            mclsLimitParam.ValWZ2 = CInt(strData(idx(2))) * (Math.Pow(10, -1 * mclsLimitParam.ValDP))
        End If

        ' WT2  3   (case 9)

        ' WZ3   4
        If intExec(idx(4)) = 1 OrElse intLoadFile = 1 Then
            mclsLimitParam.ValWZ3 = CInt(strData(idx(4))) * (Math.Pow(10, -1 * mclsLimitParam.ValDP))
        End If

        ' WT3  5  （ case 10)

        'WZ4   6
        If intExec(idx(6)) = 1 OrElse intLoadFile = 1 Then
            mclsLimitParam.ValWZ4 = CInt(strData(idx(6))) * (Math.Pow(10, -1 * mclsLimitParam.ValDP))
        End If


        '   WT1  1
        If intExec(idx(1)) = 1 OrElse intLoadFile = 1 Then
            ' strWT1 takes characters 0-2 and strWT2 characters 3-4, as the send format writes them,
            ' so "00307" gives 3 and 7. Data shorter than five characters makes Substring throw.
            strWT1 = strData(idx(1)).Substring(0, 3)
            strWT2 = strData(idx(1)).Substring(3, 2)
            ' CInt drops the leading zeros of each slice, so "003" is stored as 3.
            mclsLimitParam.IdxWT1(0) = CInt(strWT1)
            mclsLimitParam.IdxWT1(1) = CInt(strWT2)
        End If

        '   WT2  3
        If intExec(idx(3)) = 1 OrElse intLoadFile = 1 Then
            ' WT2, WT3 and WT4 use the same three-and-two split at their odd positions 3, 5 and 7.
            strWT1 = strData(idx(3)).Substring(0, 3)
            strWT2 = strData(idx(3)).Substring(3, 2)
            mclsLimitParam.IdxWT2(0) = CInt(strWT1)
            mclsLimitParam.IdxWT2(1) = CInt(strWT2)
        End If

        '   WT3  5
        If intExec(idx(5)) = 1 OrElse intLoadFile = 1 Then
            strWT1 = strData(idx(5)).Substring(0, 3)
            strWT2 = strData(idx(5)).Substring(3, 2)
            mclsLimitParam.IdxWT3(0) = CInt(strWT1)
            mclsLimitParam.IdxWT3(1) = CInt(strWT2)
        End If

        '  WT4  7
        If intExec(idx(7)) = 1 OrElse intLoadFile = 1 Then
            strWT1 = strData(idx(7)).Substring(0, 3)
            strWT2 = strData(idx(7)).Substring(3, 2)
            mclsLimitParam.IdxWT4(0) = CInt(strWT1)
            mclsLimitParam.IdxWT4(1) = CInt(strWT2)
        End If

        ' The blind setting for the whole group is read from the entry whose command is "002", so
        ' that entry must be in strCommand.
        i = Array.IndexOf(strCommand, "002")
        mclsLimitParam.SEtBlind(cSystemDef.BLIND.IDX_SET02) = intBlind(i)

        ' The method returns 1 whenever it completes. Short or non-numeric data raises an
        ' exception instead of returning 0.
        Return 1

    End Function

    ''' <summary>
    ''' パラメータの値を一括で入力する
    ''' </summary>
    ''' <param name="strCommand">コマンド</param>
    ''' <param name="udtCheckValue">チェックワードに対する設定値</param>
    ''' <returns>成否(1:成功／0:失敗)</returns>
    ''' <remarks></remarks>
    Public Function SetRWBL(ByVal strCommand As String, ByVal udtCheckValue As cSystemDef.CHECK_VALUE) As Integer
        Dim intCmdIndex As Integer
        Dim intRet As Integer
        '戻り値の初期化
        intRet = 1

        'コマンドのインデックスを求める
        intCmdIndex = Array.IndexOf(cSystemDef.gstrCmdSet02, strCommand)

        ' The CheckValue at the command's position is replaced, whether the position is odd or
        ' even, so this covers WT commands as well as WZ. Unknown text returns 0.
        If intCmdIndex >= 0 Then
            mclsLimitParam.SEt02ParamRWBL(intCmdIndex) = udtCheckValue
            Return 1

        Else
            Return 0

        End If

    End Function

End Class
