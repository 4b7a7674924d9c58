' Presents six settings held in a cLimitParam in three forms: a Hashtable of ITEM_INFO for
' editing, an array of fixed-width strings for sending, and setters that write values back. A
' command's position in cSystemDef.gstrCmdSet01 is also its slot in SEt01ParamRWBL and in the send
' array, so these lists must keep the same order. Decimal settings are held as decimals and sent
' as integers scaled by 10^ValDP, and index settings are held as plain integers. The batch
' SetParam decodes the format that GetParamSendFormat writes, and both use the current ValDP, so
' ValDP must already be set.
Imports SystemDef.SystemDefWrap

Public Class cSEt01Param
    ''' <summary>
    ''' Every getter reads this object and every setter writes into it. It is set once by the
    ''' constructor and is the class's only state.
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
        ' Each entry is keyed by its command text, including the leading space in the keys that
        ' are two letters long. Each entry holds the limits, the current value and the CheckValue
        ' stored at that command's position.
        htParam = New Hashtable

        '基準体重(パラメータ)
        udtItemInfo = cSystemDef.ITEM_INFO.Init()
        ' This range is fixed at 1 to 15 in whole steps and does not depend on ValDP.
        udtItemInfo.LimitParam.decMax = 15D
        udtItemInfo.LimitParam.decMin = 1D
        udtItemInfo.LimitParam.decIncriment = 1D
        udtItemInfo.LimitParam.intDecimalPlaces = 0
        udtItemInfo.EditValue.decParam = mclsLimitParam.ValPAT
        udtItemInfo.CheckValue = mclsLimitParam.SEt01ParamRWBL(0)
        htParam("PAT") = udtItemInfo

        '動作模式(インデックス)
        udtItemInfo = cSystemDef.ITEM_INFO.Init()
        ' Index entries carry only the selected index, as text in strIdx(0). Their limits stay as
        ' Init left them.
        udtItemInfo.EditValue.strIdx(0) = CStr(mclsLimitParam.IdxPS)
        udtItemInfo.CheckValue = mclsLimitParam.SEt01ParamRWBL(1)
        htParam(" PS") = udtItemInfo

        'スボット速度(パラメータ)
        udtItemInfo = cSystemDef.ITEM_INFO.Init()
        ' The range comes from ValSLL to ValSLH, and the step and digit count follow ValDP. For
        ' example, ValDP 2 gives a step of 10^-2 = 0.01 and two decimal places.
        udtItemInfo.LimitParam.decMax = mclsLimitParam.ValSLH
        udtItemInfo.LimitParam.decMin = mclsLimitParam.ValSLL
        udtItemInfo.LimitParam.decIncriment = Math.Pow(10, -1 * mclsLimitParam.ValDP)
        udtItemInfo.LimitParam.intDecimalPlaces = mclsLimitParam.ValDP
        udtItemInfo.EditValue.decParam = mclsLimitParam.ValSS
        udtItemInfo.CheckValue = mclsLimitParam.SEt01ParamRWBL(2)
        htParam(" SS") = udtItemInfo

        '減速移行準備位置(インデックス)
        udtItemInfo = cSystemDef.ITEM_INFO.Init()
        udtItemInfo.EditValue.strIdx(0) = CStr(mclsLimitParam.IdxRE)
        udtItemInfo.CheckValue = mclsLimitParam.SEt01ParamRWBL(3)
        htParam(" RE") = udtItemInfo

        '減速開始準備位置(インデックス)
        udtItemInfo = cSystemDef.ITEM_INFO.Init()
        udtItemInfo.EditValue.strIdx(0) = CStr(mclsLimitParam.IdxERN)
        udtItemInfo.CheckValue = mclsLimitParam.SEt01ParamRWBL(4)
        htParam("ERN") = udtItemInfo

        '3センサー判定値(パラメータ)
        udtItemInfo = cSystemDef.ITEM_INFO.Init()
        ' For TEMP input only ValDP 0 and 1 get limits: 0 to 2999 in steps of 1, or 0 to 2999.9 in
        ' steps of 0.1. Any other ValDP leaves max, min and step at zero.
        If mclsLimitParam.IsInpType(-1) = cSystemDef.InpTyp.TEMP Then
            Select Case mclsLimitParam.ValDP
                    Case 0
                        udtItemInfo.LimitParam.decMax = 2999D
                        udtItemInfo.LimitParam.decMin = 0D
                        udtItemInfo.LimitParam.decIncriment = 1D
                        udtItemInfo.LimitParam.intDecimalPlaces = 0
                    Case 1
                        udtItemInfo.LimitParam.decMax = 2999.9D
                        udtItemInfo.LimitParam.decMin = 0D
                        udtItemInfo.LimitParam.decIncriment = 0.1D
                        udtItemInfo.LimitParam.intDecimalPlaces = 1
                    Case Else
                        udtItemInfo.LimitParam.decMax = 0D
                        udtItemInfo.LimitParam.decMin = 0D
                        udtItemInfo.LimitParam.decIncriment = 0D
                        udtItemInfo.LimitParam.intDecimalPlaces = 0
            End Select
        Else
            ' Other input types scale a raw range of 0 to 29999 by 10^-ValDP. For example, ValDP 2
            ' gives 0 to 299.99 in steps of 0.01.
            udtItemInfo.LimitParam.decMax = 29999 * (Math.Pow(10, -1 * mclsLimitParam.ValDP))
            udtItemInfo.LimitParam.decMin = 0 * (Math.Pow(10, -1 * mclsLimitParam.ValDP))
            udtItemInfo.LimitParam.decIncriment = Math.Pow(10, -1 * mclsLimitParam.ValDP)
            udtItemInfo.LimitParam.intDecimalPlaces = mclsLimitParam.ValDP

        End If
        udtItemInfo.EditValue.decParam = mclsLimitParam.ValTPV
        udtItemInfo.CheckValue = mclsLimitParam.SEt01ParamRWBL(5)
        htParam("TPV") = udtItemInfo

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

        ' GetNames length minus one is the upper bound, so the array has one slot per SEt01
        ' member, and slot i holds command i. Every field is zero-padded to five digits. Decimal
        ' values are first multiplied by 10^ValDP: ValSS 12.5 with ValDP 1 becomes 125 and is sent
        ' as "00125".
        length = [Enum].GetNames(GetType(cSystemDef.SEt01)).Length - 1
        ReDim arrParam(length)

        ' PAT  0
        arrParam(0) = Format(mclsLimitParam.ValPAT, "00000")

        '   PS  1
        arrParam(1) = Format(mclsLimitParam.IdxPS, "00000")

        '   SS  2
        arrParam(2) = Format(Convert.ToDouble(mclsLimitParam.ValSS) * (Math.Pow(10, mclsLimitParam.ValDP)), "00000")

        '   RE  3
        arrParam(3) = Format(mclsLimitParam.IdxRE, "00000")

        '  ERN  4
        arrParam(4) = Format(mclsLimitParam.IdxERN, "00000")

        '  TPV  5
        arrParam(5) = Format(Convert.ToDouble(mclsLimitParam.ValTPV) * (Math.Pow(10, mclsLimitParam.ValDP)), "00000")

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
        intCmdIndex = Array.IndexOf(cSystemDef.gstrCmdSet01, strCommand)

        ' Only positions 0, 2 and 5 take a decimal here. Index commands, and text not found in
        ' gstrCmdSet01 (IndexOf gives -1), fall to Case Else and return 0 with nothing changed. An
        ' accepted value is stored as given, without applying the limits built in GetParam.
        Select Case intCmdIndex

            '基準体重(パラメータ)
            Case 0
                mclsLimitParam.ValPAT = decValue

                ' PS  1

            ' SS 2  
            Case 2
                mclsLimitParam.ValSS = decValue

            ' RE  3

            ' ERN  4

            ' TPV  5
            Case 5
                mclsLimitParam.ValTPV = decValue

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
        intCmdIndex = Array.IndexOf(cSystemDef.gstrCmdSet01, strCommand)

        ' Only intComboIndex 0 is accepted, since these indexes have a single part. Positions 1, 3
        ' and 4 take the selected index; every other case returns 0.
        If intComboIndex = 0 Then
            Select Case intCmdIndex

                ' PAT  0

                ' PS  1
                Case 1
                    mclsLimitParam.IdxPS = intSelectedIndex

                ' SS  2

                ' RE  3
                Case 3
                    mclsLimitParam.IdxRE = intSelectedIndex

                ' ERN  4
                Case 4
                    mclsLimitParam.IdxERN = intSelectedIndex

                ' TPV  5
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
        Dim udtCheckValue As cSystemDef.CHECK_VALUE

        length = [Enum].GetNames(GetType(cSystemDef.SEt01)).Length - 1
        ReDim idx(length)

        For i = 0 To length
            udtCheckValue = cSystemDef.CHECK_VALUE.Init()

                ' idx(i) records where command i of gstrCmdSet01 sits in the caller's arrays, so
                ' strCommand, strData, intBlind and intExec must be parallel. Every command must
                ' be present, because a missing one gives -1 and intBlind(-1) throws. The
                ' CheckValue of every item is updated here, before any values are written, whether
                ' or not the item is selected.
                idx(i) = Array.IndexOf(strCommand, cSystemDef.gstrCmdSet01(i))
                ' CheckValueを取得
                udtCheckValue = mclsLimitParam.SEt01ParamRWBL(i)
                ' CheckValueにブラインド情報とデコード有無を設定
                udtCheckValue.intBlind = intBlind(idx(i))
                ' blnSelected is true only when intExec is exactly 1.
                udtCheckValue.blnSelected = CBool(IIf(intExec(idx(i)) = 1, True, False))
                ' パラメータの RW/BL/SELECT = プロパティ．チェック用(CheckValue)
                mclsLimitParam.SEt01ParamRWBL(i) = udtCheckValue
            
        Next

        ' PAT  0
        If intExec(idx(0)) = 1 OrElse intLoadFile = 1 Then
            ' A value is written only for a selected item, or for every item when intLoadFile is
            ' 1. CInt parses the five-digit field, so "00007" becomes 7.
            mclsLimitParam.ValPAT = CInt(strData(idx(0)))
        End If

        '   PS  1
        If intExec(idx(1)) = 1 OrElse intLoadFile = 1 Then
            mclsLimitParam.IdxPS = CInt(strData(idx(1)))
        End If

        '   SS  2
        If intExec(idx(2)) = 1 OrElse intLoadFile = 1 Then
            ' This reverses the send scaling using the current ValDP. For example, "00125" with
            ' ValDP 1 gives 125 × 0.1 = 12.5.
            mclsLimitParam.ValSS = CInt(strData(idx(2))) * (Math.Pow(10, -1 * mclsLimitParam.ValDP))
        End If

        '   RE  3
        If intExec(idx(3)) = 1 OrElse intLoadFile = 1 Then
            mclsLimitParam.IdxRE = CInt(strData(idx(3)))
        End If

        '  ERN  4
        If intExec(idx(4)) = 1 OrElse intLoadFile = 1 Then
            mclsLimitParam.IdxERN = CInt(strData(idx(4)))
        End If

        '  TPV  5
        If intExec(idx(5)) = 1 OrElse intLoadFile = 1 Then
            mclsLimitParam.ValTPV = CInt(strData(idx(5))) * (Math.Pow(10, -1 * mclsLimitParam.ValDP))
        End If

        ' The blind setting for the whole group is read from the entry whose command is "001", so
        ' that entry must be in strCommand.
        i = Array.IndexOf(strCommand, "001")
        mclsLimitParam.SEtBlind(cSystemDef.BLIND.IDX_SET01) = intBlind(i)

        ' The method returns 1 whenever it completes. Malformed data surfaces as an exception from
        ' CInt or the array access, not as 0.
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
        intCmdIndex = Array.IndexOf(cSystemDef.gstrCmdSet01, strCommand)

        ' The whole CheckValue at the command's position is replaced. An unknown command gives -1
        ' and returns 0.
        If intCmdIndex >= 0 Then
            mclsLimitParam.SEt01ParamRWBL(intCmdIndex) = udtCheckValue
            Return 1

        Else
            Return 0

        End If

    End Function

End Class
