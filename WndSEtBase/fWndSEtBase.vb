' Shows one parameter set as a vertical list of uEditIfControl editors, one per command string,
' and keeps them in step with a cLimitParam store. Callers first hand in the command, caption,
' title and unit arrays and the store, then call InitControl to build and wire the editors.
' RefleshValue, which also runs each time the form becomes visible, loads the set's values from
' the store. Editor events write changes back through SetParam or SetRWBL and are raised again as
' the form's own events, while mblnRefleshFlg blocks those write-backs during a reload. The
' all-select and all-blind buttons and the blind control pass their state on to the editors and to
' the set's blind entry.
Imports SystemDef.SystemDefWrap
Imports ParameterControl
Public Class fWndSEtBase

# Region "レイアウト・定数"
    ''' <summary>
    ''' Pixel sizes used when the display language is anything but Japanese; InitControl copies them
    ''' into the three public fields below.
    ''' </summary>
    Public Enum EditIfControl_EN
        Height = 32
        Height1 = 34
        Interval = 14
    End Enum

    ''' <summary>
    ''' Sizes for the Japanese display, e.g. a standard row of 26 and 31 for each extra combo row.
    ''' </summary>
    Public Enum EditIfControl_JP
        Height = 26
        Height1 = 31
        Interval = 14
    End Enum

    ''' <summary>
    ''' Filled by InitControl from one of the two enums. EditIfVisebled reads Height and Height1,
    ''' and Interval becomes each editor's bottom margin.
    ''' </summary>
    Public EditIfControl_Height As Integer          'コントロール標準高
    Public EditIfControl_Height1 As Integer         'コントロール側面高
    Public EditIfControl_Interval As Integer        'コントロール間隔

#End Region

#Region "変数定義"
    ''' <summary>
    ''' One-based set number. The store is read with GetParam(mintSEtNo), but its blind array is
    ''' indexed with mintSEtNo - 1, so set 3 uses SEtBlind(2).
    ''' </summary>
    Dim mintSEtNo As Integer                        'セットNo
    ''' <summary>
    ''' Index j here lines up with mstrCaption(j), title and unit column j and mctrlValue(j).
    ''' InitControl reads the other arrays by that index, so they need at least as many entries as
    ''' this one.
    ''' </summary>
    Dim mstrCommand() As String                     'コマンドストリング
    Dim mstrCaption() As String                     'キャプションストリング
    ''' <summary>
    ''' First dimension is indexed by the OS_LANGUAGE value and the second by command index, as read
    ''' in InitControl; mstrUnit has the same layout.
    ''' </summary>
    Dim mstrTitle(,) As String                      'タイトル
    Dim mstrUnit(,) As String                       '数字の単位
    Dim mctrlValue() As uEditIfControl              'UEditコントロールインスタンス格納
    Dim mintValDP As Integer                        '数字小数点位置

    ''' <summary>
    ''' Set by InitControl; it is both the editors' language and the row index into the title and
    ''' unit tables.
    ''' </summary>
    Dim mintOsLanguage As cSystemDef.OS_LANGUAGE
    Dim mclsLimitParam As cLimitParam               'リミットパラメータクライアント用クラス
    ''' <summary>
    ''' True only while RefleshValue runs. The combo and numeric handlers return at once when it is
    ''' set, so values loaded into the editors are not written back to the store.
    ''' </summary>
    Dim mblnRefleshFlg As Boolean = False           '更新中フラグ

#End Region

#Region "Public イベント(コントロールイベントのエクスポートに使用)"
    ''' <summary>
    ''' These events re-raise the editors' own events so an owner can react without touching each
    ''' editor.
    ''' </summary>
    Public Event OnComboSelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs, _
    ByVal intComboIndex As Integer, ByVal intSelectedIndex As Integer)
    Public Event OnNumericValueChanged(ByVal sender As Object, ByVal e As System.EventArgs, _
    ByVal decValue As Decimal)
    Public Event OnHelpButtonClick(ByVal sender As Object, ByVal e As System.EventArgs)
    Public Event OnAllSelectFunctionClick(ByVal blnChecked As Boolean)

#End Region

#Region "初期化"

    Public Sub New()
        InitializeComponent()
    End Sub

    '--------------------------------------------------------------------------------
    'メソッド名  　　:  Public Function InitControl()
    '機能　　　　　　:  コントロールの初期設定を行います。
    '機能説明　　    :
    '備考            :
    '--------------------------------------------------------------------------------
    Public Overridable Function InitControl(ByVal intOsLanguage As cSystemDef.OS_LANGUAGE) As Integer
        ' Used only for ConvNarrow on each title.
        Dim ctrlDefine As New cSystemDef
        Dim ctrlValue As uEditIfControl = Nothing       'ValueコントロールUseControl初期化用
        Dim j As Integer

        '表示言語をセット
        mintOsLanguage = intOsLanguage
        ctrlBlind.OsLangeage = mintOsLanguage

        ' Any language other than Japanese takes the larger EN sizes.
        If mintOsLanguage = cSystemDef.OS_LANGUAGE.LANG_JAPANESE Then
            EditIfControl_Height = EditIfControl_JP.Height
            EditIfControl_Height1 = EditIfControl_JP.Height1
            EditIfControl_Interval = EditIfControl_JP.Interval
        Else
            EditIfControl_Height = EditIfControl_EN.Height
            EditIfControl_Height1 = EditIfControl_EN.Height1
            EditIfControl_Interval = EditIfControl_EN.Interval
        End If

        ' Horizontal scrolling is turned off for the panel; editors are instead stretched to its
        ' client width in EditIfVisebled.
        pnlEditIf.HorizontalScroll.Enabled = False
        pnlEditIf.HorizontalScroll.Visible = False

        ' With no commands nothing is built, and since that path has no Return the Function yields
        ' 0; otherwise it returns 1.
        If IsNothing(mstrCommand) Then
            '命令が設定されていない
        Else
            'ValueコントロールUseControlのインスタンス数決定
            ReDim mctrlValue(mstrCommand.Length - 1)

            '各ValueコントロールUseControlをnew & 初期化
            j = 0
            ' The For Each variable is only a local copy of each array slot, which is still
            ' Nothing, so the new editor has to be stored back with mctrlValue(j) = ctrlValue. j
            ' tracks the slot because For Each gives no index.
            For Each ctrlValue In mctrlValue
                ctrlValue = New uEditIfControl(mintOsLanguage)
                pnlEditIf.Controls.Add(ctrlValue)

                ' Only a bottom margin is set, which gives a vertical gap of
                ' EditIfControl_Interval pixels between editors.
                ctrlValue.Margin = New System.Windows.Forms.Padding(0, 0, 0, EditIfControl_Interval)

                '各ValueコントロールUseControlのプロパティ初期化
                ctrlValue.BlindEnabled = True
                ctrlValue.BlindVisible = True
                ctrlValue.ChangeMessage = 0
                ctrlValue.ComboPosition = uEditIfControl.ComboPositionCST.COMBO_OPEN_DOWN
                ctrlValue.ItemType = uEditIfControl.ItemTypeCST.ITEM_TYPE_NUMERIC
                ctrlValue.ComboValue = New String() {}
                ' The combo control starts visible, so every editor is shown in the first layout.
                ctrlValue.ControlVisible(uEditIfControl.ComboControlIndexCST.COMBO_INDEX) = True
                ctrlValue.TextLength = 6
                ctrlValue.Command = mstrCommand(j)
                ' Captions are stored upper-cased, and SetSelectAll(List) compares its exclusion
                ' list against this value.
                ctrlValue.CaptionButton = mstrCaption(j).ToUpper
                ctrlValue.CaptionTitle = ctrlDefine.ConvNarrow(mstrTitle(mintOsLanguage, j))
                ctrlValue.IsUnit = mstrUnit(mintOsLanguage, j)
                ' Every editor is wired to the same handlers, which recover the editor from
                ' sender, so no index is kept.
                AddHandler ctrlValue.OnComboSelectedIndexChanged, AddressOf mctrlValue_OnComboSelectedIndexChanged
                AddHandler ctrlValue.OnNumericValueChanged, AddressOf mctrlValue_OnNumericValueChanged
                AddHandler ctrlValue.OnHelpButtonClicked, AddressOf mctrlValue_OnHelpButtonClicked
                AddHandler ctrlValue.OnSelectCheckedChanged, AddressOf mctrlValue_OnSelectCheckedChanged
                AddHandler ctrlValue.OnBlindCheckdChanged, AddressOf mctrlValue_OnBlindCheckedChanged
                mctrlValue(j) = ctrlValue
                j += 1
            Next ctrlValue

            ' Runs once all editors exist, because it sizes and orders the whole array.
            EditIfVisebled()

            Return 1
        End If
    End Function

    ''' <summary>
    ''' Lays out the editor list: visible editors get a height, hidden ones are hidden, the panel's
    ''' child order is made to follow array order and every editor is stretched to the panel's
    ''' client width. Called after InitControl, after each combo change and after a reload, because
    ''' selections and loaded values can change visibility and combo count.
    ''' </summary>
    Public Sub EditIfVisebled()
        Dim intIndex As Integer
        Dim intHeight As Integer
        Dim intHeight1 As Integer

        intIndex = EditIfControl_Interval
        intHeight = EditIfControl_Height
        intHeight1 = EditIfControl_Height1

        '見えるなら高さをセット
        For intIndex = 0 To mctrlValue.Length - 1
            ' Visibility is driven by the editor's combo control flag, not by its own Visible
            ' property.
            If mctrlValue(intIndex).ControlVisible(uEditIfControl.ComboControlIndexCST.COMBO_INDEX) Then
                mctrlValue(intIndex).Visible = True
                mctrlValue(intIndex).Height = intHeight
                ' Only a select item whose combo opens to the right grows, by one Height1 per
                ' combo beyond the first. With Japanese sizes and ComboCount 3 the height is 26 +
                ' 31 * 2 = 88; English sizes give 32 + 34 * 2 = 100.
                If mctrlValue(intIndex).ItemType = uEditIfControl.ItemTypeCST.ITEM_TYPE_SELECT And mctrlValue(intIndex).ComboPosition = uEditIfControl.ComboPositionCST.COMBO_OPEN_RIGHT Then
                    mctrlValue(intIndex).Height += intHeight1 * (mctrlValue(intIndex).ComboCount - 1)
                End If
            Else
                mctrlValue(intIndex).Visible = False
            End If
        Next

        '順番替え
        For intIndex = 0 To mctrlValue.Length - 1
            '目的のコントロール
            Dim objctrl As Control = mctrlValue(intIndex)

            ' Editors not in the panel, for which IndexOf returns -1, are skipped rather than
            ' reordered.
            Dim intIdx As Integer = pnlEditIf.Controls.IndexOf(objctrl)

            If (intIdx >= 0) Then
                '新しい位置に追加
                pnlEditIf.Controls.SetChildIndex(objctrl, intIndex)
            End If
        Next

        'wid幅設定
        For Each ctrlValue As uEditIfControl In mctrlValue
            ' The Paint handler repeats this stretching so widths follow later size changes.
            ctrlValue.Width = pnlEditIf.ClientSize.Width
        Next

    End Sub
#End Region

#Region "表示"
    '--------------------------------------------------------------------------------
    'メソッド名  　　:  Public Sub InitDisplay()
    '機能　　　　　　:  表示部の初期設定を行います。
    '機能説明　　    :
    '備考            :
    '--------------------------------------------------------------------------------
    Public Overridable Sub InitDisplay()
        '制御パラメータ更新
        RefleshValue()
    End Sub

    ''' <summary>
    ''' Checks every editor's select box, visible or not, with no filtering.
    ''' </summary>
    Public Overridable Function SetSelectAll() As Integer
        Dim j As Integer
        For j = 0 To mctrlValue.Length - 1
            '選択状態をセット
            mctrlValue(j).IsSelectChecked = True
        Next j
    End Function
    ''' <summary>
    ''' Only changes the all-select button state; the editors are left as they are.
    ''' </summary>
    Public Overridable Sub SetSelectAll(ByVal blnValue As Boolean)
        ctrlFunction.btnAllSelectChange = blnValue
    End Sub
    ''' <summary>
    ''' Nothing selects all editors; otherwise an editor is unchecked when its CaptionButton appears
    ''' in the list. Captions were upper-cased in InitControl and IndexOf compares strings
    ''' case-sensitively, so an entry "abc" does not match caption "ABC".
    ''' </summary>
    Public Overridable Function SetSelectAll(ByVal strNotUse As List(Of String)) As Integer
        Dim j As Integer
        For j = 0 To mctrlValue.Length - 1
            '選択状態をセット
            If strNotUse Is Nothing Then
                mctrlValue(j).IsSelectChecked = True
            ElseIf strNotUse.IndexOf(mctrlValue(j).CaptionButton) < 0 Then
                mctrlValue(j).IsSelectChecked = True
            Else
                mctrlValue(j).IsSelectChecked = False
            End If
        Next j
    End Function
    ''' <summary>
    ''' Updates the all-blind button and stores the flag for this set at SEtBlind(mintSEtNo - 1),
    ''' converted by ConvInteger; the editors are not touched here.
    ''' </summary>
    Public Overridable Sub SetBlindAll(ByVal blnValue As Boolean)
        ctrlFunction.btnAllBlindChange = blnValue
        mclsLimitParam.SEtBlind(mintSEtNo - 1) = cSystemDef.ConvInteger(blnValue)
    End Sub
    Public Overridable Sub SetLimitMessageState(ByVal intSW As Integer)
        ' Passes the whole editor array to cSystemDef. RefleshValue uses 0 to switch limit
        ' messages off while loading and 1 to switch them back on.
        cSystemDef.SetLimitMessageState(mctrlValue, intSW)
    End Sub

#End Region

#Region "Property"
'--------------------------------------------------------------------------------
'機能　　　　　　:	リミットパラメータクラスインスタンスへの参照をセットします。
'機能説明　　    :
'戻り値          :
'備考            :
'--------------------------------------------------------------------------------
    Public Overridable WriteOnly Property ClsLimitParam() As cLimitParam
        Set(ByVal Value As cLimitParam)
            ' Must be set before RefleshValue or any editor event, because those call into it.
            mclsLimitParam = Value
        End Set
    End Property

    Public Property SEtNo() As Integer
        Get
            Return mintSEtNo
        End Get
        Set(ByVal Value As Integer)
            mintSEtNo = Value
        End Set
    End Property

    Public Property CommandString() As String()
        Get
            ' The getter hands out the stored array itself, not a copy.
            Return mstrCommand
        End Get
        Set(ByVal Value As String())
            '配列のコピー
            ReDim mstrCommand(Value.Length - 1)
            ' The setter copies, so later changes to the caller's array do not reach the form;
            ' Value must not be Nothing.
            Array.Copy(Value, mstrCommand, Value.Length)
        End Set
    End Property

    Public Property CaptionString() As String()
        Get
            Return mstrCaption
        End Get
        Set(ByVal Value As String())
            '配列のコピー
            ReDim mstrCaption(Value.Length - 1)
            Array.Copy(Value, mstrCaption, Value.Length)
        End Set
    End Property

    Public Property TitleString As String(,)
        Get
            Return mstrTitle
        End Get
        Set(ByVal Value As String(,))
            '配列のコピー
            ReDim mstrTitle(Value.GetLength(0) - 1, Value.GetLength(1) - 1)
            ' The target is given the same bounds as Value, so copying all Value.Length elements
            ' in row-major order keeps each (language, j) element in place.
            Array.Copy(Value, mstrTitle, Value.Length)
        End Set
    End Property
    Public Property UnitString As String(,)
        Get
            Return mstrUnit
        End Get
        Set(ByVal Value As String(,))
            '配列のコピー
            ReDim mstrUnit(Value.GetLength(0) - 1, Value.GetLength(1) - 1)
            Array.Copy(Value, mstrUnit, Value.Length)
        End Set
    End Property

    Public Property BaseTitleString() As String
        Get
            Return grpBase.Text
        End Get
        Set(ByVal Value As String)
            ' The Load handler copies this text into the form caption, so set it before the form
            ' loads.
            grpBase.Text = Value
        End Set
    End Property

    Public Property EditIfControl() As uEditIfControl()
        Get
            Return mctrlValue
        End Get
        Set(ByVal Value As uEditIfControl())
            ' Replaces the array without wiring any handlers to the editors it holds.
            mctrlValue = Value
        End Set
    End Property

    Public Overridable Property BlindControl() As uCheckBlindControl
        Get
            Return Me.ctrlBlind
        End Get
        Set(ByVal value As uCheckBlindControl)
            Me.ctrlBlind = value
        End Set
    End Property
    ''' <summary>
    ''' Applied whenever the form's Enabled changes. grpBase is disabled during the update and
    ''' always re-enabled at the end, whatever the value. Disabling marks each editor's send status
    ''' unknown, while enabling leaves send status unchanged.
    ''' </summary>
    Private WriteOnly Property ControlEnabled() As Boolean
        Set(ByVal value As Boolean)
            Dim i As Integer
            Me.grpBase.Enabled = False
            For i = 0 To mctrlValue.Length - 1
                If value = False Then
                    mctrlValue(i).SendStatus = cSystemDef.SEND_STATUS.SEND_STATUS_UNKNOWN
                End If
            Next
            Me.ctrlBlind.Enabled = value
            Me.ctrlFunction.Enabled = value
            Me.grpBase.Enabled = True
        End Set
    End Property

    '--------------------------------------------------------------------------------
    'メソッド名  　  :  Public Property BlindState(ByVal strCmd As String) As Integer
    '機能　　　　    :  指定されたコマンドのBlind状態を返します。
    '機能説明　      :  
    '--------------------------------------------------------------------------------
    Public Overridable ReadOnly Property BlindState(ByVal strCmd As String) As Integer
        Get
            Dim intIdx As Integer
            ' strCmd must be one of the command strings, because its position picks the editor.
            intIdx = Array.IndexOf(mstrCommand, strCmd)
            ' A checked blind maps to LEVEL_DISABLE and an unchecked one to LEVEL_ENABLE.
            If Me.mctrlValue(intIdx).IsBlindChecked Then
                Return ModPublic.BLIND_BACKUP_LEVEL.LEVEL_DISABLE
            Else
                Return ModPublic.BLIND_BACKUP_LEVEL.LEVEL_ENABLE
            End If
        End Get
    End Property

    '--------------------------------------------------------------------------------
    'メソッド名  　  :  Public Property BlindState() As Integer()
    '機能　　　　    :  コマンドのBlind状態を返します。
    '機能説明　      :  アクティブなコントロールを走査
    '--------------------------------------------------------------------------------
    Public Overridable ReadOnly Property BlindState() As Integer()
        Get
            Dim intIndex As Integer
            ' One entry per editor in array order, so entry j matches mstrCommand(j).
            Dim intState(mctrlValue.Length - 1) As Integer
            For intIndex = 0 To mctrlValue.Length - 1
                If Me.mctrlValue(intIndex).IsBlindChecked Then
                    intState(intIndex) = ModPublic.BLIND_BACKUP_LEVEL.LEVEL_DISABLE
                Else
                    intState(intIndex) = ModPublic.BLIND_BACKUP_LEVEL.LEVEL_ENABLE
                End If
            Next
            Return intState
        End Get
    End Property

#End Region

#Region "コントロールイベント"
    Private Sub fWndSEtBase_EnabledChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.EnabledChanged
        ' Keeps the inner controls' enabled state in step with the form's.
        ControlEnabled = Enabled
    End Sub

    Private Sub fWndSEtBase_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed

    End Sub
    Private Sub fWndSEtBase_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing

    End Sub
    Private Sub fWndSEtBase_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The form caption follows the group box title. The blind control gets the set number
        ' padded to two digits, e.g. 3 becomes "03".
        Me.Text = grpBase.Text
        ctrlBlind.SetNo = Format(mintSEtNo, "00")
    End Sub
    Private Sub fWndSEtBase_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles MyBase.Paint
        ' Paint can arrive before InitControl has built the editors, hence the Nothing check.
        If Me.mctrlValue IsNot Nothing Then
            For Each ctrlValue As uEditIfControl In mctrlValue
                ctrlValue.Width = pnlEditIf.ClientSize.Width
            Next
        End If
    End Sub

    Private Sub fWndSEtBase_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
    End Sub

    Private Sub fWndSEtBase_SizeChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.SizeChanged
        ''サイズ変更を最大に固定
        If Me.DesignMode = True Then Exit Sub

        ' Any size change outside the designer snaps the form back to maximized.
        Me.WindowState = FormWindowState.Maximized
    End Sub

    Private Sub fWndSEtBase_VisibleChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.VisibleChanged
        ''見えるようになったとき更新
        If Me.DesignMode = True Then Exit Sub

        ' Each time the form is shown, values are reloaded from the store.
        If CType(sender, fWndSEtBase).Visible Then
            RefleshValue()
        End If
    End Sub

    ''--------------------------------------------------------------------------------
    ''機能　　　　　　:	Blindチェックボックス状態が変更されたときに呼び出されます
    ''機能説明　　    :	全選択Blind状態を設定します。
    ''備考            :
    ''--------------------------------------------------------------------------------
    Private Sub ctrlFunction_OnBlindCheckedChanged(ByVal blnChecked As Boolean) Handles ctrlFunction.OnAllBlindFunction_Click

        '全選択をセット
        If Not IsNothing(mctrlValue) Then
            Dim intIndex As Integer
            '全てを走査
            For intIndex = 0 To mctrlValue.Length - 1
                ' Only editors whose combo control is visible and whose selection is enabled take
                ' the new blind state; the rest keep theirs.
                If Me.mctrlValue(intIndex).ControlVisible(uEditIfControl.ComboControlIndexCST.COMBO_INDEX) Then
                    '表示している項目のみ
                    If Me.mctrlValue(intIndex).SelectEnabled Then
                        Me.mctrlValue(intIndex).IsBlindChecked = blnChecked
                    End If
                End If
            Next intIndex

            ' The blind control mirrors the all-blind choice.
            Me.ctrlBlind.IsBlindChecked = blnChecked
        End If

    End Sub


    Private Sub ctrlFunction_OnSelectCheckedChanged(ByVal blnChecked As Boolean) Handles ctrlFunction.OnAllSelectFunction_Click
        Dim intIndex As Integer
        '全選択をセット
        If Not IsNothing(mctrlValue) Then
            For intIndex = 0 To mctrlValue.Length - 1
                ' Checking selects visible, selectable editors, forces visible but unselectable
                ' ones off and leaves hidden ones alone. Unchecking clears every editor, hidden
                ' ones included.
                If blnChecked Then
                    '全選択チェック
                    If Me.mctrlValue(intIndex).ControlVisible(uEditIfControl.ComboControlIndexCST.COMBO_INDEX) Then
                        '表示している項目のみ
                        If Me.mctrlValue(intIndex).SelectEnabled Then
                            '選択可能
                            Me.mctrlValue(intIndex).IsSelectChecked = blnChecked
                        Else
                            '選択不可
                            Me.mctrlValue(intIndex).IsSelectChecked = False
                        End If
                    End If
                Else
                    '全選択解除
                    Me.mctrlValue(intIndex).IsSelectChecked = False
                End If
            Next intIndex
        End If
        ' Raised even when no editors exist.
        RaiseEvent OnAllSelectFunctionClick(blnChecked)
    End Sub

#End Region

#Region " ValueコントロールUseControlイベント"
    '値が変更された場合のイベント
    Private Sub mctrlValue_OnComboSelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs, _
    ByVal intComboIndex As Integer, ByVal intSelectedIndex As Integer)
        '更新中は抜ける
        If mblnRefleshFlg Then Exit Sub

        Dim ctrlValue As uEditIfControl
        Dim intRet As Integer
        Dim strMessage As System.Text.StringBuilder

        ' sender is the editor that fired; its Command names the parameter to store.
        ctrlValue = sender
        Dim strIdx As String
        strIdx = ctrlValue.IsComboValueString(intComboIndex)
        Try
            ' A whole-number string goes to the integer SetParam overload and anything else to the
            ' string one: "12" is sent as 12, while "1.5" or "A" is sent as text.
            If Not strIdx.IndexOf(".") >= 0 AndAlso IsNumeric(strIdx) Then
                intRet = mclsLimitParam.SetParam(ctrlValue.Command(), intComboIndex, CInt(strIdx))
            Else
                intRet = mclsLimitParam.SetParam(ctrlValue.Command(), intComboIndex, strIdx)
            End If

            ' A rejection by the store is reported but not undone; the event is still raised and
            ' the layout refreshed below.
            If intRet <> cLimitParam.ParamReturn.RET_NORMAL Then
                strMessage = New Text.StringBuilder
                strMessage.AppendLine("Parameter Error")
                strMessage.Append("Command : ")
                strMessage.AppendLine(ctrlValue.Command)
                strMessage.Append("Combo No : ")
                strMessage.AppendLine(intComboIndex.ToString)
                strMessage.Append("Selected Index : ")
                strMessage.AppendLine(intSelectedIndex.ToString)
                'エラー表示
                MessageBox.Show(strMessage.ToString, "Edit Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End If

            'イベント発生
            RaiseEvent OnComboSelectedIndexChanged(sender, e, intComboIndex, intSelectedIndex)

            ' A new selection can change which combos show and how many there are, so the list is
            ' laid out again.
            EditIfVisebled()

        Catch ex As Exception
            'エラー表示
            MessageBox.Show(ex.ToString, Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub

    '値が変更された場合のイベント
    Private Sub mctrlValue_OnNumericValueChanged(ByVal sender As Object, ByVal e As System.EventArgs, _
    ByVal decValue As Decimal)
        '更新中は抜ける。値の変更は後から届く(BeginInvoke)ので、表示中の値と違う古い値も抜ける
        If mblnRefleshFlg OrElse decValue <> CType(sender, uEditIfControl).IsNumericValue Then Exit Sub

        Dim ctrlValue As uEditIfControl
        Dim intRet As Integer
        Dim strMessage As Text.StringBuilder

        ctrlValue = sender
        Try
            ' Uses the decimal overload. The event below is raised whether or not the store
            ' accepted the value.
            intRet = mclsLimitParam.SetParam(ctrlValue.Command(), decValue)

            If intRet <> cLimitParam.ParamReturn.RET_NORMAL Then
                strMessage = New Text.StringBuilder
                strMessage.AppendLine("Parameter Error")
                strMessage.Append("Command : ")
                strMessage.AppendLine(ctrlValue.Command)
                strMessage.Append("Value : ")
                strMessage.AppendLine(decValue.ToString)
                'エラー表示
                MessageBox.Show(strMessage.ToString, "Edit Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End If

            'イベント発生
            RaiseEvent OnNumericValueChanged(sender, e, decValue)

        Catch ex As Exception
            'エラー表示
            MessageBox.Show(ex.ToString, Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub

    Private Sub mctrlValue_OnSelectCheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim ctrlValue As uEditIfControl
        ctrlValue = sender
        ' Exceptions from the store call are shown, as the other handlers do.
        Try
            ' Selection and blind changes share one write path, because the store takes both flags
            ' together.
            SetSelectBlindCheckChanged(ctrlValue)
        Catch ex As Exception
            'エラー表示
            MessageBox.Show(ex.ToString, Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
    Private Sub mctrlValue_OnBlindCheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim ctrlValue As uEditIfControl
        ctrlValue = sender
        Try
            SetSelectBlindCheckChanged(ctrlValue)
        Catch ex As Exception
            'エラー表示
            MessageBox.Show(ex.ToString, Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
    ''' <summary>
    ''' Writes an editor's select and blind boxes together as one CHECK_VALUE, with blind converted
    ''' to an integer by ConvInteger. Both check-box handlers call this, so whichever box changed,
    ''' the store receives both current states.
    ''' </summary>
    Private Sub SetSelectBlindCheckChanged(ByVal ctrl As uEditIfControl)
        Dim intRet As Integer
        Dim strMessage As Text.StringBuilder
        Dim stCheck As cSystemDef.CHECK_VALUE
        stCheck.blnSelected = ctrl.IsSelectChecked
        stCheck.intBlind = cSystemDef.ConvInteger(ctrl.IsBlindChecked)
        intRet = mclsLimitParam.SetRWBL(ctrl.Command, stCheck)

        If intRet <> cLimitParam.ParamReturn.RET_NORMAL Then
            strMessage = New Text.StringBuilder
            strMessage.AppendLine("Parameter Error")
            strMessage.Append("Command : ")
            strMessage.AppendLine(ctrl.Command)
            strMessage.Append("blnSelected : ")
            strMessage.AppendLine(stCheck.blnSelected.ToString)
            strMessage.Append("intBlind : ")
            strMessage.AppendLine(stCheck.intBlind.ToString)
            'エラー表示
            MessageBox.Show(strMessage.ToString, "Edit Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End If

    End Sub

    ''' <summary>
    ''' Only forwards the help click as OnHelpButtonClick; nothing is stored.
    ''' </summary>
    Public Sub mctrlValue_OnHelpButtonClicked(ByVal sender As Object, ByVal e As System.EventArgs)
        RaiseEvent OnHelpButtonClick(sender, e)
    End Sub
#End Region

#Region " ctrlBlindコントロールイベント"
    'BlindXXXボタンが押された時
    Private Sub ctrlBlind_OnBlindStatusChanged(ByVal intState As Integer) Handles ctrlBlind.OnBlindStatusChanged
        ' Stores the blind control's state for this set directly, at the zero-based slot mintSEtNo
        ' - 1.
        mclsLimitParam.SEtBlind(mintSEtNo - 1) = intState
    End Sub
#End Region

#Region " 画面更新 "

    '--------------------------------------------------------------------------------
    'メソッド名　:	Public Sub RefleshValue()
    '機能　　　　:	表示を更新します。
    '機能説明　　:
    '備考        :
    '--------------------------------------------------------------------------------
    <System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public Overridable Sub RefleshValue()
        '更新中フラグを設定
        mblnRefleshFlg = True

        Try
            ' Without commands nothing is loaded and limit messages are left as they were.
            If Not IsNothing(mstrCommand) Then
                'Setボタン選択
                SetFunctionSettings()

                ' Limit messages are switched off while values are reloaded, because setting the
                ' combo values fires the editors' events. The Catch below switches them back on
                ' too.
                SetLimitMessageState(0)              '表示の再設定中にコンボボックスのイベントが発生する

                'パラメータ取得用ハッシュテーブル準備
                'パラメータ更新
                Dim j As Integer
                Dim idx As Integer
                ' The store returns a table keyed by command string with ITEM_INFO values.
                ' Commands missing from it leave their editors unchanged; a Nothing table skips
                ' loading and layout but still refreshes the blind control.
                Dim htblTo As System.Collections.Hashtable = mclsLimitParam.GetParam(mintSEtNo)

                If htblTo IsNot Nothing Then
                    For j = 0 To mstrCommand.Length - 1
                        '該当コマンドが存在する場合データをセット
                        If htblTo.Contains(mstrCommand(j)) Then
                            Dim ctrlHanyo As cSystemDef.ITEM_INFO = CType(htblTo.Item(mstrCommand(j)), cSystemDef.ITEM_INFO)
                            mctrlValue(j).LimitParam = ctrlHanyo.LimitParam
                            mctrlValue(j).IsNumericValue = ctrlHanyo.EditValue.decParam
                            ' Combo slots are filled for as many strings as the stored item
                            ' carries, 0 to strIdx.Length - 1.
                            For idx = 0 To ctrlHanyo.EditValue.strIdx.Length - 1
                                mctrlValue(j).IsComboValueString(idx) = ctrlHanyo.EditValue.strIdx(idx)
                            Next
                            mctrlValue(j).IsSelectChecked = ctrlHanyo.CheckValue.blnSelected
                            ' Blind is stored as an integer and converted to Boolean for the check
                            ' box.
                            mctrlValue(j).IsBlindChecked = cSystemDef.ConvBoolean(ctrlHanyo.CheckValue.intBlind)
                        End If
                    Next
                    EditIfVisebled()
                End If

                'リミットメッセージを有効へ
                ctrlBlind.IsBlindChecked = cSystemDef.ConvBoolean(mclsLimitParam.SEtBlind(mintSEtNo - 1))
                SetLimitMessageState(1)
            End If

        Catch ex As Exception
            ' On failure, messages are re-enabled here as well, so they are not left off; the flag
            ' is cleared after the Try either way.
            SetLimitMessageState(1)
            'エラー表示
            MessageBox.Show(ex.ToString, Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

        '更新中フラグを解除
        mblnRefleshFlg = False
    End Sub

    Private Sub SetFunctionSettings()

    End Sub
#End Region

    ''' <summary>
    ''' One Boolean per editor in array order, read from each select box; the editors must already
    ''' exist.
    ''' </summary>
    Public Function IsSelected() As Boolean()
        Dim lstSelected As List(Of Boolean) = New List(Of Boolean)

        For i As Integer = 0 To mctrlValue.Length - 1
            lstSelected.Add(mctrlValue(i).IsSelectChecked)
        Next
        Return lstSelected.ToArray
    End Function


End Class
