' Wraps a shared cLimitParam object and moves the SEt13 group of settings between it and its
' callers. GetParam builds a name-keyed Hashtable of each item's index and check value.
' GetParamSendFormat turns the same indexes into five-digit strings in enum order. The two
' SetParam overloads and SetRWBL write back either one edited item or a whole batch of
' command/data/blind/exec arrays. Commands are matched to storage slots by their position in
' cSystemDef.gstrCmdSet13, which every method treats as that item's SEt13 value.
Option Explicit On 
Imports SystemDef.SystemDefWrap
Imports SystemDef.SystemDefWrap.cSystemDef
Public Class cSEt13Param

    ''' <summary>
    ''' Holds a reference to the object passed to the constructor, so every read and write here acts
    ''' on state that the caller and any other holder of that object also see.
    ''' </summary>
    Private mclsLimitParam As cLimitParam

    ''' <summary>
    ''' The reference is stored as given, with no check; every method dereferences it, so passing
    ''' Nothing fails at the first call rather than here.
    ''' </summary>
    Public Sub New(ByVal clsLimitParam As cLimitParam)
        mclsLimitParam = clsLimitParam
    End Sub

    ''' <summary>
    ''' Returns one ITEM_INFO per SEt13 item under its item name (four LM, twelve LC and ten LS
    ''' keys), with only strIdx(0) and CheckValue filled. Hashtable keeps no order, so callers must
    ''' look entries up by key. The keys are distinct literals, so Add never meets a duplicate here.
    ''' </summary>
    Public Function GetParam() As Hashtable
        Dim udtItem As ITEM_INFO = ITEM_INFO.Init
        Dim oParam As New Hashtable

        'LM1
        udtItem = ITEM_INFO.Init
        ' Resetting udtItem with Init just above each block starts every entry from the default
        ' value, so nothing left over from the previous item carries into the next one. For
        ' example, an IdxLOC of 3 for LM1 ends up in strIdx(0) of the "LM1" entry.
        udtItem.EditValue.strIdx(0) = mclsLimitParam.IdxLOC(SEt13.LM1)
        udtItem.CheckValue = mclsLimitParam.SEt13ParamRWBL(SEt13.LM1)
        oParam.Add("LM1", udtItem)

        'LM2
        udtItem = ITEM_INFO.Init
        udtItem.EditValue.strIdx(0) = mclsLimitParam.IdxLOC(SEt13.LM2)
        udtItem.CheckValue = mclsLimitParam.SEt13ParamRWBL(SEt13.LM2)
        oParam.Add("LM2", udtItem)

        'LM3
        udtItem = ITEM_INFO.Init
        udtItem.EditValue.strIdx(0) = mclsLimitParam.IdxLOC(SEt13.LM3)
        udtItem.CheckValue = mclsLimitParam.SEt13ParamRWBL(SEt13.LM3)
        oParam.Add("LM3", udtItem)

        'LM4
        udtItem = ITEM_INFO.Init
        udtItem.EditValue.strIdx(0) = mclsLimitParam.IdxLOC(SEt13.LM4)
        udtItem.CheckValue = mclsLimitParam.SEt13ParamRWBL(SEt13.LM4)
        oParam.Add("LM4", udtItem)

        'LC1
        udtItem = ITEM_INFO.Init
        udtItem.EditValue.strIdx(0) = mclsLimitParam.IdxLOC(SEt13.LC1)
        udtItem.CheckValue = mclsLimitParam.SEt13ParamRWBL(SEt13.LC1)
        oParam.Add("LC1", udtItem)

        'LC2
        udtItem = ITEM_INFO.Init
        udtItem.EditValue.strIdx(0) = mclsLimitParam.IdxLOC(SEt13.LC2)
        udtItem.CheckValue = mclsLimitParam.SEt13ParamRWBL(SEt13.LC2)
        oParam.Add("LC2", udtItem)

        'LC3
        udtItem = ITEM_INFO.Init
        udtItem.EditValue.strIdx(0) = mclsLimitParam.IdxLOC(SEt13.LC3)
        udtItem.CheckValue = mclsLimitParam.SEt13ParamRWBL(SEt13.LC3)
        oParam.Add("LC3", udtItem)

        'LC4
        udtItem = ITEM_INFO.Init
        udtItem.EditValue.strIdx(0) = mclsLimitParam.IdxLOC(SEt13.LC4)
        udtItem.CheckValue = mclsLimitParam.SEt13ParamRWBL(SEt13.LC4)
        oParam.Add("LC4", udtItem)

        'LC5
        udtItem = ITEM_INFO.Init
        udtItem.EditValue.strIdx(0) = mclsLimitParam.IdxLOC(SEt13.LC5)
        udtItem.CheckValue = mclsLimitParam.SEt13ParamRWBL(SEt13.LC5)
        oParam.Add("LC5", udtItem)

        'LC6
        udtItem = ITEM_INFO.Init
        udtItem.EditValue.strIdx(0) = mclsLimitParam.IdxLOC(SEt13.LC6)
        udtItem.CheckValue = mclsLimitParam.SEt13ParamRWBL(SEt13.LC6)
        oParam.Add("LC6", udtItem)

        'LC7
        udtItem = ITEM_INFO.Init
        udtItem.EditValue.strIdx(0) = mclsLimitParam.IdxLOC(SEt13.LC7)
        udtItem.CheckValue = mclsLimitParam.SEt13ParamRWBL(SEt13.LC7)
        oParam.Add("LC7", udtItem)

        'LC8
        udtItem = ITEM_INFO.Init
        udtItem.EditValue.strIdx(0) = mclsLimitParam.IdxLOC(SEt13.LC8)
        udtItem.CheckValue = mclsLimitParam.SEt13ParamRWBL(SEt13.LC8)
        oParam.Add("LC8", udtItem)

        'LC9
        udtItem = ITEM_INFO.Init
        udtItem.EditValue.strIdx(0) = mclsLimitParam.IdxLOC(SEt13.LC9)
        udtItem.CheckValue = mclsLimitParam.SEt13ParamRWBL(SEt13.LC9)
        oParam.Add("LC9", udtItem)

        'LCA
        udtItem = ITEM_INFO.Init
        udtItem.EditValue.strIdx(0) = mclsLimitParam.IdxLOC(SEt13.LCA)
        udtItem.CheckValue = mclsLimitParam.SEt13ParamRWBL(SEt13.LCA)
        oParam.Add("LCA", udtItem)

        'LCB
        udtItem = ITEM_INFO.Init
        udtItem.EditValue.strIdx(0) = mclsLimitParam.IdxLOC(SEt13.LCB)
        udtItem.CheckValue = mclsLimitParam.SEt13ParamRWBL(SEt13.LCB)
        oParam.Add("LCB", udtItem)

        'LCC
        udtItem = ITEM_INFO.Init
        udtItem.EditValue.strIdx(0) = mclsLimitParam.IdxLOC(SEt13.LCC)
        udtItem.CheckValue = mclsLimitParam.SEt13ParamRWBL(SEt13.LCC)
        oParam.Add("LCC", udtItem)

        'LS1
        udtItem = ITEM_INFO.Init
        udtItem.EditValue.strIdx(0) = mclsLimitParam.IdxLOC(SEt13.LS1)
        udtItem.CheckValue = mclsLimitParam.SEt13ParamRWBL(SEt13.LS1)
        oParam.Add("LS1", udtItem)

        'LS2
        udtItem = ITEM_INFO.Init
        udtItem.EditValue.strIdx(0) = mclsLimitParam.IdxLOC(SEt13.LS2)
        udtItem.CheckValue = mclsLimitParam.SEt13ParamRWBL(SEt13.LS2)
        oParam.Add("LS2", udtItem)

        'LS3
        udtItem = ITEM_INFO.Init
        udtItem.EditValue.strIdx(0) = mclsLimitParam.IdxLOC(SEt13.LS3)
        udtItem.CheckValue = mclsLimitParam.SEt13ParamRWBL(SEt13.LS3)
        oParam.Add("LS3", udtItem)

        'LS4
        udtItem = ITEM_INFO.Init
        udtItem.EditValue.strIdx(0) = mclsLimitParam.IdxLOC(SEt13.LS4)
        udtItem.CheckValue = mclsLimitParam.SEt13ParamRWBL(SEt13.LS4)
        oParam.Add("LS4", udtItem)

        'LS5
        udtItem = ITEM_INFO.Init
        udtItem.EditValue.strIdx(0) = mclsLimitParam.IdxLOC(SEt13.LS5)
        udtItem.CheckValue = mclsLimitParam.SEt13ParamRWBL(SEt13.LS5)
        oParam.Add("LS5", udtItem)

        'LS6
        udtItem = ITEM_INFO.Init
        udtItem.EditValue.strIdx(0) = mclsLimitParam.IdxLOC(SEt13.LS6)
        udtItem.CheckValue = mclsLimitParam.SEt13ParamRWBL(SEt13.LS6)
        oParam.Add("LS6", udtItem)

        'LS7
        udtItem = ITEM_INFO.Init
        udtItem.EditValue.strIdx(0) = mclsLimitParam.IdxLOC(SEt13.LS7)
        udtItem.CheckValue = mclsLimitParam.SEt13ParamRWBL(SEt13.LS7)
        oParam.Add("LS7", udtItem)

        'LS8
        udtItem = ITEM_INFO.Init
        udtItem.EditValue.strIdx(0) = mclsLimitParam.IdxLOC(SEt13.LS8)
        udtItem.CheckValue = mclsLimitParam.SEt13ParamRWBL(SEt13.LS8)
        oParam.Add("LS8", udtItem)

        'LS9
        udtItem = ITEM_INFO.Init
        udtItem.EditValue.strIdx(0) = mclsLimitParam.IdxLOC(SEt13.LS9)
        udtItem.CheckValue = mclsLimitParam.SEt13ParamRWBL(SEt13.LS9)
        oParam.Add("LS9", udtItem)

        'LSA
        udtItem = ITEM_INFO.Init
        udtItem.EditValue.strIdx(0) = mclsLimitParam.IdxLOC(SEt13.LSA)
        udtItem.CheckValue = mclsLimitParam.SEt13ParamRWBL(SEt13.LSA)
        oParam.Add("LSA", udtItem)

        Return oParam

    End Function

    ''' <summary>
    ''' Produces one string per SEt13 name, with array position equal to the numeric value, padded
    ''' to at least five digits by Format.
    ''' </summary>
    Public Function GetParamSendFormat() As String()
        Dim intCnt As Integer
        ' GetNames counts the enum members, and VB array bounds are inclusive. Twenty-six names
        ' give IntMax = 25 and a 26-element array.
        Dim IntMax As Integer = System.Enum.GetNames(GetType(cSystemDef.SEt13)).Length - 1
        Dim strParam(IntMax) As String

        For intCnt = 0 To IntMax
            ' "00000" pads with leading zeros: 7 becomes "00007" and 123 becomes "00123". A value
            ' above 99999 comes out longer than five characters. The loop treats the enum values
            ' as running from 0 to IntMax.
            strParam(intCnt) = Format(mclsLimitParam.IdxLOC(intCnt), "00000")
        Next

        Return strParam

    End Function

    ''' <summary>
    ''' Applies one edited selection and returns 1 when stored or 0 when ignored. Only combo 0 is
    ''' accepted, and the command must appear in gstrCmdSet13. For example, a command found at
    ''' position 2 with combo 0 and selection 5 sets IdxLOC(2) = 5. The selected index is stored
    ''' without any range check.
    ''' </summary>
    Public Function SetParam(ByVal strCommand As String, ByVal intComboIndex As Integer, ByVal intSelectedIndex As Integer) As Integer

        Dim intIdxCommand As Integer = Array.IndexOf(cSystemDef.gstrCmdSet13, strCommand)
        Dim intResult As Integer = 1

        '正常なコマンドならLimitindexをセットする
        If intComboIndex = 0 AndAlso intIdxCommand >= 0 Then
            mclsLimitParam.IdxLOC(intIdxCommand) = intSelectedIndex
        Else
            intResult = 0
        End If

        Return intResult

    End Function

    ''' <summary>
    ''' strCommand, strData, intBlind and intExec are parallel arrays in which one position
    ''' describes one command. Every SEt13 command and "013" must appear in strCommand, and strData
    ''' must be numeric wherever it is copied. Check values are updated for all items first, then
    ''' data, then the group blind. The function always returns 1.
    ''' </summary>
    Public Function SetParam(ByVal strCommand() As String, ByVal strData() As String, ByVal intBlind() As Integer, ByVal intExec() As Integer, Optional ByVal intLoadFile As Integer = 0) As Integer
        Dim intCnt As Integer
        Dim IntMax As Integer = System.Enum.GetNames(GetType(cSystemDef.SEt13)).Length - 1
        Dim intIndex(IntMax) As Integer

        Dim udtCheckValue As CHECK_VALUE


        For intCnt = 0 To IntMax
            udtCheckValue = CHECK_VALUE.Init

            ' Finds where this item's command sits in the incoming arrays. For example, if the LM1
            ' command is at position 4, intIndex(LM1) = 4, so intBlind(4), intExec(4) and later
            ' strData(4) belong to LM1.
            intIndex(intCnt) = Array.IndexOf(strCommand, cSystemDef.gstrCmdSet13(CType(intCnt, cSystemDef.SEt13)))
            ' Starts from the stored check value so that only intBlind and blnSelected change. The
            ' modified value is then written back under the same index.
            udtCheckValue = mclsLimitParam.SEt13ParamRWBL(intCnt)
            udtCheckValue.intBlind = intBlind(intIndex(intCnt))
            ' An exec flag of exactly 1 selects the item, and any other value clears it.
            udtCheckValue.blnSelected = CType(IIf(intExec(intIndex(intCnt)) = 1, True, False), Boolean)
            mclsLimitParam.SEt13ParamRWBL(intCnt) = udtCheckValue
        Next

        ' With intLoadFile = 1, every item's data is copied regardless of its exec flag. Otherwise
        ' only flagged items are copied; with intExec = 0 and intLoadFile = 0, LM1 keeps its old
        ' index. The same rule repeats for each item below.
        If intExec(intIndex(SEt13.LM1)) = 1 OrElse intLoadFile = 1 Then
            mclsLimitParam.IdxLOC(SEt13.LM1) = CInt(strData(intIndex(SEt13.LM1)))
        End If

        If intExec(intIndex(SEt13.LM2)) = 1 OrElse intLoadFile = 1 Then
            mclsLimitParam.IdxLOC(SEt13.LM2) = CInt(strData(intIndex(SEt13.LM2)))
        End If

        If intExec(intIndex(SEt13.LM3)) = 1 OrElse intLoadFile = 1 Then
            mclsLimitParam.IdxLOC(SEt13.LM3) = CInt(strData(intIndex(SEt13.LM3)))
        End If

        If intExec(intIndex(SEt13.LM4)) = 1 OrElse intLoadFile = 1 Then
            mclsLimitParam.IdxLOC(SEt13.LM4) = CInt(strData(intIndex(SEt13.LM4)))
        End If

        If intExec(intIndex(SEt13.LC1)) = 1 OrElse intLoadFile = 1 Then
            mclsLimitParam.IdxLOC(SEt13.LC1) = CInt(strData(intIndex(SEt13.LC1)))
        End If

        If intExec(intIndex(SEt13.LC2)) = 1 OrElse intLoadFile = 1 Then
            mclsLimitParam.IdxLOC(SEt13.LC2) = CInt(strData(intIndex(SEt13.LC2)))
        End If

        If intExec(intIndex(SEt13.LC3)) = 1 OrElse intLoadFile = 1 Then
            mclsLimitParam.IdxLOC(SEt13.LC3) = CInt(strData(intIndex(SEt13.LC3)))
        End If

        If intExec(intIndex(SEt13.LC4)) = 1 OrElse intLoadFile = 1 Then
            mclsLimitParam.IdxLOC(SEt13.LC4) = CInt(strData(intIndex(SEt13.LC4)))
        End If

        If intExec(intIndex(SEt13.LC5)) = 1 OrElse intLoadFile = 1 Then
            mclsLimitParam.IdxLOC(SEt13.LC5) = CInt(strData(intIndex(SEt13.LC5)))
        End If

        If intExec(intIndex(SEt13.LC6)) = 1 OrElse intLoadFile = 1 Then
            mclsLimitParam.IdxLOC(SEt13.LC6) = CInt(strData(intIndex(SEt13.LC6)))
        End If

        If intExec(intIndex(SEt13.LC7)) = 1 OrElse intLoadFile = 1 Then
            mclsLimitParam.IdxLOC(SEt13.LC7) = CInt(strData(intIndex(SEt13.LC7)))
        End If

        If intExec(intIndex(SEt13.LC8)) = 1 OrElse intLoadFile = 1 Then
            mclsLimitParam.IdxLOC(SEt13.LC8) = CInt(strData(intIndex(SEt13.LC8)))
        End If

        If intExec(intIndex(SEt13.LC9)) = 1 OrElse intLoadFile = 1 Then
            mclsLimitParam.IdxLOC(SEt13.LC9) = CInt(strData(intIndex(SEt13.LC9)))
        End If

        If intExec(intIndex(SEt13.LCA)) = 1 OrElse intLoadFile = 1 Then
            mclsLimitParam.IdxLOC(SEt13.LCA) = CInt(strData(intIndex(SEt13.LCA)))
        End If

        If intExec(intIndex(SEt13.LCB)) = 1 OrElse intLoadFile = 1 Then
            mclsLimitParam.IdxLOC(SEt13.LCB) = CInt(strData(intIndex(SEt13.LCB)))
        End If

        If intExec(intIndex(SEt13.LCC)) = 1 OrElse intLoadFile = 1 Then
            mclsLimitParam.IdxLOC(SEt13.LCC) = CInt(strData(intIndex(SEt13.LCC)))
        End If

        If intExec(intIndex(SEt13.LS1)) = 1 OrElse intLoadFile = 1 Then
            mclsLimitParam.IdxLOC(SEt13.LS1) = CInt(strData(intIndex(SEt13.LS1)))
        End If

        If intExec(intIndex(SEt13.LS2)) = 1 OrElse intLoadFile = 1 Then
            mclsLimitParam.IdxLOC(SEt13.LS2) = CInt(strData(intIndex(SEt13.LS2)))
        End If

        If intExec(intIndex(SEt13.LS3)) = 1 OrElse intLoadFile = 1 Then
            mclsLimitParam.IdxLOC(SEt13.LS3) = CInt(strData(intIndex(SEt13.LS3)))
        End If

        If intExec(intIndex(SEt13.LS4)) = 1 OrElse intLoadFile = 1 Then
            mclsLimitParam.IdxLOC(SEt13.LS4) = CInt(strData(intIndex(SEt13.LS4)))
        End If

        If intExec(intIndex(SEt13.LS5)) = 1 OrElse intLoadFile = 1 Then
            mclsLimitParam.IdxLOC(SEt13.LS5) = CInt(strData(intIndex(SEt13.LS5)))
        End If

        If intExec(intIndex(SEt13.LS6)) = 1 OrElse intLoadFile = 1 Then
            mclsLimitParam.IdxLOC(SEt13.LS6) = CInt(strData(intIndex(SEt13.LS6)))
        End If

        If intExec(intIndex(SEt13.LS7)) = 1 OrElse intLoadFile = 1 Then
            mclsLimitParam.IdxLOC(SEt13.LS7) = CInt(strData(intIndex(SEt13.LS7)))
        End If

        If intExec(intIndex(SEt13.LS8)) = 1 OrElse intLoadFile = 1 Then
            mclsLimitParam.IdxLOC(SEt13.LS8) = CInt(strData(intIndex(SEt13.LS8)))
        End If

        If intExec(intIndex(SEt13.LS9)) = 1 OrElse intLoadFile = 1 Then
            mclsLimitParam.IdxLOC(SEt13.LS9) = CInt(strData(intIndex(SEt13.LS9)))
        End If

        If intExec(intIndex(SEt13.LSA)) = 1 OrElse intLoadFile = 1 Then
            mclsLimitParam.IdxLOC(SEt13.LSA) = CInt(strData(intIndex(SEt13.LSA)))
        End If

        ' The "013" entry carries one blind value for the whole group, stored under
        ' BLIND.IDX_SET13. intCnt is reused here as that entry's position.
        intCnt = Array.IndexOf(strCommand, "013") 'Limit Blind
        mclsLimitParam.SEtBlind(BLIND.IDX_SET13) = intBlind(intCnt)

        Return 1

    End Function

    ''' <summary>
    ''' Replaces the whole check value of one item, found by its command's position in gstrCmdSet13.
    ''' It returns 1 when the command is found and 0 with nothing changed otherwise. For example, a
    ''' command at position 0 overwrites SEt13ParamRWBL(0).
    ''' </summary>
    Public Function SetRWBL(ByVal strCommand As String, ByVal udtCheckValue As CHECK_VALUE) As Integer

        Dim Index As Integer = Array.IndexOf(cSystemDef.gstrCmdSet13, strCommand)
        Dim intResult As Integer = 1

        If Index >= 0 Then
            mclsLimitParam.SEt13ParamRWBL(Index) = udtCheckValue
            Return intResult
        End If

        intResult = 0
        Return intResult

    End Function

End Class
