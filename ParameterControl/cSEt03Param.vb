' Keeps eight paired index settings (ON1, OF1 through ON4, OF4) held in a cLimitParam, together
' with a check value for each item, and converts them between display, send and command forms.
' Positions 0 to 7 in gstrCmdSet03, in SEt03ParamRWBL and in the send array all refer to the same
' item, in that order. GetParam builds display entries and GetParamSendFormat builds five-digit
' strings. The two SetParam overloads and SetRWBL write back one combo selection, a whole received
' batch, or one check value. Nothing is cached here, so every call reads or writes cLimitParam
' directly.
Imports SystemDef.SystemDefWrap

Public Class cSEt03Param
    ''' <summary>
    ''' Holds every value this class reads or writes; the constructor sets it once and no method
    ''' replaces it.
    ''' </summary>
    Private mclsLimitParam As cLimitParam

    Sub New(ByVal clsLimitParam As cLimitParam)
        mclsLimitParam = clsLimitParam
    End Sub

    ''' <summary>
    ''' Returns a Hashtable keyed "ON1" to "OF4". Each entry shows the first index as plain text and
    ''' the second padded to two digits, and carries the check value from the matching
    ''' SEt03ParamRWBL slot. Example: IdxON1 = {5, 7} gives strIdx "5" and "07".
    ''' </summary>
    Public Function GetParam() As Hashtable
        Dim udtItemInfo As cSystemDef.ITEM_INFO = cSystemDef.ITEM_INFO.Init
        Dim hTable As New Hashtable

        ' Each key gets its own ITEM_INFO taken from Init, so every entry starts from the Init
        ' values rather than from the previous item's.
        udtItemInfo = cSystemDef.ITEM_INFO.Init
        udtItemInfo.EditValue.strIdx(0) = CStr(mclsLimitParam.IdxON1(0))
        udtItemInfo.EditValue.strIdx(1) = Format(mclsLimitParam.IdxON1(1), "00")
        udtItemInfo.CheckValue = mclsLimitParam.SEt03ParamRWBL(0)
        hTable("ON1") = udtItemInfo

        udtItemInfo = cSystemDef.ITEM_INFO.Init
        udtItemInfo.EditValue.strIdx(0) = CStr(mclsLimitParam.IdxOF1(0))
        udtItemInfo.EditValue.strIdx(1) = Format(mclsLimitParam.IdxOF1(1), "00")
        udtItemInfo.CheckValue = mclsLimitParam.SEt03ParamRWBL(1)
        hTable("OF1") = udtItemInfo

        udtItemInfo = cSystemDef.ITEM_INFO.Init
        udtItemInfo.EditValue.strIdx(0) = CStr(mclsLimitParam.IdxON2(0))
        udtItemInfo.EditValue.strIdx(1) = Format(mclsLimitParam.IdxON2(1), "00")
        udtItemInfo.CheckValue = mclsLimitParam.SEt03ParamRWBL(2)
        hTable("ON2") = udtItemInfo

        udtItemInfo = cSystemDef.ITEM_INFO.Init
        udtItemInfo.EditValue.strIdx(0) = CStr(mclsLimitParam.IdxOF2(0))
        udtItemInfo.EditValue.strIdx(1) = Format(mclsLimitParam.IdxOF2(1), "00")
        udtItemInfo.CheckValue = mclsLimitParam.SEt03ParamRWBL(3)
        hTable("OF2") = udtItemInfo

        udtItemInfo = cSystemDef.ITEM_INFO.Init
        udtItemInfo.EditValue.strIdx(0) = CStr(mclsLimitParam.IdxON3(0))
        udtItemInfo.EditValue.strIdx(1) = Format(mclsLimitParam.IdxON3(1), "00")
        udtItemInfo.CheckValue = mclsLimitParam.SEt03ParamRWBL(4)
        hTable("ON3") = udtItemInfo

        udtItemInfo = cSystemDef.ITEM_INFO.Init
        udtItemInfo.EditValue.strIdx(0) = CStr(mclsLimitParam.IdxOF3(0))
        udtItemInfo.EditValue.strIdx(1) = Format(mclsLimitParam.IdxOF3(1), "00")
        udtItemInfo.CheckValue = mclsLimitParam.SEt03ParamRWBL(5)
        hTable("OF3") = udtItemInfo

        udtItemInfo = cSystemDef.ITEM_INFO.Init
        udtItemInfo.EditValue.strIdx(0) = CStr(mclsLimitParam.IdxON4(0))
        udtItemInfo.EditValue.strIdx(1) = Format(mclsLimitParam.IdxON4(1), "00")
        udtItemInfo.CheckValue = mclsLimitParam.SEt03ParamRWBL(6)
        hTable("ON4") = udtItemInfo

        udtItemInfo = cSystemDef.ITEM_INFO.Init
        udtItemInfo.EditValue.strIdx(0) = CStr(mclsLimitParam.IdxOF4(0))
        udtItemInfo.EditValue.strIdx(1) = Format(mclsLimitParam.IdxOF4(1), "00")
        udtItemInfo.CheckValue = mclsLimitParam.SEt03ParamRWBL(7)
        hTable("OF4") = udtItemInfo

        Return hTable

    End Function

    ''' <summary>
    ''' Builds one string per item: the first index padded to three digits, followed by the second
    ''' padded to two. IdxON1 = {5, 7} gives "00507". The array length is the number of SEt03 names,
    ''' which must be at least eight for the fixed slots 0 to 7 to fit.
    ''' </summary>
    Public Function GetParamSendFormat() As String()
        Dim rtnArry As String()

        Dim intNameID As Integer = System.Enum.GetNames(GetType(cSystemDef.SEt03)).Length - 1

        ReDim rtnArry(intNameID)

        rtnArry(0) = Format(mclsLimitParam.IdxON1(0), "000") & _
                     Format(mclsLimitParam.IdxON1(1), "00")
        rtnArry(1) = Format(mclsLimitParam.IdxOF1(0), "000") & _
                     Format(mclsLimitParam.IdxOF1(1), "00")

        rtnArry(2) = Format(mclsLimitParam.IdxON2(0), "000") & _
                     Format(mclsLimitParam.IdxON2(1), "00")
        rtnArry(3) = Format(mclsLimitParam.IdxOF2(0), "000") & _
                     Format(mclsLimitParam.IdxOF2(1), "00")

        rtnArry(4) = Format(mclsLimitParam.IdxON3(0), "000") & _
                     Format(mclsLimitParam.IdxON3(1), "00")
        rtnArry(5) = Format(mclsLimitParam.IdxOF3(0), "000") & _
                     Format(mclsLimitParam.IdxOF3(1), "00")

        rtnArry(6) = Format(mclsLimitParam.IdxON4(0), "000") & _
                     Format(mclsLimitParam.IdxON4(1), "00")
        rtnArry(7) = Format(mclsLimitParam.IdxOF4(0), "000") & _
                     Format(mclsLimitParam.IdxOF4(1), "00")

        Return rtnArry
    End Function

    ''' <summary>
    ''' Stores one combo selection. strCommand picks the item by its position in gstrCmdSet03, and
    ''' intComboIndex picks which half of the pair (0 or 1). Returns 1 on success. Returns 0,
    ''' changing nothing, when the combo index is outside 0 to 1 or the command is not among the
    ''' first eight entries; IndexOf gives -1 when the command is absent. Example: the command at
    ''' position 3 with combo 1 and selection 12 sets IdxOF2(1) to 12.
    ''' </summary>
    Public Function SetParam(ByVal strCommand As String, ByVal intComboIndex As Integer, ByVal intSelectedIndex As Integer) As Integer
        Dim intIndex As Integer = Array.IndexOf(Of String)(cSystemDef.gstrCmdSet03, strCommand)
        Dim intRet As Integer = 1
        If intComboIndex = 0 OrElse intComboIndex = 1 Then
            Select Case intIndex
                Case 0
                    mclsLimitParam.IdxON1(intComboIndex) = intSelectedIndex
                Case 1
                    mclsLimitParam.IdxOF1(intComboIndex) = intSelectedIndex
                Case 2
                    mclsLimitParam.IdxON2(intComboIndex) = intSelectedIndex
                Case 3
                    mclsLimitParam.IdxOF2(intComboIndex) = intSelectedIndex
                Case 4
                    mclsLimitParam.IdxON3(intComboIndex) = intSelectedIndex
                Case 5
                    mclsLimitParam.IdxOF3(intComboIndex) = intSelectedIndex
                Case 6
                    mclsLimitParam.IdxON4(intComboIndex) = intSelectedIndex
                Case 7
                    mclsLimitParam.IdxOF4(intComboIndex) = intSelectedIndex
                Case Else
                    intRet = 0
            End Select
        Else
            intRet = 0
        End If

        Return intRet
    End Function

    ''' <summary>
    ''' Applies a received batch. strCommand, strData, intBlind and intExec are parallel arrays
    ''' matched by position. Every command in gstrCmdSet03, up to the SEt03 name count, must appear
    ''' in strCommand, since a -1 position would index the other arrays out of range. Always returns
    ''' 1.
    ''' </summary>
    Public Function SetParam(ByVal strCommand() As String, ByVal strData() As String, _
                             ByVal intBlind() As Integer, ByVal intExec() As Integer, Optional ByVal intLoadFile As Integer = 0) As Integer

        Dim intID As Integer

        Dim intNameID As Integer = System.Enum.GetNames(GetType(cSystemDef.SEt03)).Length - 1

        Dim intTempID(intNameID) As Integer

        Dim udtCheckValue As cSystemDef.CHECK_VALUE
        ' The first pass updates every item's blind value and selected flag (selected when intExec
        ' is 1). It reads the stored check value and writes it back, so the value's other fields
        ' are kept.
        For i As Integer = 0 To intNameID
            udtCheckValue = cSystemDef.CHECK_VALUE.Init
            ' intTempID maps item i to its position in the caller's parallel arrays.
            intTempID(i) = Array.IndexOf(Of String)(strCommand, cSystemDef.gstrCmdSet03(i))
            udtCheckValue = mclsLimitParam.SEt03ParamRWBL(i)
            udtCheckValue.intBlind = intBlind(intTempID(i))
            udtCheckValue.blnSelected = CBool(IIf(intExec(intTempID(i)) = 1, True, False))
            mclsLimitParam.SEt03ParamRWBL(i) = udtCheckValue
        Next

        ' Index values are taken only for items marked for execution, or for all items when
        ' intLoadFile is 1. Characters 1-2 give the first index and characters 3-4 the second, so
        ' "00507" yields 5 and 7. Each data string used must therefore be at least five characters
        ' long.
        If intExec(intTempID(0)) = 1 OrElse intLoadFile = 1 Then
            mclsLimitParam.IdxON1(0) = CInt(strData(intTempID(0)).Substring(1, 2))
            mclsLimitParam.IdxON1(1) = CInt(strData(intTempID(0)).Substring(3, 2))
        End If
        If intExec(intTempID(1)) = 1 OrElse intLoadFile = 1 Then
            mclsLimitParam.IdxOF1(0) = CInt(strData(intTempID(1)).Substring(1, 2))
            mclsLimitParam.IdxOF1(1) = CInt(strData(intTempID(1)).Substring(3, 2))
        End If
        If intExec(intTempID(2)) = 1 OrElse intLoadFile = 1 Then
            mclsLimitParam.IdxON2(0) = CInt(strData(intTempID(2)).Substring(1, 2))
            mclsLimitParam.IdxON2(1) = CInt(strData(intTempID(2)).Substring(3, 2))
        End If
        If intExec(intTempID(3)) = 1 OrElse intLoadFile = 1 Then
            mclsLimitParam.IdxOF2(0) = CInt(strData(intTempID(3)).Substring(1, 2))
            mclsLimitParam.IdxOF2(1) = CInt(strData(intTempID(3)).Substring(3, 2))
        End If
        If intExec(intTempID(4)) = 1 OrElse intLoadFile = 1 Then
            mclsLimitParam.IdxON3(0) = CInt(strData(intTempID(4)).Substring(1, 2))
            mclsLimitParam.IdxON3(1) = CInt(strData(intTempID(4)).Substring(3, 2))
        End If
        If intExec(intTempID(5)) = 1 OrElse intLoadFile = 1 Then
            mclsLimitParam.IdxOF3(0) = CInt(strData(intTempID(5)).Substring(1, 2))
            mclsLimitParam.IdxOF3(1) = CInt(strData(intTempID(5)).Substring(3, 2))
        End If
        If intExec(intTempID(6)) = 1 OrElse intLoadFile = 1 Then
            mclsLimitParam.IdxON4(0) = CInt(strData(intTempID(6)).Substring(1, 2))
            mclsLimitParam.IdxON4(1) = CInt(strData(intTempID(6)).Substring(3, 2))
        End If
        If intExec(intTempID(7)) = 1 OrElse intLoadFile = 1 Then
            mclsLimitParam.IdxOF4(0) = CInt(strData(intTempID(7)).Substring(1, 2))
            mclsLimitParam.IdxOF4(1) = CInt(strData(intTempID(7)).Substring(3, 2))
        End If
        ' The blind flag of the "003" entry in strCommand is stored separately, in SEtBlind at
        ' IDX_SET03, so that entry must also be present.
        intID = Array.IndexOf(Of String)(strCommand, "003")

        mclsLimitParam.SEtBlind(cSystemDef.BLIND.IDX_SET03) = intBlind(intID)

        Return 1

    End Function

    ''' <summary>
    ''' Replaces the whole check value of the item whose command matches strCommand and returns 1.
    ''' Returns 0, changing nothing, when the command is not in gstrCmdSet03.
    ''' </summary>
    Public Function SetRWBL(ByVal strCommand As String, ByVal udtCheckValue As cSystemDef.CHECK_VALUE) As Integer

        Dim intID As Integer = Array.IndexOf(cSystemDef.gstrCmdSet03, strCommand)
        Dim intRet As Integer = 1

        If intID >= 0 Then
            mclsLimitParam.SEt03ParamRWBL(intID) = udtCheckValue
            Return 1
        Else
            Return 0
        End If
    End Function
End Class
