Imports System.IO
Imports System.Text
Imports SystemDef.SystemDefWrap
Imports ParameterControl

''' <summary>
''' 設定グループ(SEt01～SEt13)のウィンドウを項目データファイルから作成する
''' </summary>
Public Module mSEtWindow

    ''' <summary>
    ''' 項目データファイル(実行ファイルと同じフォルダ)。1行1項目、gstrCmdSetNNの並び。
    ''' 列: Group,Command,Caption,TitleJP,TitleEN,UnitJP,UnitEN,ItemType,ComboCount,ComboPosition,Items1..Items4
    ''' Itemsは "コード:表示" を "|" で区切る。
    ''' </summary>
    Public Const ITEM_FILE_NAME As String = "IoT_ItemName.csv"

    ''' <summary>
    ''' 指定グループの設定ウィンドウを作成する(表示はしない。表示時にclsLimitParamの値を読み込む)
    ''' </summary>
    ''' <param name="intSEtNo">グループ番号(1～13、5～8はgstrCmdSet05の各行)</param>
    ''' <param name="clsLimitParam">設定値を保持するクラス</param>
    ''' <param name="intOsLanguage">表示言語</param>
    ''' <returns>設定済みのウィンドウ</returns>
    Public Function CreateSEtWindow(ByVal intSEtNo As Integer, ByVal clsLimitParam As cLimitParam, _
                                    ByVal intOsLanguage As cSystemDef.OS_LANGUAGE) As fWndSEtBase
        ' The item file is read again on each call; if it is missing or unreadable,
        ' File.ReadAllLines throws and no window is made.
        Dim strFile As String = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, ITEM_FILE_NAME)
        Dim lstRow As New List(Of String())
        Dim strLine() As String = File.ReadAllLines(strFile, Encoding.UTF8)
        For j As Integer = 1 To strLine.Length - 1      '1行目は見出し
            ' This is a plain comma split with no quoting, so a comma inside a caption or title
            ' shifts every later column.
            Dim strCol() As String = strLine(j).Split(","c)
            ' Group is compared as text, so a cell such as "01" does not match group 1; matching
            ' rows keep file order, which becomes the order of the edit controls.
            If strCol(0) = CStr(intSEtNo) Then lstRow.Add(strCol)
        Next

        Dim intCount As Integer = lstRow.Count
        ' With no matching row, intCount is 0 and these arrays are empty, so the loops below do
        ' nothing.
        Dim strCommand(intCount - 1) As String
        Dim strCaption(intCount - 1) As String
        ' The first dimension is indexed by the language enum (JPN, ENG), the second by row.
        Dim strTitle(1, intCount - 1) As String
        Dim strUnit(1, intCount - 1) As String
        For i As Integer = 0 To intCount - 1
            strCommand(i) = lstRow(i)(1)
            strCaption(i) = lstRow(i)(2)
            strTitle(cSystemDef.OS_LANGUAGE.JPN, i) = lstRow(i)(3)
            strTitle(cSystemDef.OS_LANGUAGE.ENG, i) = lstRow(i)(4)
            strUnit(cSystemDef.OS_LANGUAGE.JPN, i) = lstRow(i)(5)
            strUnit(cSystemDef.OS_LANGUAGE.ENG, i) = lstRow(i)(6)
        Next

        Dim frmSEt As New fWndSEtBase
        frmSEt.CommandString = strCommand
        frmSEt.CaptionString = strCaption
        frmSEt.TitleString = strTitle
        frmSEt.UnitString = strUnit
        frmSEt.ClsLimitParam = clsLimitParam
        frmSEt.SEtNo = intSEtNo
        ' The caption is the SET_WND member name; a number with no member gives just its digits.
        frmSEt.BaseTitleString = CType(intSEtNo, cSystemDef.SET_WND).ToString
        frmSEt.InitControl(intOsLanguage)

        ' The edit controls are taken from EditIfControl() only after InitControl, and row i
        ' configures control i.
        For i As Integer = 0 To intCount - 1
            Dim ctrlValue As uEditIfControl = frmSEt.EditIfControl()(i)
            ctrlValue.ItemType = CInt(lstRow(i)(7))
            ctrlValue.ComboCount = CInt(lstRow(i)(8))
            ctrlValue.ComboPosition = CInt(lstRow(i)(9))
            ' Row i's choice lists start at column 10, so a ComboCount larger than the Items
            ' columns in that row raises IndexOutOfRangeException; each list is split on "|" into
            ' its "code:display" entries.
            For k As Integer = 0 To ctrlValue.ComboCount - 1
                ctrlValue.ComboValue(k) = lstRow(i)(10 + k).Split("|"c)
            Next
        Next
        frmSEt.EditIfVisebled()

        Return frmSEt
    End Function

End Module
