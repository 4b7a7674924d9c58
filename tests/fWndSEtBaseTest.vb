Imports System.Windows.Forms
Imports SystemDef.SystemDefWrap
Imports ParameterControl
Imports WndSEtBase
Imports Xunit

''' <summary>
''' fWndSEtBase opened through CreateSEtWindow on a real cLimitParam, driven the way a user's
''' action reaches it. Needs a display (xvfb-run).
''' </summary>
<Collection("Cable")>
Public Class fWndSEtBaseTest

    ''' <summary>Opens and shows the window of group intSEtNo (showing loads the values).</summary>
    Private Shared Function Open(ByVal intSEtNo As Integer, ByVal clsParam As cLimitParam) As fWndSEtBase
        ' Every window here is built with English as its language.
        Dim frmSEt As fWndSEtBase = CreateSEtWindow(intSEtNo, clsParam, cSystemDef.OS_LANGUAGE.ENG)
        frmSEt.Show()
        ' DoEvents lets the Load and Shown work finish before a test touches the controls.
        Application.DoEvents()
        Return frmSEt
    End Function

    Private Shared Function Editor(ByVal frmSEt As fWndSEtBase, ByVal strCmd As String) As uEditIfControl
        ' EditIfControl() is indexed in the same order as CommandString, so the command's position
        ' picks its editor; an unknown command gives index -1 and the lookup fails.
        Return frmSEt.EditIfControl()(Array.IndexOf(frmSEt.CommandString, strCmd))
    End Function

    Private Shared Sub Click(ByVal frmSEt As fWndSEtBase, ByVal strButton As String)
        ' Find searches nested containers and the first match is taken; PerformClick raises Click
        ' as a user's click would.
        CType(frmSEt.Controls.Find(strButton, True)(0), Button).PerformClick()
        Application.DoEvents()
    End Sub

    <Fact>
    Public Sub ChangingANumberSetsTheParameter()
        Dim clsParam As New cLimitParam
        Using frmSEt As fWndSEtBase = Open(1, clsParam)
            ' The value is set on the editor's NumericUpDown, as typing would set it.
            Editor(frmSEt, "PAT").NumericInfo.Value = 7D
            ' DoEvents lets the value-change notification reach the parameter object before the
            ' assert.
            Application.DoEvents()
            Assert.Equal(7D, clsParam.ValPAT)
        End Using
    End Sub

    <Fact>
    Public Sub PickingAComboItemSetsTheParameter()
        Dim clsParam As New cLimitParam
        Using frmSEt As fWndSEtBase = Open(2, clsParam)
            ' Combo number 1 of the WT1 item writes to element 1 of IdxWT1, so the combo's
            ' position lines up with the array index.
            Editor(frmSEt, "WT1").IsComboSelectedIndex(1) = 5
            Assert.Equal(5, clsParam.IdxWT1(1))
        End Using
    End Sub

    <Fact>
    Public Sub PickingATextComboItemSetsTheParameterAsText()
        Dim clsParam As New cLimitParam
        Using frmSEt As fWndSEtBase = Open(12, clsParam)
            Dim ctrlBPS As uEditIfControl = Editor(frmSEt, "BPS")
            ' The entry is found by its full list string "1.2:1.2", and the parameter then
            ' receives "1.2" as text rather than an index.
            ctrlBPS.IsComboSelectedIndex(0) = Array.IndexOf(ctrlBPS.ComboValue(0), "1.2:1.2")
            Assert.Equal("1.2", clsParam.ValBPS)
        End Using
    End Sub

    <Fact>
    Public Sub SelectAndBlindOfAnItemSetItsCheckWord()
        Dim clsParam As New cLimitParam
        Using frmSEt As fWndSEtBase = Open(1, clsParam)
            ' Commands are matched exactly, including their leading space, so " SS" must be
            ' written with the space.
            Editor(frmSEt, " SS").IsSelectChecked = True
            ' The select box writes blnSelected in the item's CHECK_VALUE entry of the group's
            ' check array.
            Assert.True(clsParam.SEt01ParamRWBL(cSystemDef.SEt01.IDX__SS).blnSelected)
            Editor(frmSEt, " SS").IsBlindChecked = True
            ' The blind box writes intBlind of the same entry.
            Assert.Equal(cSystemDef.BLND_ON, clsParam.SEt01ParamRWBL(cSystemDef.SEt01.IDX__SS).intBlind)
        End Using
    End Sub

    <Fact>
    Public Sub AllOnSelectsEveryItem()
        Dim clsParam As New cLimitParam
        Using frmSEt As fWndSEtBase = Open(3, clsParam)
            ' In group 3, All On has to reach every entry of SEt03ParamRWBL.
            Click(frmSEt, "btnAllOn")
            ' Assert.All fails on the first entry whose blnSelected does not match.
            Assert.All(clsParam.SEt03ParamRWBL, Sub(udtCheck) Assert.True(udtCheck.blnSelected))
            Click(frmSEt, "btnAllOff")
            Assert.All(clsParam.SEt03ParamRWBL, Sub(udtCheck) Assert.False(udtCheck.blnSelected))
        End Using
    End Sub

    <Fact>
    Public Sub BlindOnBlindsEveryItemAndTheGroup()
        Dim clsParam As New cLimitParam
        ' Group 6 edits row 1 of the table shared by groups 5 to 8, so the asserts read
        ' SEt05ParamRWBL(1, i).
        Using frmSEt As fWndSEtBase = Open(6, clsParam)
            Click(frmSEt, "btnAllBon")
            ' GetLength(1) is the row length, so each item of the row is checked.
            For i As Integer = 0 To cSystemDef.gstrCmdSet05.GetLength(1) - 1
                Assert.Equal(cSystemDef.BLND_ON, clsParam.SEt05ParamRWBL(1, i).intBlind)
            Next
            ' Blind On also sets the group's own blind flag, not only the items.
            Assert.Equal(cSystemDef.BLND_ON, clsParam.SEtBlind(cSystemDef.BLIND.IDX_SET06))
            Click(frmSEt, "btnAllBoff")
            ' After Blind Off, the first item and the group flag are checked as a sample.
            Assert.Equal(cSystemDef.BLND_OFF, clsParam.SEt05ParamRWBL(1, 0).intBlind)
            Assert.Equal(cSystemDef.BLND_OFF, clsParam.SEtBlind(cSystemDef.BLIND.IDX_SET06))
        End Using
    End Sub

    <Fact>
    Public Sub HiddenButtonPanelsComeBackAtTheirSize()
        Using frmSEt As fWndSEtBase = Open(1, New cLimitParam)
            Dim ctrlFunction As uFunctionControl = CType(frmSEt.Controls.Find("ctrlFunction", True)(0), uFunctionControl)
            Dim pnlSelect As Control = ctrlFunction.Controls("pnl01Select")
            Dim pnlBlind As Control = ctrlFunction.Controls("pnl03Blind")
            ' The sizes are recorded before hiding, so that a panel which shrank or grew after
            ' being shown again is caught.
            Dim sizSelect As Drawing.Size = pnlSelect.Size
            Dim sizBlind As Drawing.Size = pnlBlind.Size
            ' Both panels are hidden and then shown again before the sizes are compared.
            ctrlFunction.SelectVisible = False
            ctrlFunction.BlindVisible = False
            ctrlFunction.SelectVisible = True
            ctrlFunction.BlindVisible = True
            Assert.Equal(sizSelect, pnlSelect.Size)
            Assert.Equal(sizBlind, pnlBlind.Size)
        End Using
    End Sub

    <Fact>
    Public Sub GroupBlindBoxSetsTheGroupBlind()
        Dim clsParam As New cLimitParam
        Using frmSEt As fWndSEtBase = Open(13, clsParam)
            ' The group blind box is the first child of BlindControl.
            Dim chkBlind As CheckBox = CType(frmSEt.BlindControl.Controls(0), CheckBox)
            ' Setting Checked in code, with no click, must still reach SEtBlind for group 13.
            chkBlind.Checked = True
            Assert.Equal(cSystemDef.BLND_ON, clsParam.SEtBlind(cSystemDef.BLIND.IDX_SET13))
            chkBlind.Checked = False
            Assert.Equal(cSystemDef.BLND_OFF, clsParam.SEtBlind(cSystemDef.BLIND.IDX_SET13))
        End Using
    End Sub

    <Fact>
    Public Sub RefreshShowsTheParameterValues()
        Dim clsParam As New cLimitParam
        Using frmSEt As fWndSEtBase = Open(1, clsParam)
            ' The parameters are changed behind the window's back; nothing shows them until
            ' RefleshValue is called.
            clsParam.ValPAT = 9D
            clsParam.IdxPS = 3
            clsParam.SEt01ParamRWBL(cSystemDef.SEt01.IDX__PS) = New cSystemDef.CHECK_VALUE(True, cSystemDef.BLND_ON)
            clsParam.SEtBlind(cSystemDef.BLIND.IDX_SET01) = cSystemDef.BLND_ON
            frmSEt.RefleshValue()
            Assert.Equal(9D, Editor(frmSEt, "PAT").IsNumericValue)
            ' Combo index 3 is shown as the string "3".
            Assert.Equal("3", Editor(frmSEt, " PS").IsComboValueString(0))
            Assert.True(Editor(frmSEt, " PS").IsSelectChecked)
            Assert.True(Editor(frmSEt, " PS").IsBlindChecked)
            ' The group blind flag also comes back, on the window's own blind box.
            Assert.True(frmSEt.BlindControl.IsBlindChecked)
        End Using
    End Sub

    <Fact>
    Public Sub EachGroupOpensWithItsItemsFromTheDataFile()
        Dim clsParam As New cLimitParam
        ' Groups 1 to 13 are each opened in turn, this time in Japanese.
        For intSEtNo As Integer = 1 To 13
            ' GetParam returns a table keyed by command string that holds each item's ITEM_INFO.
            Dim htParam As Hashtable = clsParam.GetParam(intSEtNo)
            ' The items are checked before Show, so the editors have to be set up when the window
            ' is created.
            Using frmSEt As fWndSEtBase = CreateSEtWindow(intSEtNo, clsParam, cSystemDef.OS_LANGUAGE.JPN)
                ' The window's command list has to equal the group's list held in mParamData.
                Assert.Equal(TempController.mParamData.SEtCommand(intSEtNo), frmSEt.CommandString)
                For Each ctrlValue As uEditIfControl In frmSEt.EditIfControl()
                    Dim udtItem As cSystemDef.ITEM_INFO = CType(htParam(ctrlValue.Command), cSystemDef.ITEM_INFO)
                    ' An item is a combo exactly when GetParam fills strIdx, and every code it fills is listed.
                    Dim intFilled As Integer = udtItem.EditValue.strIdx.Count(Function(s) s IsNot Nothing)
                    ' Only editors of ItemType 1 count combo entries; any other type must have no
                    ' strIdx entries filled.
                    Assert.Equal(intFilled, If(ctrlValue.ItemType = 1, ctrlValue.ComboCount, 0))
                    For k As Integer = 0 To intFilled - 1
                        ' Each filled code must be in the editor's list; the command name is the
                        ' failure message, so a failure names the item.
                        Assert.True(ctrlValue.TryIsComboValueString(k, udtItem.EditValue.strIdx(k)), ctrlValue.Command)
                    Next
                Next
                frmSEt.Show()
                Application.DoEvents()
                ' The window title is the name of the SET_WND member for the group number.
                Assert.Equal(CType(intSEtNo, cSystemDef.SET_WND).ToString, frmSEt.Text)
            End Using
        Next
    End Sub

    <Fact>
    Public Sub AChangeInOneWindowShowsInTheOtherOpenWindows()
        Using frmMain As New TempController.fWndMain
            frmMain.Show()
            Dim mnuWindow As ToolStripMenuItem = CType(frmMain.MainMenuStrip.Items("mnuWindow"), ToolStripMenuItem)
            ' Groups 10 and 4 are opened from the Window menu, and the test takes the owned forms
            ' in the order they were opened.
            mnuWindow.DropDownItems("mnuSEt10").PerformClick()
            mnuWindow.DropDownItems("mnuSEt04").PerformClick()
            Dim frmSEt10 As fWndSEtBase = CType(frmMain.OwnedForms(0), fWndSEtBase)
            ' SLH lives in the group 4 window, while INP and DP are changed in the group 10
            ' window.
            Dim ctrlSLH As uEditIfControl = Editor(CType(frmMain.OwnedForms(1), fWndSEtBase), "SLH")
            Dim ctrlINP As uEditIfControl = Editor(frmSEt10, "INP")
            ctrlINP.IsComboSelectedIndex(0) = Array.IndexOf(ctrlINP.ComboValue(0), "15:15")
            Editor(frmSEt10, " DP").IsComboSelectedIndex(0) = 1
            ' DoEvents lets the change in one window reach the other before the assert.
            Application.DoEvents()
            ' SLH 1200 at input 15 is rescaled to 120.0 by the decimal point.
            Assert.Equal(120D, ctrlSLH.IsNumericValue)
            ' The decimal point also sets the NumericUpDown to one decimal place, not only the
            ' scaled value.
            Assert.Equal(1, ctrlSLH.NumericInfo.DecimalPlaces)
        End Using
    End Sub

End Class
