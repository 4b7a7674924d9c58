Option Explicit On
Option Strict On

Imports SystemDef.SystemDefWrap

''' <summary>
''' トレンドの設定画面。gTrendSettingの写しを編集し、OKの時だけ書き戻す(キャンセルでは何も変えない)。
''' 記録済みのデータが合わなくなる変更(チャンネルのアドレスか項目)ではgTrendInfo.blnClearGraphを立てる。
''' 文字はgTransToTrend.intOsLanguageに従う。
''' </summary>
Public Class fDlgSet
    Inherits System.Windows.Forms.Form

    Private Const ROW_HEIGHT As Integer = 26
    ''' <summary>
    ''' This is the left edge of the DO block. The DO headers, rows and the settings below them are
    ''' offset from it.
    ''' </summary>
    Private Const DO_LEFT As Integer = 420

    ''' <summary>
    ''' The language is read once and used as the first index of gstrAIName, gstrDOName and the Row
    ''' tables.
    ''' </summary>
    Private ReadOnly mintLang As Integer = CInt(gTransToTrend.intOsLanguage)
    ''' <summary>
    ''' VB array bounds are inclusive, so each array holds TREND_MAX_AIIDX + 1 controls, indexed
    ''' like gTrendSetting.AISet.
    ''' </summary>
    Private ReadOnly mnumAIAdr(TREND_MAX_AIIDX) As NumericUpDown
    Private ReadOnly mcboAIItem(TREND_MAX_AIIDX) As ComboBox
    Private ReadOnly mcboAIAxis(TREND_MAX_AIIDX) As ComboBox
    Private ReadOnly mbtnAIColor(TREND_MAX_AIIDX) As Button
    Private ReadOnly mnumDOAdr(TREND_MAX_DOIDX) As NumericUpDown
    Private ReadOnly mcboDOItem(TREND_MAX_DOIDX) As ComboBox
    Private ReadOnly mtxtDOTitle(TREND_MAX_DOIDX) As TextBox
    Private ReadOnly mbtnDOColor(TREND_MAX_DOIDX) As Button
    Private ReadOnly mnumMonitorAdr As NumericUpDown
    Private ReadOnly mnumCircle As NumericUpDown
    ''' <summary>Y軸(YAXIS: 0 左、1 右)ごとの下限・上限・タイトル</summary>
    Private ReadOnly mnumYMin(1) As NumericUpDown
    Private ReadOnly mnumYMax(1) As NumericUpDown
    Private ReadOnly mtxtYTitle(1) As TextBox
    ''' <summary>背景色(0 AI、1 DO)</summary>
    Private ReadOnly mbtnBackColor(1) As Button
    ''' <summary>
    ''' WithEvents is needed for the Handles clause on btnOK_Click.
    ''' </summary>
    Private WithEvents btnOK As Button
    Private WithEvents btnCancel As Button

    Public Sub New()
        Dim intIdx As Integer
        Dim intY As Integer

        Text = Txt("トレンド設定", "Trend settings")
        FormBorderStyle = FormBorderStyle.FixedDialog
        MaximizeBox = False
        MinimizeBox = False
        StartPosition = FormStartPosition.CenterParent
        ' The height is 30 px of header, plus one row per AI channel, plus margin and the button
        ' strip that AddButton places from ClientSize.
        ClientSize = New Size(830, 40 + (TREND_MAX_AIIDX + 1) * ROW_HEIGHT + 44)

        '見出し
        AddLabel(Txt("アドレス", "Address"), 50, 8)
        AddLabel(Txt("項目", "Item"), 104, 8)
        AddLabel(Txt("軸", "Axis"), 298, 8)
        AddLabel(Txt("色", "Color"), 362, 8)
        AddLabel(Txt("アドレス", "Address"), DO_LEFT + 42, 8)
        AddLabel(Txt("項目", "Item"), DO_LEFT + 96, 8)
        AddLabel(Txt("タイトル", "Title"), DO_LEFT + 250, 8)
        AddLabel(Txt("色", "Color"), DO_LEFT + 354, 8)

        'AI
        For intIdx = 0 To TREND_MAX_AIIDX
            ' Rows start at y = 30, so AI index 2 sits at 30 + 2 * 26 = 82.
            intY = 30 + intIdx * ROW_HEIGHT
            With gTrendSetting.AISet(intIdx)
                AddLabel("AI" & (intIdx + 1).ToString, 8, intY + 4)
                mnumAIAdr(intIdx) = AddNumber("numAIAdr" & intIdx, 50, intY, 50, TREND_ADRMIN, TREND_ADRMAX, 0, .intAdr)
                ' The combo lists the current-language row of gstrAI, and the stored intSelIdx
                ' picks the entry.
                mcboAIItem(intIdx) = AddCombo("cboAIItem" & intIdx, 104, intY, 190, Row(gstrAI), .intSelIdx)
                mcboAIAxis(intIdx) = AddCombo("cboAIAxis" & intIdx, 298, intY, 60, _
                                              New String() {Txt("左", "Left"), Txt("右", "Right")}, .intYAxis)
                mbtnAIColor(intIdx) = AddColor("btnAIColor" & intIdx, 362, intY, .objColor)
            End With
        Next

        'DO
        For intIdx = 0 To TREND_MAX_DOIDX
            intY = 30 + intIdx * ROW_HEIGHT
            With gTrendSetting.DOSet(intIdx)
                AddLabel("DO" & (intIdx + 1).ToString, DO_LEFT, intY + 4)
                mnumDOAdr(intIdx) = AddNumber("numDOAdr" & intIdx, DO_LEFT + 42, intY, 50, TREND_ADRMIN, TREND_ADRMAX, 0, .intAdr)
                mcboDOItem(intIdx) = AddCombo("cboDOItem" & intIdx, DO_LEFT + 96, intY, 150, Row(gstrDO), .intSelIdx)
                ' Only DO item combos get this handler. AI titles are instead taken from
                ' gstrAIName when OK is pressed.
                AddHandler mcboDOItem(intIdx).SelectionChangeCommitted, AddressOf mcboDOItem_SelectionChangeCommitted
                mtxtDOTitle(intIdx) = AddText("txtDOTitle" & intIdx, DO_LEFT + 250, intY, 100, TREND_MAX_DONAME, .strTitle)
                mbtnDOColor(intIdx) = AddColor("btnDOColor" & intIdx, DO_LEFT + 354, intY, .objColor)
            End With
        Next

        'モニタアドレス、周期、Y軸、背景色
        intY = 40 + (TREND_MAX_DOIDX + 1) * ROW_HEIGHT
        AddLabel(Txt("モニタアドレス", "Monitor address"), DO_LEFT, intY + 4)
        mnumMonitorAdr = AddNumber("numMonitorAdr", DO_LEFT + 160, intY, 60, TREND_ADRMIN, TREND_ADRMAX, 0, gTrendSetting.intMonitorAdr)
        intY += ROW_HEIGHT
        AddLabel(Txt("周期(秒)", "Period (s)"), DO_LEFT, intY + 4)
        ' The period is whole seconds from 1 to 3600.
        mnumCircle = AddNumber("numCircle", DO_LEFT + 160, intY, 60, 1, 3600, 0, gTrendSetting.intCircle)
        intY += ROW_HEIGHT
        AddLabel(Txt("下限", "Min"), DO_LEFT + 160, intY + 4)
        AddLabel(Txt("上限", "Max"), DO_LEFT + 236, intY + 4)
        AddLabel(Txt("タイトル", "Title"), DO_LEFT + 312, intY + 4)
        'Y軸(YAXIS: 0 左、1 右)ごとの見出し・下限・上限・タイトル
        Dim strAxis As String() = {Txt("左軸", "Left axis"), Txt("右軸", "Right axis")}
        ' Index 0 is the left axis and 1 the right axis, matching the YAXIS indices used in
        ' btnOK_Click.
        Dim decYMin As Decimal() = {gTrendSetting.dblYLeftMin, gTrendSetting.dblYRightMin}
        Dim decYMax As Decimal() = {gTrendSetting.dblYLeftMax, gTrendSetting.dblYRightMax}
        Dim strYTitle As String() = {gTrendSetting.strYLeftTitle, gTrendSetting.strYRightTitle}
        For intIdx = 0 To 1
            intY += ROW_HEIGHT
            AddLabel(strAxis(intIdx), DO_LEFT, intY + 4)
            ' The limits take one decimal place and are clamped to the axis range. Min and max are
            ' not compared with each other.
            mnumYMin(intIdx) = AddNumber("numYMin" & intIdx, DO_LEFT + 160, intY, 72, TREND_AXISMIN, TREND_AXISMAX, 1, decYMin(intIdx))
            mnumYMax(intIdx) = AddNumber("numYMax" & intIdx, DO_LEFT + 236, intY, 72, TREND_AXISMIN, TREND_AXISMAX, 1, decYMax(intIdx))
            mtxtYTitle(intIdx) = AddText("txtYTitle" & intIdx, DO_LEFT + 312, intY, 88, TREND_MAX_AXISTITLE, strYTitle(intIdx))
        Next
        intY += ROW_HEIGHT
        AddLabel(Txt("背景色 AI", "Back color AI"), DO_LEFT, intY + 4)
        ' Index 0 holds the AI background and index 1 the DO background, read back in that order
        ' on OK.
        mbtnBackColor(0) = AddColor("btnAIBackColor", DO_LEFT + 160, intY, gTrendSetting.objAIBackColor)
        AddLabel("DO", DO_LEFT + 236, intY + 4)
        mbtnBackColor(1) = AddColor("btnDOBackColor", DO_LEFT + 270, intY, gTrendSetting.objDOBackColor)

        ' AddButton positions from ClientSize.Height, so ClientSize must be set before the buttons
        ' are created.
        btnOK = AddButton("btnOK", "OK", ClientSize.Width - 180)
        btnCancel = AddButton("btnCancel", Txt("キャンセル", "Cancel"), ClientSize.Width - 92)
        ' Cancel closes the dialog through its DialogResult without running any code, so
        ' gTrendSetting is never touched.
        btnCancel.DialogResult = DialogResult.Cancel
        ' Enter clicks OK and Esc clicks Cancel.
        AcceptButton = btnOK
        CancelButton = btnCancel
    End Sub

    ''' <summary>OK: 写しに画面の値を入れてgTrendSettingに書き戻す</summary>
    Private Sub btnOK_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnOK.Click
        Dim udtSetting As TREND_SETTINGS = gTrendSetting
        Dim blnClear As Boolean = False
        Dim intIdx As Integer

        ' The arrays are cloned so the writes below go into new arrays. The comparisons read old
        ' values from gTrendSetting until the assignment at the end.
        udtSetting.AISet = CType(gTrendSetting.AISet.Clone(), TREND_GRAPH())
        udtSetting.DOSet = CType(gTrendSetting.DOSet.Clone(), TREND_GRAPH())
        For intIdx = 0 To TREND_MAX_AIIDX
            With udtSetting.AISet(intIdx)
                .intAdr = CInt(mnumAIAdr(intIdx).Value)
                .intSelIdx = mcboAIItem(intIdx).SelectedIndex
                .intYAxis = mcboAIAxis(intIdx).SelectedIndex
                .objColor = mbtnAIColor(intIdx).BackColor
                ' タイトルと種別は項目から決まる
                .strTitle = gstrAIName(mintLang, .intSelIdx)
                .intType = gGetAIDataType(.intSelIdx)
                ' The flag sticks once any AI address or item differs from the stored value.
                ' Changing only the axis or color does not set it, so switching AI3 from address 1
                ' to 2 clears the graph while recoloring it does not.
                blnClear = blnClear OrElse .intAdr <> gTrendSetting.AISet(intIdx).intAdr OrElse _
                           .intSelIdx <> gTrendSetting.AISet(intIdx).intSelIdx
            End With
        Next
        For intIdx = 0 To TREND_MAX_DOIDX
            With udtSetting.DOSet(intIdx)
                .intAdr = CInt(mnumDOAdr(intIdx).Value)
                .intSelIdx = mcboDOItem(intIdx).SelectedIndex
                .objColor = mbtnDOColor(intIdx).BackColor
                .strTitle = mtxtDOTitle(intIdx).Text
                blnClear = blnClear OrElse .intAdr <> gTrendSetting.DOSet(intIdx).intAdr OrElse _
                           .intSelIdx <> gTrendSetting.DOSet(intIdx).intSelIdx
            End With
        Next
        ' NumericUpDown.Value is Decimal. These fields have no decimal places, so CInt gets whole
        ' numbers.
        udtSetting.intMonitorAdr = CInt(mnumMonitorAdr.Value)
        udtSetting.intCircle = CInt(mnumCircle.Value)
        udtSetting.dblYLeftMin = mnumYMin(YAXIS.AXISLEFT).Value
        udtSetting.dblYLeftMax = mnumYMax(YAXIS.AXISLEFT).Value
        udtSetting.dblYRightMin = mnumYMin(YAXIS.AXISRIGHT).Value
        udtSetting.dblYRightMax = mnumYMax(YAXIS.AXISRIGHT).Value
        udtSetting.strYLeftTitle = mtxtYTitle(YAXIS.AXISLEFT).Text
        udtSetting.strYRightTitle = mtxtYTitle(YAXIS.AXISRIGHT).Text
        udtSetting.objAIBackColor = mbtnBackColor(0).BackColor
        udtSetting.objDOBackColor = mbtnBackColor(1).BackColor

        ' gTrendSetting is written once, here, so leaving the dialog any other way keeps the old
        ' settings.
        gTrendSetting = udtSetting
        ' This only raises the flag and never lowers one that is already set.
        If blnClear Then gTrendInfo.blnClearGraph = True
        ' Setting DialogResult closes the modal dialog with OK.
        DialogResult = DialogResult.OK
    End Sub

    ''' <summary>DOの項目を選び直すとタイトルをその項目の名前にする</summary>
    Private Sub mcboDOItem_SelectionChangeCommitted(ByVal sender As Object, ByVal e As EventArgs)
        ' The handler is attached only to DO item combos, so the sender's position in that array
        ' gives the row.
        Dim intIdx As Integer = Array.IndexOf(mcboDOItem, sender)
        ' This replaces any title the user typed in that row.
        mtxtDOTitle(intIdx).Text = gstrDOName(mintLang, mcboDOItem(intIdx).SelectedIndex)
    End Sub

    ''' <summary>色のボタン: 色の選択画面で選んだ色をボタンの背景にする</summary>
    Private Sub mbtnColor_Click(ByVal sender As Object, ByVal e As EventArgs)
        Dim btnColor As Button = CType(sender, Button)
        ' The dialog opens on the button's current color. Cancelling leaves the color unchanged.
        Using dlgColor As New ColorDialog
            dlgColor.Color = btnColor.BackColor
            If dlgColor.ShowDialog(Me) = DialogResult.OK Then btnColor.BackColor = dlgColor.Color
        End Using
    End Sub

#Region "画面の部品"
    Private Function Txt(ByVal strJapanese As String, ByVal strEnglish As String) As String
        ' Any language other than Japanese gets the English text.
        If gTransToTrend.intOsLanguage = cSystemDef.OS_LANGUAGE.Japanese Then Return strJapanese
        Return strEnglish
    End Function

    ''' <summary>表(言語, 項目)の現在の言語の行</summary>
    Private Function Row(ByVal strTable As String(,)) As String()
        ' GetUpperBound(1) is the last item index, so the array has one slot per item of the
        ' language row.
        Dim strItem(strTable.GetUpperBound(1)) As String
        For intIdx As Integer = 0 To strItem.Length - 1
            strItem(intIdx) = strTable(mintLang, intIdx)
        Next
        Return strItem
    End Function

    Private Sub AddLabel(ByVal strText As String, ByVal intX As Integer, ByVal intY As Integer)
        Dim lblText As New Label
        lblText.Text = strText
        lblText.Location = New Point(intX, intY)
        lblText.AutoSize = True
        Controls.Add(lblText)
    End Sub

    ''' <summary>数値の欄(範囲外の値は範囲に収める)</summary>
    Private Function AddNumber(ByVal strName As String, ByVal intX As Integer, ByVal intY As Integer, ByVal intWidth As Integer, _
                               ByVal decMin As Decimal, ByVal decMax As Decimal, ByVal intDecimal As Integer, ByVal decValue As Decimal) As NumericUpDown
        ' Minimum and Maximum are set before Value because NumericUpDown rejects a Value outside
        ' its range.
        Dim numValue As New SystemDef.NotWheelNumericUpDown
        numValue.Name = strName
        numValue.Location = New Point(intX, intY)
        numValue.Width = intWidth
        numValue.Minimum = decMin
        numValue.Maximum = decMax
        numValue.DecimalPlaces = intDecimal
        ' For example, a stored period of 5000 with a maximum of 3600 shows as 3600.
        numValue.Value = Math.Max(decMin, Math.Min(decMax, decValue))
        Controls.Add(numValue)
        Return numValue
    End Function

    Private Function AddCombo(ByVal strName As String, ByVal intX As Integer, ByVal intY As Integer, ByVal intWidth As Integer, _
                              ByVal strItem As String(), ByVal intSelIdx As Integer) As ComboBox
        Dim cboItem As New ComboBox
        cboItem.Name = strName
        cboItem.Location = New Point(intX, intY)
        cboItem.Width = intWidth
        ' DropDownList allows only listed items, so the SelectedIndex read on OK is an item index,
        ' or -1 if nothing is selected.
        cboItem.DropDownStyle = ComboBoxStyle.DropDownList
        cboItem.Items.AddRange(strItem)
        cboItem.SelectedIndex = intSelIdx
        Controls.Add(cboItem)
        Return cboItem
    End Function

    Private Function AddText(ByVal strName As String, ByVal intX As Integer, ByVal intY As Integer, ByVal intWidth As Integer, _
                             ByVal intMaxLength As Integer, ByVal strText As String) As TextBox
        Dim txtValue As New TextBox
        txtValue.Name = strName
        txtValue.Location = New Point(intX, intY)
        txtValue.Width = intWidth
        ' MaxLength limits typing only. The stored text assigned below is not cut to it.
        txtValue.MaxLength = intMaxLength
        txtValue.Text = strText
        Controls.Add(txtValue)
        Return txtValue
    End Function

    Private Function AddColor(ByVal strName As String, ByVal intX As Integer, ByVal intY As Integer, ByVal objColor As Color) As Button
        Dim btnColor As New Button
        btnColor.Name = strName
        btnColor.Location = New Point(intX, intY)
        btnColor.Size = New Size(40, 22)
        ' The flat style makes BackColor show as a plain swatch, and btnOK_Click reads the chosen
        ' color from it.
        btnColor.FlatStyle = FlatStyle.Flat
        btnColor.BackColor = objColor
        ' All color buttons share one handler that works on the sender.
        AddHandler btnColor.Click, AddressOf mbtnColor_Click
        Controls.Add(btnColor)
        Return btnColor
    End Function

    Private Function AddButton(ByVal strName As String, ByVal strText As String, ByVal intX As Integer) As Button
        Dim btnWork As New Button
        btnWork.Name = strName
        btnWork.Text = strText
        ' Buttons sit 34 px above the bottom of the client area.
        btnWork.Location = New Point(intX, ClientSize.Height - 34)
        btnWork.Size = New Size(84, 26)
        Controls.Add(btnWork)
        Return btnWork
    End Function
#End Region
End Class
