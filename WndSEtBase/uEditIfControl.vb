' Builds a Windows Forms user control for one setting row: a title label, a select check box, one
' value editor, a blind check box and a help button on the right. The editor can be a numeric
' up-down, up to four combo boxes with unit labels, a read-only label or a text box. ItemType
' chooses which editor is visible, and SetContorlLocation places everything left to right on each
' resize or when the select box is moved. Combo items are strings of the form code:text, and
' several properties parse or match the part before the colon, showing a localized warning when
' nothing matches. KeyLockEnabled saves each child's Enabled state and disables the children;
' while the lock holds, SetValueEnabled, BlindEnabled and SetComboEnabled write into that saved
' state so unlocking applies them. Numeric, combo, check-box and help actions are re-raised as the
' control's own events, with numeric changes queued through BeginInvoke once a window handle
' exists.
Option Explicit On

Imports SystemDef
Imports SystemDef.SystemDefWrap.cSystemDef

''' <summary>
''' Members reach the four combo boxes and four unit labels either by name (cboValue1, lblUnit1 and
''' so on) or through the mcboValue and mlblUnit arrays filled in InitControl. Both paths refer to
''' the same controls, so a change made by name is visible through the array index and the other way
''' round.
''' </summary>
Public Class uEditIfControl
    '****************************************************************************************************
    ' Constant Values
    '****************************************************************************************************
    ''' <summary>コントロールの空白幅</summary>
    ''' <remarks></remarks>
    Private Const OFFSET_X As Integer = 10
    ''' <summary>[?]ボタンの横幅</summary>
    ''' <remarks></remarks>
    Private Const HELP_WIDTH As Integer = 64

    ''' <summary>キーロック状態保存位置</summary>
    Private Const LOCK_IDX_CHECK As Integer = 0
    ''' <summary>
    ''' Each LOCK_IDX constant selects one slot in mblnKeyLockStatus, whose initializer has nine
    ''' entries for indexes 0 to 8. Putting one more child control under the key lock needs a new
    ''' index, a longer initializer, and matching lines in both the save and the restore branches of
    ''' KeyLockEnabled.
    ''' </summary>
    Private Const LOCK_IDX_COMBO1 As Integer = 1
    Private Const LOCK_IDX_COMBO2 As Integer = 2
    Private Const LOCK_IDX_COMBO3 As Integer = 3
    Private Const LOCK_IDX_COMBO4 As Integer = 4
    Private Const LOCK_IDX_BLIND As Integer = 5
    Private Const LOCK_IDX_HELP As Integer = 6
    Private Const LOCK_IDX_NUMERIC As Integer = 7
    Private Const LOCK_IDX_TEXT As Integer = 8
    ''' <summary>設定項目の種類(ItemType)</summary>
    Public Enum ItemTypeCST
        ''' <summary>
        ''' Only the numeric and combo kinds have names here. ItemType itself accepts any Integer
        ''' and also handles INP_IF.LABEL and INP_IF.TEXT, so these enum members are a convenience
        ''' for callers rather than the full set of kinds.
        ''' </summary>
        ITEM_TYPE_NUMERIC = INP_IF.NUMERIC
        ITEM_TYPE_SELECT = INP_IF.COMBO
    End Enum
    ''' <summary>ComboBoxの位置(ComboPosition) 0:横に並べる, 1:上から順に配置</summary>
    Public Enum ComboPositionCST
        ''' <summary>
        ''' COMBO_OPEN_DOWN is 0 and is the value that SetComboLocation and SetContorlLocation test
        ''' for. It spreads the combos side by side and centres the title vertically; any other
        ''' value, such as COMBO_OPEN_RIGHT, stacks the combo and unit pairs from the top and aligns
        ''' the title to the top.
        ''' </summary>
        COMBO_OPEN_DOWN
        COMBO_OPEN_RIGHT
    End Enum
    ''' <summary>ControlVisibleのインデックス</summary>
    Public Enum ComboControlIndexCST
        COMBO_INDEX
    End Enum

    '****************************************************************************************************
    ' Private Members
    '****************************************************************************************************
    ''' <summary>ComboBoxの配列</summary>
    ''' <remarks></remarks>
    Private mcboValue() As ComboBox
    ''' <summary>単位ラベル</summary>
    ''' <remarks></remarks>
    Private mlblUnit() As Label
    ''' <summary>設定項目の種類</summary>
    ''' <remarks>0:NumericUpDown, 1:ComboBox, 2:Label, 3:Textbox</remarks>
    Private mintItemType As Integer = 0
    ''' <summary>ComboBoxの個数</summary>
    Private mintComboCount As Integer = 0
    ''' <summary>ComboBoxの位置</summary>
    Private mintComboPosition As Integer = 0

    Private mintLimitChange As Integer
    ''' <summary>
    ''' When this is 1, the LimitParam setter tells the user that applying new limits pulled the
    ''' value onto a bound; any other value keeps that setter silent. It starts at 0 and is changed
    ''' only through LimitMessage.
    ''' </summary>
    Private mintLimitMessage As Integer

    ''' <summary></summary>
    Private mblnControlVisible As Boolean
    ''' <summary>Error Message Flg</summary>
    Private mintMsgFlg As Integer = 0
    ''' <summary>Change Message Flg</summary>
    Private mintChgMsg As Integer
    ''' <summary>OS Language</summary>
    Private mintOsLanguage As OS_LANGUAGE
    ''' <summary>キーロック中のEnabled状態保存フラグ</summary>
    Private mblnKeyLockSaved As Boolean = False
    ''' <summary>キーロック中のEnabled状態</summary>
    Private mblnKeyLockStatus() As Boolean = {True, True, True, True, True, True, True, True, True}
    '****************************************************************************************************
    ' Events
    '****************************************************************************************************
    ''' <summary>Combo index change event that can receive the status of data contained in this control</summary>
    Public Event OnComboSelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs, ByVal intComboIndex As Integer, ByVal intSelectedIndex As Integer)
    ''' <summary>Numeric change event that can receive the status of data contained in this control </summary>
    ''' <remarks>The timing of changes to data will continue to be raised every time the value is changed.</remarks>
    Public Event OnNumericValueChanged(ByVal sender As Object, ByVal e As System.EventArgs, ByVal decValue As Decimal)
    ''' <summary>Help button click event</summary>
    ''' <remarks>When this event is raised, runs the guidance processing.</remarks>
    Public Event OnHelpButtonClicked(ByVal sender As Object, ByVal e As System.EventArgs)
    ''' <summary>Select Checked change event</summary>
    Public Event OnSelectCheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs)
    ''' <summary>Blind Checked change event</summary>
    Public Event OnBlindCheckdChanged(ByVal sender As Object, ByVal e As System.EventArgs)

    '****************************************************************************************************
    ' Public Function & Methods
    '****************************************************************************************************
    Public Sub New()
        ' この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()
        ' The parameterless constructor fixes every dialog and the blind caption to Japanese until
        ' OsLangeage is set. InitControl must run after InitializeComponent because it reads the
        ' child controls that call creates.
        mintOsLanguage = OS_LANGUAGE.LANG_JAPANESE
        ' InitializeComponent() 呼び出しの後で初期化を追加します。
        Call InitControl()
    End Sub

    ''' <summary>
    ''' コンストラクタ：
    ''' </summary>
    ''' <param name="intOsLanguage">OS言語</param>
    ''' <remarks></remarks>
    Public Sub New(ByVal intOsLanguage As OS_LANGUAGE)

        ' この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()
        ' Same order of steps as the parameterless constructor, but the caller picks the language
        ' used by every warning, confirmation and blind caption.
        mintOsLanguage = intOsLanguage
        ' InitializeComponent() 呼び出しの後で初期化を追加します。
        Call InitControl()
    End Sub

    ''' <summary>コントロールの初期化処理</summary>
    ''' <remarks></remarks>
    Private Sub InitControl()
        '--------------------------------------------------------------------------------
        ' ComboBoxインスタンス
        '--------------------------------------------------------------------------------
        ReDim mcboValue(3)
        ' mcboValue(n) holds combo n+1. Members that take an index go through this array, while
        ' the parameterless members use cboValue1 directly, so index 0 and the parameterless forms
        ' act on the same combo box.
        mcboValue(0) = cboValue1
        mcboValue(1) = cboValue2
        mcboValue(2) = cboValue3
        mcboValue(3) = cboValue4

        '--------------------------------------------------------------------------------
        ' Labelインスタンス
        '--------------------------------------------------------------------------------
        ReDim mlblUnit(3)
        ' Unit labels 1 to 4 belong to combos 1 to 4 in the stacked combo layout. They start
        ' hidden, and SetComboLocation shows only as many as ComboCount asks for. The single
        ' lblUnit used by the numeric, label and text layouts is a separate control.
        mlblUnit(0) = lblUnit1
        mlblUnit(1) = lblUnit2
        mlblUnit(2) = lblUnit3
        mlblUnit(3) = lblUnit4
        For ii As Integer = 0 To mlblUnit.Length - 1
            mlblUnit(ii).Visible = False
        Next

        '--------------------------------------------------------------------------------
        ' イベントの登録
        '--------------------------------------------------------------------------------
        For ii As Integer = 0 To mcboValue.Length - 1
            ' One shared handler serves all four combos. It works out which combo fired from the
            ' control's name, so the combos must keep names that end in a single digit placed
            ' after the last letter e.
            AddHandler mcboValue(ii).SelectedIndexChanged, AddressOf mcboValue_SelectedIndexChanged
        Next

        ' Command starts empty. The control only stores and returns it and never acts on it.
        mstrCommand = String.Empty
        'TextChangingイベント中にイベント処理専用
        mintLimitChange = 0
        ' With mintLimitMessage at 0, limit changes stay silent until a caller sets LimitMessage
        ' to 1. With mintChgMsg at 0, the select box can be unchecked without the confirmation
        ' dialog.
        mintLimitMessage = 0
        mintChgMsg = 0
        ' mblnControlVisible starts as the Visible value the control has at construction. After
        ' that, ControlVisible only records a flag and never changes Visible itself.
        mblnControlVisible = Visible
        ' UseVisualStyleBackColor makes the unchecked select box draw in the themed colour. The
        ' checked handler and SendStatus replace that look by setting BackColor.
        chkSelect.UseVisualStyleBackColor = True
    End Sub

    ''' <summary>
    ''' Changing the language affects dialogs shown later and the next blind caption change.
    ''' Captions that are already on screen are not rewritten.
    ''' </summary>
    Public Property OsLangeage() As OS_LANGUAGE

        Get
            Return mintOsLanguage
        End Get
        Set(ByVal intOsLanguage As OS_LANGUAGE)
            mintOsLanguage = intOsLanguage
        End Set
    End Property

    Private mstrCommand As String
    ''' <summary>Command Name</summary>
    ''' <value>String</value>
    ''' <returns>String</returns>
    ''' <remarks></remarks>
    Public Property Command() As String
        Get
            Return mstrCommand
        End Get
        Set(ByVal strCmd As String)
            mstrCommand = strCmd
        End Set
    End Property
    ''' <summary>Title</summary>
    ''' <value>String</value>
    ''' <returns>String</returns>
    ''' <remarks></remarks>
    Public Property CaptionTitle() As String
        Get
            Return Me.lblTitle.Text
        End Get
        Set(ByVal strTitle As String)
            Me.lblTitle.Text = strTitle
        End Set
    End Property
    ''' <summary>Select Checkboxの名称</summary>
    ''' <value>String</value>
    ''' <returns>String</returns>
    ''' <remarks></remarks>
    Public Property CaptionButton() As String
        Get
            ' Besides being the check box label, this caption names the item in the warnings
            ' raised by the combo setters, SetNumericValue and the numeric key and focus checks.
            Return Me.chkSelect.Text
        End Get
        Set(ByVal strButton As String)
            Me.chkSelect.Text = strButton
        End Set
    End Property
    ''' <summary>Select Checkboxの位置(横)</summary>
    ''' <value>Integer</value>
    ''' <returns>Integer</returns>
    ''' <remarks></remarks>
    Public Property LocationButtion() As Integer
        Get
            Return Me.chkSelect.Location.X
        End Get
        Set(ByVal intLocation_X As Integer)
            ' Moving the select box also sets the title width to the new X, so the title ends
            ' where the check box begins, and then re-runs the full layout. Example: 120 puts the
            ' check box at X 120 and makes the title 120 wide before the editors are placed to its
            ' right.
            Dim udtLoca As New Point
            udtLoca = Me.chkSelect.Location
            udtLoca.X = intLocation_X
            Me.chkSelect.Location = udtLoca
            lblTitle.Width = intLocation_X
            Call SetContorlLocation()
        End Set
    End Property
    ''' <summary>ComboBoxの個数</summary>
    ''' <value>Integer</value>
    ''' <returns>Integer</returns>
    ''' <remarks></remarks>
    Public Property ComboCount() As Integer
        Get
            Return mintComboCount
        End Get
        Set(ByVal intComboCount As Integer)
            ' A count of 0 is only stored; any positive count re-lays the combos at once.
            ' SetComboLocation uses the count to index mcboValue and mlblUnit, which hold four
            ' entries each, so counts from 1 to 4 are the working range.
            mintComboCount = intComboCount
            If mintComboCount > 0 Then
                Call SetComboLocation()
            End If
        End Set
    End Property
    ''' <summary>Leftに設定されるComboboxに格納している全情報</summary>
    ''' <remarks></remarks>
    Public Property ComboValue() As String()
        Get
            Dim ii As Integer
            ' Copies cboValue1's items into a new array sized to the item count, so an empty combo
            ' yields an empty array.
            Dim strString(Me.cboValue1.Items.Count - 1) As String
            For ii = 0 To strString.Length - 1
                strString(ii) = Me.cboValue1.Items(ii)
            Next ii
            Return strString
        End Get
        Set(ByVal strComboValue() As String)
            ' Replaces the whole list, which also drops the current selection, then refreshes the
            ' drop-down width once for the new list.
            Me.cboValue1.Items.Clear()
            For ii As Integer = 0 To strComboValue.Length - 1
                Me.cboValue1.Items.Add(strComboValue(ii))
            Next ii
            '有効な幅を自動計算し、DropDownWidthを設定する
            ComboBoxAutoDropDownWidth(cboValue1)
        End Set
    End Property
    ''' <summary>ComboBoxに格納している全情報</summary>
    ''' <value>String</value>
    ''' <returns>String</returns>
    ''' <param name="intIdx">ComboBox Index</param>
    ''' <remarks></remarks>
    Public Property ComboValue(ByVal intIdx As Integer) As String()
        Get
            Dim ii As Integer
            ' Same copy as the parameterless form, but for mcboValue(intIdx), so intIdx must be
            ' from 0 to 3.
            Dim strString(mcboValue(intIdx).Items.Count - 1) As String
            For ii = 0 To strString.Length - 1
                strString(ii) = mcboValue(intIdx).Items(ii)
            Next ii
            Return strString
        End Get
        Set(ByVal strComboValue() As String)
            ' Replaces the items of mcboValue(intIdx) only; the other combos keep their lists.
            mcboValue(intIdx).Items.Clear()
            For ii As Integer = 0 To strComboValue.Length - 1
                mcboValue(intIdx).Items.Add(strComboValue(ii))
            Next ii
            '有効な幅を自動計算し、DropDownWidthを設定する
            ComboBoxAutoDropDownWidth(mcboValue(intIdx))
        End Set
    End Property
    ''' <summary>設定項目の種類</summary>
    ''' <value>Integer</value>
    ''' <returns>Integer</returns>
    ''' <remarks>0:NumericUpDown, 1:ComboBox, 2:Label, 3:Textbox</remarks>
    Public Property ItemType() As Integer
        Get
            Return mintItemType
        End Get
        Set(ByVal intItemType As Integer)
            ' The setter only stores the kind and switches visibility and tab stops. Positions and
            ' widths follow at the next SetContorlLocation, which runs on resize or when
            ' LocationButtion is set.
            mintItemType = intItemType
            ' Every editor loses its tab stop first, so only the one made visible below can be
            ' reached with the Tab key.
            Me.nudValue.TabStop = False
            Me.cboValue1.TabStop = False
            Me.cboValue2.TabStop = False
            Me.cboValue3.TabStop = False
            Me.cboValue4.TabStop = False
            Me.lblValue.TabStop = False
            Me.txtValue.TabStop = False
            Select Case mintItemType
                Case INP_IF.NUMERIC
                    ' Each branch moves the chosen editor to Y 0 before showing it.
                    ' SetContorlLocation later centres it vertically within the row.
                    Dim tmpPoint As Point = Me.nudValue.Location
                    tmpPoint.Y = 0
                    Me.nudValue.Location = tmpPoint
                    Me.nudValue.Visible = True
                    Me.cboValue1.Visible = False
                    Me.lblValue.Visible = False
                    Me.txtValue.Visible = False
                    Me.nudValue.TabStop = True
                Case INP_IF.COMBO
                    ' Choosing the combo kind with no count set forces one combo, which keeps
                    ' SetComboLocation's division by the count from using zero. Only cboValue1 is
                    ' shown here; combos 2 to 4 appear through SetComboLocation.
                    If mintComboCount = 0 Then mintComboCount = 1
                    Dim tmpPoint As Point = Me.cboValue1.Location
                    tmpPoint.Y = 0
                    Me.cboValue1.Location = tmpPoint
                    Me.nudValue.Visible = False
                    Me.cboValue1.Visible = True
                    Me.lblValue.Visible = False
                    Me.txtValue.Visible = False
                    Me.cboValue1.TabStop = True
                Case INP_IF.LABEL
                    Dim tmpPoint As Point = Me.lblValue.Location
                    tmpPoint.Y = 0
                    Me.lblValue.Location = tmpPoint
                    Me.nudValue.Visible = False
                    Me.cboValue1.Visible = False
                    Me.lblValue.Visible = True
                    Me.txtValue.Visible = False
                    Me.lblValue.TabStop = True
                Case INP_IF.TEXT
                    Dim tmpPoint As Point = Me.txtValue.Location
                    tmpPoint.Y = 0
                    Me.txtValue.Location = tmpPoint
                    Me.nudValue.Visible = False
                    Me.cboValue1.Visible = False
                    Me.lblValue.Visible = False
                    Me.txtValue.Visible = True
                    Me.txtValue.TabStop = True
                ' An unknown kind hides every editor and leaves only the title, the two check
                ' boxes and the help button.
                Case Else
                    Me.nudValue.Visible = False
                    Me.cboValue1.Visible = False
                    Me.lblValue.Visible = False
                    Me.txtValue.Visible = False
            End Select
        End Set
    End Property
    ''' <summary>ComboBoxの位置</summary>
    ''' <value>Integer</value>
    ''' <returns>Integer</returns>
    ''' <remarks>
    '''  0:Combobox間を間隔を空けて配置 ※Default
    '''  1:Combobox/[単位]×nセットを上から順に配置(Labelの高さに応じて間隔を広げる
    ''' </remarks>
    Public Property ComboPosition() As Integer
        Get
            ' Storing the position does not re-lay the controls. Set it before ComboCount, or
            ' before a resize, so SetComboLocation picks it up.
            Return mintComboPosition
        End Get
        Set(ByVal intComboPosition As Integer)
            mintComboPosition = intComboPosition
        End Set
    End Property
    ''' <summary>ComboBoxに格納している数値部分(SelectedIndex)</summary>
    ''' <value>Integer</value>
    ''' <returns>Integer</returns>
    ''' <param name="intIdx">ComboBox Index</param>
    ''' <remarks>ComboBoxに格納している数値部分(SelectedIndex)</remarks>
    Public Property IsComboValue(ByVal intIdx As Integer) As Integer
        Get
            Dim strVal As String
            ' Returns the number before the first colon of the shown text; for example '12:High'
            ' gives 12. A prefix that is not numeric, or empty text, gives -1. The text is
            ' expected to contain a colon.
            If mcboValue(intIdx).Text.Equals(String.Empty) = False Then
                strVal = mcboValue(intIdx).Text.Substring(0, mcboValue(intIdx).Text.IndexOf(":"))
                If IsNumeric(strVal) = True Then
                    Return CInt(strVal)
                Else
                    Return -1
                End If
            Else
                Return -1
            End If
        End Get
        Set(ByVal intValue As Integer)
            Dim ii As Integer
            Dim intSelIdx As Integer = -1

            ' Scans the items in order and selects the first one whose prefix equals intValue. For
            ' example, 2 against '1:A' and '2:B' selects index 1; empty items and items with a
            ' non-numeric prefix are skipped.
            If mcboValue(intIdx).Items.Count > 0 Then
                For ii = 0 To mcboValue(intIdx).Items.Count - 1
                    '空白でない場合
                    If mcboValue(intIdx).Items(ii).Equals(String.Empty) = False Then
                        Dim strVal As String = mcboValue(intIdx).Items(ii).Substring(0, mcboValue(intIdx).Items(ii).IndexOf(":"))
                        If IsNumeric(strVal) = True Then
                            If intValue = CInt(strVal) Then
                                mcboValue(intIdx).SelectedIndex = ii
                                intSelIdx = ii
                                Exit For
                            Else
                                intSelIdx = -1
                            End If
                        Else
                            intSelIdx = -1
                        End If
                    Else
                        intSelIdx = -1
                    End If
                Next ii
                ' When nothing matches, the user sees a warning that names the select caption, and
                ' the first item is selected instead. A combo that has items therefore never ends
                ' this setter with no selection.
                If intSelIdx < 0 Then
                    Dim strMsg As String
                    Dim strTitle As String
                    If mintOsLanguage = OS_LANGUAGE.LANG_JAPANESE Then
                        strMsg = "不正な値が設定されました。" & vbCrLf & "識別子=" & Me.chkSelect.Text
                        strTitle = "設定エラー"
                    Else
                        strMsg = "Data is incorrect." & vbCrLf & "identifier = " & Me.chkSelect.Text
                        strTitle = "Error"
                    End If
                    MessageBox.Show(strMsg, strTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    intSelIdx = 0
                End If
                mcboValue(intIdx).SelectedIndex = intSelIdx
            End If
        End Set
    End Property

    ''' <summary>Leftに設定されるComboboxに格納している数値部分(SelectedIndex)</summary>
    ''' <value>Integer</value>
    ''' <returns>Integer</returns>
    ''' <remarks></remarks>
    Public Property IsComboValue() As Integer
        Get
            Dim strVal As String
            ' Same parsing as the indexed getter, applied to cboValue1.
            If Me.cboValue1.Text.Equals(String.Empty) = False Then
                strVal = Me.cboValue1.Text.Substring(0, Me.cboValue1.Text.IndexOf(":"))
                If IsNumeric(strVal) = True Then
                    Return CInt(strVal)
                Else
                    Return -1
                End If
            Else
                Return -1
            End If
        End Get
        Set(ByVal intValue As Integer)
            Dim ii As Integer
            Dim intSelIdx As Integer = -1

            ' Same search as the indexed setter, but a match only records the index, and the
            ' selection is applied once after the loop ends.
            If Me.cboValue1.Items.Count > 0 Then
                For ii = 0 To Me.cboValue1.Items.Count - 1
                    '空白でない場合
                    If Me.cboValue1.Items(ii).Equals(String.Empty) = False Then
                        Dim strVal As String = Me.cboValue1.Items(ii).Substring(0, Me.cboValue1.Items(ii).IndexOf(":"))
                        If IsNumeric(strVal) = True Then
                            If intValue = CInt(strVal) Then
                                intSelIdx = ii
                                Exit For
                            Else
                                intSelIdx = -1
                            End If
                        Else
                            intSelIdx = -1
                        End If
                    Else
                        intSelIdx = -1
                    End If
                Next ii
                If intSelIdx < 0 Then
                    Dim strMsg As String
                    Dim strTitle As String
                    If mintOsLanguage = OS_LANGUAGE.LANG_JAPANESE Then
                        strMsg = "不正な値が設定されました。" & vbCrLf & "識別子=" & Me.chkSelect.Text
                        strTitle = "設定エラー"
                    Else
                        strMsg = "Data is incorrect." & vbCrLf & "identifier = " & Me.chkSelect.Text
                        strTitle = "Error"
                    End If
                    MessageBox.Show(strMsg, strTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    intSelIdx = 0
                End If
                Me.cboValue1.SelectedIndex = intSelIdx
            End If
        End Set
    End Property

    ''' <summary>[0]に設定されるComboboxに格納されている数値部分(Single)</summary>
    ''' <value>Integer</value>
    ''' <returns>Single</returns>
    ''' <remarks></remarks>
    Public Property IsComboSingleValue() As Single
        Get
            Dim strVal As String
            ' The prefix is parsed as a Single, so '0.5:Half' gives 0.5. A non-numeric prefix or
            ' empty text gives -1.
            If Me.cboValue1.Text.Equals(String.Empty) = False Then
                strVal = Me.cboValue1.Text.Substring(0, Me.cboValue1.Text.IndexOf(":"))

                If IsNumeric(strVal) = True Then
                    Return CSng(strVal)
                Else
                    Return -1
                End If
            Else
                Return -1
            End If
        End Get
        Set(ByVal sngValue As Single)
            Dim ii As Integer
            Dim intSelIdx As Integer = -1

            If Me.cboValue1.Items.Count > 0 Then
                For ii = 0 To Me.cboValue1.Items.Count - 1
                    '空白でない場合
                    If Me.cboValue1.Items(ii).Equals(String.Empty) = False Then
                        Dim strVal As String = Me.cboValue1.Items(ii).Substring(0, Me.cboValue1.Items(ii).IndexOf(":"))
                        If IsNumeric(strVal) = True Then
                            ' The match compares Single values exactly, after parsing. For
                            ' example, the prefixes '0.50' and '0.5' both match 0.5 because they
                            ' parse to the same Single.
                            If sngValue = CSng(strVal) Then
                                intSelIdx = ii
                                Exit For
                            Else
                                intSelIdx = -1
                            End If
                        Else
                            intSelIdx = -1
                        End If
                    Else
                        intSelIdx = -1
                    End If
                Next ii
                Dim strMsg As String
                Dim strTitle As String
                strMsg = String.Empty
                strTitle = String.Empty
                If intSelIdx < 0 Then
                    If mintOsLanguage = OS_LANGUAGE.LANG_JAPANESE Then
                        strMsg = "不正な値が設定されました。" & vbCrLf & "識別子=" & Me.chkSelect.Text
                        strTitle = "設定エラー"
                    Else
                        strMsg = "Data is incorrect." & vbCrLf & "identifier = " & Me.chkSelect.Text
                        strTitle = "Error"
                    End If
                    MessageBox.Show(strMsg, strTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    intSelIdx = 0
                End If
                Me.cboValue1.SelectedIndex = intSelIdx
            End If
        End Set
    End Property

    ''' <summary>Leftに設定されるComboboxに格納している全情報</summary>
    ''' <value>String</value>
    ''' <returns>String</returns>
    ''' <param name="intIdx">ComboBox Index</param>
    ''' <remarks></remarks>
    Public Property IsComboValueAllString(ByVal intIdx As Integer) As String
        Get
            ' Returns the full item text, both the code and the label, or an empty string when
            ' nothing is shown.
            If mcboValue(intIdx).Text.Equals(String.Empty) = False Then
                Return mcboValue(intIdx).Text
            Else
                Return String.Empty
            End If
        End Get
        Set(ByVal strValue As String)
            Dim ii As Integer
            Dim intSelIdx As Integer = -1
            ' Matches the whole item text exactly. Unlike the other setters, a miss shows no
            ' warning: the selection is cleared by setting SelectedIndex to -1, and an empty combo
            ' also ends at -1.
            For ii = 0 To mcboValue(intIdx).Items.Count - 1
                '空白でない場合
                If mcboValue(intIdx).Items(ii).Equals(String.Empty) = False Then
                    Dim strText As String
                    strText = mcboValue(intIdx).Items(ii)
                    If strValue = strText Then
                        intSelIdx = ii
                        Exit For
                    Else
                        intSelIdx = -1
                    End If
                Else
                    intSelIdx = -1
                End If
            Next ii
            mcboValue(intIdx).SelectedIndex = intSelIdx
        End Set
    End Property

    ''' <summary>Leftに設定されるComboboxに格納している数値部分(インデックス)</summary>
    ''' <value>String</value>
    ''' <returns>String</returns>
    ''' <param name="intIdx">ComboBox Index</param>
    ''' <remarks></remarks>
    Public Property IsComboValueString(ByVal intIdx As Integer) As String
        Get
            ' Returns the prefix as text, with no numeric check, so '0A:X' gives '0A'. Empty shown
            ' text gives an empty string.
            If mcboValue(intIdx).Text.Equals(String.Empty) = False Then
                Return mcboValue(intIdx).Text.Substring(0, mcboValue(intIdx).Text.IndexOf(":"))
            Else
                Return String.Empty
            End If
        End Get
        Set(ByVal strValue As String)
            Dim ii As Integer
            Dim intSelIdx As Integer = -1

            If mcboValue(intIdx).Items.Count > 0 Then
                For ii = 0 To mcboValue(intIdx).Items.Count - 1
                    '空白でない場合
                    If mcboValue(intIdx).Items(ii).Equals(String.Empty) = False Then
                        ' The prefixes are compared as text, not as numbers, so '1' does not match
                        ' an item that starts with '01:'.
                        Dim strText As String = mcboValue(intIdx).Items(ii).Substring(0, mcboValue(intIdx).Items(ii).IndexOf(":"))
                        If strValue = strText Then
                            intSelIdx = ii
                            Exit For
                        Else
                            intSelIdx = -1
                        End If
                    Else
                        intSelIdx = -1
                    End If
                Next ii
                Dim strMsg, strTitle As String
                strMsg = String.Empty
                strTitle = String.Empty
                If intSelIdx < 0 Then
                    If mintOsLanguage = OS_LANGUAGE.LANG_JAPANESE Then
                        strMsg = "不正な値が設定されました。" & vbCrLf & "識別子=" & Me.chkSelect.Text
                        strTitle = "設定エラー"
                    Else
                        strMsg = "Data is incorrect." & vbCrLf & "identifier = " & Me.chkSelect.Text
                        strTitle = "Error"
                    End If
                    MessageBox.Show(strMsg, strTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    intSelIdx = 0
                End If
                mcboValue(intIdx).SelectedIndex = intSelIdx
            End If
        End Set
    End Property

    ''' <summary>Leftに設定されるComboboxに格納している数値部分(インデックス)</summary>
    ''' <value>String</value>
    ''' <returns>String</returns>
    ''' <remarks></remarks>
    Public Property IsComboValueString() As String
        Get
            If Me.cboValue1.Text.Equals(String.Empty) = False Then
                Return Me.cboValue1.Text.Substring(0, Me.cboValue1.Text.IndexOf(":"))
            Else
                Return -1
            End If
        End Get
        Set(ByVal strVal As String)
            Dim ii As Integer
            Dim intSelIdx As Integer = -1

            ' Matches cboValue1 items by their text prefix. A miss shows the warning and falls
            ' back to the first item.
            If Me.cboValue1.Items.Count > 0 Then
                For ii = 0 To Me.cboValue1.Items.Count - 1
                    '空白でない場合
                    If Me.cboValue1.Items(ii).Equals(String.Empty) = False Then
                        Dim strText As String = Me.cboValue1.Items(ii).Substring(0, Me.cboValue1.Items(ii).IndexOf(":"))
                        If strVal = strText Then
                            intSelIdx = ii
                            Exit For
                        Else
                            intSelIdx = -1
                        End If
                    Else
                        intSelIdx = -1
                    End If
                Next ii
                Dim strMsg, strTitle As String
                strMsg = String.Empty
                strTitle = String.Empty
                If intSelIdx < 0 Then
                    If mintOsLanguage = OS_LANGUAGE.LANG_JAPANESE Then
                        strMsg = "不正な値が設定されました。" & vbCrLf & "識別子=" & Me.chkSelect.Text
                        strTitle = "設定エラー"
                    Else
                        strMsg = "Data is incorrect." & vbCrLf & "identifier = " & Me.chkSelect.Text
                        strTitle = "Error"
                    End If
                    MessageBox.Show(strMsg, strTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    intSelIdx = 0
                End If
                Me.cboValue1.SelectedIndex = intSelIdx
            End If
        End Set
    End Property

    ''' <summary>Leftに設定されるComboboxに格納している数値部分(インデックス)</summary>
    ''' <value>String</value>
    ''' <returns>String</returns>
    ''' <remarks></remarks>
    Public Property IsComboText() As String
        Get
            If Me.cboValue1.Text.Equals(String.Empty) = False Then
                Return Me.cboValue1.Text
            Else
                Return -1
            End If
        End Get
        Set(ByVal strVal As String)
            Dim ii As Integer
            Dim intSelIdx As Integer = -1
            ' Matches whole item texts in cboValue1, with the same fallback as the prefix setters:
            ' a warning, then the first item selected.
            If Me.cboValue1.Items.Count > 0 Then
                For ii = 0 To Me.cboValue1.Items.Count - 1
                    '空白でない場合
                    If Me.cboValue1.Items(ii).Equals(String.Empty) = False Then
                        Dim strText As String
                        strText = Me.cboValue1.Items(ii)
                        If strVal = strText Then
                            intSelIdx = ii
                            Exit For
                        Else
                            intSelIdx = -1
                        End If
                    Else
                        intSelIdx = -1
                    End If
                Next ii
                Dim strMsg, strTitle As String
                strMsg = String.Empty
                strTitle = String.Empty
                If intSelIdx < 0 Then
                    If mintOsLanguage = OS_LANGUAGE.LANG_JAPANESE Then
                        strMsg = "不正な値が設定されました。" & vbCrLf & "識別子=" & Me.chkSelect.Text
                        strTitle = "設定エラー"
                    Else
                        strMsg = "Data is incorrect." & vbCrLf & "identifier = " & Me.chkSelect.Text
                        strTitle = "Error"
                    End If
                    MessageBox.Show(strMsg, strTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    intSelIdx = 0
                End If
                Me.cboValue1.SelectedIndex = intSelIdx
            End If
        End Set
    End Property

    ''' <summary>ComboBoxのSelectedIndex</summary>
    ''' <value>Integer</value>
    ''' <returns>Integer</returns>
    ''' <param name="intIdx">ComboBox Index</param>
    ''' <remarks></remarks>
    Public Property IsComboSelectedIndex(ByVal intIdx As Integer) As Integer
        Get
            Return mcboValue(intIdx).SelectedIndex
        End Get
        Set(ByVal intValue As Integer)
            ' An index outside the item range makes ComboBox throw; that exception is caught and
            ' index 0 is used instead, so 5 on a three-item combo selects item 0. The value -1 is
            ' accepted and clears the selection. A combo with no items is left untouched.
            If mcboValue(intIdx).Items.Count > 0 Then
                Try
                    mcboValue(intIdx).SelectedIndex = intValue
                Catch ex As ArgumentOutOfRangeException
                    mcboValue(intIdx).SelectedIndex = 0
                End Try
            End If
        End Set
    End Property

    ''' <summary>Leftに設定されるComboboxのSelectedIndex</summary>
    ''' <value>Integer</value>
    ''' <returns>Integer</returns>
    ''' <remarks></remarks>
    Public Property IsComboSelectedIndex() As Integer
        Get
            Return Me.cboValue1.SelectedIndex
        End Get
        Set(ByVal intValue As Integer)
            If Me.cboValue1.Items.Count > 0 Then
                Try
                    Me.cboValue1.SelectedIndex = intValue
                Catch ex As ArgumentOutOfRangeException
                    Me.cboValue1.SelectedIndex = 0
                End Try
            End If
        End Set
    End Property

    ''' <summary>数値部分の設定・取得</summary>
    ''' <value>Decimal</value>
    ''' <returns>Decimal</returns>
    ''' <remarks>※UpDown値変更の場合と区別がつかないため注意が必要</remarks>
    Public Property IsNumericValue() As Decimal
        Get
            Return Me.nudValue.Value
        End Get
        Set(ByVal decValue As Decimal)
            ' The current limits are saved first. The range is then widened to -99999 to 99999 so
            ' the assignment is accepted, and the saved limits are restored through LimitParam,
            ' which pulls the value back into range. Example: limits 0 to 10 and input 15 end at
            ' 10, and the upper-limit message appears when LimitMessage is 1.
            Dim udtLimit As LIMIT_PARAM = Me.LimitParam
            Me.nudValue.Maximum = 99999
            Me.nudValue.Minimum = -99999
            Me.nudValue.Value = decValue
            Me.LimitParam = udtLimit
        End Set
    End Property
    ''' <summary>数値部分を表示桁数と同じ桁数で表示するよう設定</summary>
    ''' <param name="decValue">設定する数値</param>
    ''' <param name="udtLimit">制限値</param>
    ''' <returns>設定した数値：</returns>
    ''' <remarks></remarks>
    Public Function SetNumericValue(ByVal decValue As Decimal, ByVal udtLimit As LIMIT_PARAM) As Decimal
        ' The value is written under the wide range first, so it is accepted before the new limits
        ' are checked. A value beyond -99999 to 99999 is still rejected by NumericUpDown.
        With Me.nudValue
            '----- 念のためMaximum値は最大に -----
            .Maximum = 99999
            .Minimum = -99999
            .Value = decValue
        End With
        Dim strTitle As String
        Dim strMsg As New System.Text.StringBuilder

        strTitle = "設定値エラー"
        If mintOsLanguage <> OS_LANGUAGE.LANG_JAPANESE Then
            strTitle = "Parameter Error"
        End If
        ' A value outside the new limits is clamped, and one line is added to the message for each
        ' bound crossed. Example: min 0, max 50 and input 70 becomes 50, with the upper-limit line
        ' followed by the consistency line.
        If decValue < udtLimit.decMin Then
            decValue = udtLimit.decMin
            If mintOsLanguage = OS_LANGUAGE.LANG_JAPANESE Then
                strMsg.AppendLine(Me.CaptionButton & "の下限値より小さい値を設定しています。")
            Else
                strMsg.AppendLine("Value smaller than the lower limit value of the " & Me.CaptionButton & " is being set.")
            End If
        End If
        If decValue > udtLimit.decMax Then
            decValue = udtLimit.decMax
            If mintOsLanguage = OS_LANGUAGE.LANG_JAPANESE Then
                strMsg.AppendLine(Me.CaptionButton & "の上限値より大きい値を設定しています。")
            Else
                strMsg.AppendLine("Value larger than the upper limit value of the " & Me.CaptionButton & " is being set.")
            End If
        End If
        ' The dialog appears only when a clamp happened. The returned value tells the caller what
        ' was actually stored.
        If strMsg.Length > 0 Then
            If mintOsLanguage = OS_LANGUAGE.LANG_JAPANESE Then
                strMsg.AppendLine("製品とローダソフトの整合性が取れていない可能性があります。")
            Else
                strMsg.AppendLine("There is a possibility that the cosistency between the product and the loader software is not being taken.")
            End If
            MessageBox.Show(strMsg.ToString, strTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End If
        ' The new limits are applied also after a warning; decValue is already clamped into them.
        Me.nudValue.Maximum = udtLimit.decMax
        Me.nudValue.Minimum = udtLimit.decMin
        Me.nudValue.Increment = udtLimit.decIncriment
        ' DecimalPlaces changes only how the value is displayed. Increment sets the arrow step,
        ' and an Increment of exactly 100 also turns on the 0-or-100 snapping in the key and focus
        ' handlers.
        Me.nudValue.DecimalPlaces = udtLimit.intDecimalPlaces

        Me.nudValue.Value = decValue
        Return decValue
    End Function
    ''' <summary>Limit変更時のイベント処理用フラグ</summary>
    ''' <value>Integer</value>
    ''' <returns>Integer</returns>
    ''' <remarks>
    ''' <para>0:変更中</para>
    ''' <para>1:変更完了</para>
    ''' </remarks>
    Public Property LimitMessage() As Integer
        Get
            Return mintLimitMessage
        End Get
        Set(ByVal intLimitMessage As Integer)
            ' Only 1 turns the LimitParam messages on, whatever the remarks above suggest.
            mintLimitMessage = intLimitMessage
        End Set
    End Property
    ''' <summary>Valueに表示されるテキスト部分の設定、取得</summary>
    ''' <value>String</value>
    ''' <returns>String</returns>
    ''' <remarks>※Textbox変更の場合と区別がつかないため注意が必要</remarks>
    Public Property IsLabelValue() As String
        Get
            Return Me.lblValue.Text
        End Get
        Set(ByVal strValue As String)
            Me.lblValue.Text = strValue
        End Set
    End Property

    ''' <summary>Valueに表示されるテキスト部分の設定、取得</summary>
    ''' <value>String</value>
    ''' <returns>String</returns>
    ''' <remarks></remarks>
    Public Property IsTextValue() As String
        Get
            Return Me.txtValue.Text
        End Get
        Set(ByVal strValue As String)
            Me.txtValue.Text = strValue
        End Set
    End Property

    ''' <summary>テキストボックスに入力できる文字数</summary>
    ''' <value>Integer</value>
    ''' <returns>Integer</returns>
    ''' <remarks></remarks>
    Public Property TextLength() As Integer
        Get
            Return Me.txtValue.MaxLength
        End Get
        Set(ByVal intLength As Integer)
            ' MaxLength limits only what the user types. Text assigned through IsTextValue is not
            ' cut to this length.
            Me.txtValue.MaxLength = intLength
        End Set
    End Property

    ''' <summary>チェックボックスの選択状態の設定、取得</summary>
    ''' <value>Boolean</value>
    ''' <returns>Boolean</returns>
    ''' <remarks></remarks>
    Public Property IsSelectChecked() As Boolean
        Get
            Return Me.chkSelect.Checked
        End Get
        Set(ByVal booSelectChecked As Boolean)
            ' Setting this fires chkSelect_CheckedChanged when the state changes. Unchecking while
            ' ChangeMessage is 1 can therefore show the confirmation, and the box may stay
            ' checked.
            Me.chkSelect.Checked = booSelectChecked
        End Set
    End Property

    ''' <summary>ブラインドチェックボックスの選択状態の設定、取得</summary>
    ''' <value>Boolean</value>
    ''' <returns>Boolean</returns>
    ''' <remarks></remarks>
    Public Property IsBlindChecked() As Boolean
        Get
            Return Me.chkBlind.Checked
        End Get
        Set(ByVal blnBlindChecked As Boolean)
            ' A change runs chkBlind_CheckedChanged, which rewrites the blind caption and raises
            ' OnBlindCheckdChanged.
            Me.chkBlind.Checked = blnBlindChecked
        End Set
    End Property

    ''' <summary>Numeric部分の情報の設定、取得</summary>
    ''' <value>NotWheelNumericUpDown</value>
    ''' <returns>NotWheelNumericUpDown</returns>
    ''' <remarks></remarks>
    Public Property NumericInfo() As NotWheelNumericUpDown
        Get
            ' The getter hands out the live control. Callers can change its limits directly
            ' through it, which skips the messages from LimitParam and SetNumericValue.
            Return Me.nudValue
        End Get
        Set(ByVal udtInfo As NotWheelNumericUpDown)
            Me.nudValue = udtInfo
        End Set
    End Property

    ''' <summary>Numeric部分の制限値の設定、取得</summary>
    ''' <value>LIMIT_PARAM</value>
    ''' <returns>LIMIT_PARAM</returns>
    ''' <remarks>Maximum値とMinimum値、Incriment値</remarks>
    Public Property LimitParam() As LIMIT_PARAM
        Get
            ' Reads the editor's current settings back into a LIMIT_PARAM, which lets
            ' IsNumericValue save the limits and put them back.
            Dim udtLimit As LIMIT_PARAM
            With udtLimit
                .decMax = Me.nudValue.Maximum
                .decMin = Me.nudValue.Minimum
                .decIncriment = Me.nudValue.Increment
                .intDecimalPlaces = Me.nudValue.DecimalPlaces
            End With
            Return udtLimit
        End Get
        Set(ByVal udtLimit As LIMIT_PARAM)
            Dim decBeforeValue As Decimal

            ' The value is read before the limits change, because NumericUpDown pulls Value inside
            ' a new Minimum or Maximum. Comparing afterwards shows whether such a pull happened.
            decBeforeValue = Me.nudValue.Value
            Me.nudValue.Maximum = udtLimit.decMax
            Me.nudValue.Minimum = udtLimit.decMin
            Me.nudValue.Increment = udtLimit.decIncriment
            Me.nudValue.DecimalPlaces = udtLimit.intDecimalPlaces
            If mintLimitMessage = 1 Then
                If Me.nudValue.Value <> decBeforeValue Then
                    Dim strTitle As String
                    Dim strMsg As String
                    ' A changed value that now equals a bound is reported as having crossed it.
                    ' Example: value 80 with a new maximum of 50 becomes 50 and the upper message
                    ' shows. Minimum is tested first, so a range with equal bounds reports the
                    ' lower one.
                    If Me.nudValue.Minimum = Me.nudValue.Value Then
                        If mintOsLanguage = OS_LANGUAGE.LANG_JAPANESE Then
                            strMsg = Me.chkSelect.Text & "の範囲が下限" & CStr(Me.nudValue.Minimum) & "を超えました。"
                            strTitle = "編集"
                        Else
                            strMsg = "The range of the " & Me.chkSelect.Text & " had exceeded the lower " & CStr(Me.nudValue.Minimum) & " limit."
                            strTitle = "Edit"
                        End If
                        MessageBox.Show(strMsg, strTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    ElseIf Me.nudValue.Maximum = Me.nudValue.Value Then
                        If mintOsLanguage = OS_LANGUAGE.LANG_JAPANESE Then
                            strMsg = Me.chkSelect.Text & "の範囲が上限" & CStr(Me.nudValue.Maximum) & "を超えました。"
                            strTitle = "編集"
                        Else
                            strMsg = "The range of the " & Me.chkSelect.Text & " had exceeded the upper " & CStr(Me.nudValue.Maximum) & " limit."
                            strTitle = "Edit"
                        End If
                        MessageBox.Show(strMsg, strTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    End If
                End If
            End If
        End Set
    End Property

    ''' <summary>SetValueのNumeric部分、Combobox部分の活性化、非活性化</summary>
    ''' <value>Boolean</value>
    ''' <returns>Boolean</returns>
    ''' <remarks></remarks>
    Public Property SetValueEnabled() As Boolean
        Get
            ' The getter reports only the numeric editor's state, although the setter also drives
            ' all four combos.
            Return Me.nudValue.Enabled
        End Get
        Set(ByVal booSetValueEnabled As Boolean)
            ' During a key lock, the new state goes into the saved slots and the controls stay
            ' disabled; unlocking then applies it. Outside a lock, the numeric editor and all four
            ' combos change at once.
            If mblnKeyLockSaved = True Then
                mblnKeyLockStatus(LOCK_IDX_COMBO1) = booSetValueEnabled
                mblnKeyLockStatus(LOCK_IDX_COMBO2) = booSetValueEnabled
                mblnKeyLockStatus(LOCK_IDX_COMBO3) = booSetValueEnabled
                mblnKeyLockStatus(LOCK_IDX_COMBO4) = booSetValueEnabled
                mblnKeyLockStatus(LOCK_IDX_NUMERIC) = booSetValueEnabled
            Else
                Me.nudValue.Enabled = booSetValueEnabled
                For ii As Integer = 0 To mcboValue.Length - 1
                    mcboValue(ii).Enabled = booSetValueEnabled
                Next ii
            End If
        End Set
    End Property

    ''' <summary>単位</summary>
    ''' <value>String</value>
    ''' <returns>String</returns>
    ''' <remarks></remarks>
    Public Property IsUnit() As String
        Get
            ' This is the single unit label used by the numeric, label and text layouts. The
            ' per-combo labels are reached through IsUnits instead.
            Return Me.lblUnit.Text
        End Get
        Set(ByVal strUnit As String)
            Me.lblUnit.Text = strUnit
        End Set
    End Property

    ''' <summary>単位</summary>
    ''' <value>String</value>
    ''' <returns>String</returns>
    ''' <remarks></remarks>
    Public Property IsUnits() As String()
        Get
            Dim ii As Integer
            Dim strArr(mlblUnit.Length - 1) As String
            For ii = 0 To strArr.Length - 1
                strArr(ii) = mlblUnit(ii).Text
            Next ii
            Return strArr
        End Get
        Set(ByVal strUnit() As String)
            ' Fills the labels from index 0 up to the array's length. A shorter array leaves the
            ' later labels unchanged, and the array may hold at most four entries.
            For ii As Integer = 0 To strUnit.Length - 1
                mlblUnit(ii).Text = strUnit(ii)
            Next ii
        End Set
    End Property

    ''' <summary>ブラインドチェックボックスを見えるようにする</summary>
    ''' <value>Boolean</value>
    ''' <returns>Boolean</returns>
    ''' <remarks></remarks>
    Public Property BlindVisible() As Boolean
        Get
            Return Me.chkBlind.Visible
        End Get
        Set(ByVal booBlindVisible As Boolean)
            ' Hiding the blind box does not move other controls. The layout still keeps its space
            ' and ends the editors at its X position.
            Me.chkBlind.Visible = booBlindVisible
        End Set
    End Property

    ''' <summary>セレクトボタンを見えるようにする</summary>
    ''' <value>Boolean</value>
    ''' <returns>Boolean</returns>
    ''' <remarks></remarks>
    Public Property SelectVisible() As Boolean
        Get
            Return Me.chkSelect.Visible
        End Get
        Set(ByVal blnSelectVisible As Boolean)
            Me.chkSelect.Visible = blnSelectVisible
        End Set
    End Property

    ''' <summary>[?]ボタンを見えるようにする</summary>
    ''' <value>Boolean</value>
    ''' <returns>Boolean</returns>
    ''' <remarks></remarks>
    Public Property HelpVisible() As Boolean
        Get
            Return Me.btnHelp.Visible
        End Get
        Set(ByVal booVisible As Boolean)
            ' The width becomes 0 when the button is hidden, so the next SetContorlLocation puts
            ' the blind box against the right edge instead of leaving room for a hidden button.
            ' Showing the button restores HELP_WIDTH. The layout is not re-run here.
            Me.btnHelp.Visible = booVisible
            If booVisible = True Then
                btnHelp.Width = HELP_WIDTH
            Else
                btnHelp.Width = 0
            End If
        End Set
    End Property

    ''' <summary>セレクトボタンをEnabledを設定する</summary>
    ''' <value>Boolean</value>
    ''' <returns>Boolean</returns>
    ''' <remarks></remarks>
    Public Property SelectEnabled() As Boolean
        Get
            Return Me.chkSelect.Enabled
        End Get
        Set(ByVal blnSelect As Boolean)
            ' Unlike BlindEnabled, this writes to the control directly even during a key lock.
            ' Unlocking then overwrites it with the saved LOCK_IDX_CHECK state.
            Me.chkSelect.Enabled = blnSelect
        End Set
    End Property

    ''' <summary>ブラインドチェックボックスをEnabledを設定する</summary>
    ''' <value>Boolean</value>
    ''' <returns>Boolean</returns>
    ''' <remarks></remarks>
    Public Property BlindEnabled() As Boolean
        Get
            Return Me.chkBlind.Enabled
        End Get
        Set(ByVal blnValue As Boolean)
            ' During a key lock, the value is stored for the unlock to apply, and the blind box
            ' stays disabled until then.
            If mblnKeyLockSaved = True Then
                mblnKeyLockStatus(LOCK_IDX_BLIND) = blnValue
            Else
                Me.chkBlind.Enabled = blnValue
            End If
        End Set
    End Property

    ''' <summary>コントロールの表示フラグ</summary>
    ''' <param name="intCheckd">チェック選択</param>
    ''' <param name="blnValue">設定値：True:表示, False:非表示</param>
    ''' <value>Boolean</value>
    ''' <returns>Boolean</returns>
    ''' <remarks>チェック選択による差1
    ''' <para>0:ControlVisible のみ</para>
    ''' <para>1:ControlVisible と CheckVisible 両方</para>
    ''' </remarks>
    Public Property ControlVisible(Optional ByVal intCheckd As Integer = 0) As Boolean
        Get
            Return mblnControlVisible
        End Get
        Set(ByVal blnValue As Boolean)
            ' Only the flag is stored. With intCheckd at 0 and the value False, the select box is
            ' also unchecked, which can raise OnSelectCheckedChanged and show the confirmation
            ' dialog; any other intCheckd only records the flag.
            mblnControlVisible = blnValue
            If intCheckd = 0 Then
                If blnValue = False Then
                    Me.chkSelect.Checked = False
                End If
            End If
        End Set
    End Property
    ''' <summary>コントロールの表示フラグ</summary>
    ''' <value>SEND_STATUS</value>
    ''' <returns>SEND_STATUS</returns>
    ''' <remarks></remarks>
    Public Property SendStatus() As SEND_STATUS

        Get
            ' The status is read back from the select box colour: red gives N_ST, green or lime
            ' gives P_ST, and anything else, including the yellow of a checked box, gives NORMAL.
            Select Case Me.chkSelect.BackColor
                Case Color.Red
                    Return SEND_STATUS.N_ST
                Case Color.Green
                    Return SEND_STATUS.P_ST
                Case Color.Lime
                    Return SEND_STATUS.P_ST
                Case Else
                    Return SEND_STATUS.NORMAL
            End Select
        End Get
        Set(ByVal booSendStatus As SEND_STATUS)
            ' NORMAL and any other value restore the look that chkSelect_CheckedChanged gives:
            ' yellow when checked, and the system control colour with visual styles when
            ' unchecked.
            Select Case booSendStatus
                Case SEND_STATUS.N_ST
                    Me.chkSelect.BackColor = Color.Red
                Case SEND_STATUS.P_ST
                    Me.chkSelect.BackColor = Color.Lime
                Case Else
                    If Me.chkSelect.Checked = True Then
                        Me.chkSelect.BackColor = Color.Yellow
                    Else
                        Me.chkSelect.BackColor = System.Drawing.SystemColors.Control
                        Me.chkSelect.UseVisualStyleBackColor = True
                    End If
            End Select
        End Set
    End Property
    ''' <summary>キーロックの状態を設定する</summary>
    ''' <value>Boolean</value>
    ''' <remarks>
    ''' <para>※Falseでロック開始</para>
    ''' <para>※Trueでロック解除</para>
    ''' </remarks>
    Public WriteOnly Property KeyLockEnabled() As Boolean
        Set(ByVal value As Boolean)
            ' False starts a lock: each child's Enabled state is saved, then the children are
            ' disabled. True restores the saved states only while a lock is active, so True
            ' without an earlier False does nothing. A second False during a lock saves the
            ' already-disabled states, and the later True restores those.
            If value = False Then
                'ロック開始の場合
                'Enabled状態の保存
                mblnKeyLockSaved = True
                ' If the control itself is disabled, its children report Enabled as False no
                ' matter what their own settings are. It is therefore enabled while the states are
                ' read and disabled again at the end, so the snapshot holds each child's own
                ' value.
                Dim blnSetEnable As Boolean
                blnSetEnable = False

                '自身がdisabledであったならばenabled設定
                '***** 2014/02/18 *****
                If MyBase.Enabled = False Then
                    MyBase.Enabled = True
                    blnSetEnable = True
                End If
                'Select – Case文を最初からobjectをやっておくのもありかもしれませが、
                'コントロール 毎にEnabledのままかDisabledにするべきなのか判断出来る様に
                'Enabled状態を記憶しておく方が良いかと思います。
                '内部コントロールの場合も同様です。
                mblnKeyLockStatus(LOCK_IDX_CHECK) = chkSelect.Enabled
                mblnKeyLockStatus(LOCK_IDX_COMBO1) = cboValue1.Enabled
                mblnKeyLockStatus(LOCK_IDX_COMBO2) = cboValue2.Enabled
                mblnKeyLockStatus(LOCK_IDX_COMBO3) = cboValue3.Enabled
                mblnKeyLockStatus(LOCK_IDX_COMBO4) = cboValue4.Enabled
                mblnKeyLockStatus(LOCK_IDX_BLIND) = chkBlind.Enabled
                ' The help button's state is saved, but the button is neither disabled here nor
                ' restored on unlock, so it keeps working during a lock.
                mblnKeyLockStatus(LOCK_IDX_HELP) = btnHelp.Enabled
                mblnKeyLockStatus(LOCK_IDX_NUMERIC) = nudValue.Enabled
                mblnKeyLockStatus(LOCK_IDX_TEXT) = txtValue.Enabled

                'Disable設定
                chkSelect.Enabled = value
                cboValue1.Enabled = value
                cboValue2.Enabled = value
                cboValue3.Enabled = value
                cboValue4.Enabled = value
                chkBlind.Enabled = value
                nudValue.Enabled = value
                txtValue.Enabled = value

                If blnSetEnable = True Then
                    MyBase.Enabled = False
                End If
            Else
                '解除
                If mblnKeyLockSaved = True Then
                    '再設定
                    If value = True Then
                        'ロック解除の場合
                        'Enabled状態の復元
                        mblnKeyLockSaved = False
                        ' The saved values include any changes made during the lock through
                        ' SetValueEnabled, BlindEnabled or SetComboEnabled, so those calls take
                        ' effect now.
                        chkSelect.Enabled = mblnKeyLockStatus(LOCK_IDX_CHECK)
                        cboValue1.Enabled = mblnKeyLockStatus(LOCK_IDX_COMBO1)
                        cboValue2.Enabled = mblnKeyLockStatus(LOCK_IDX_COMBO2)
                        cboValue3.Enabled = mblnKeyLockStatus(LOCK_IDX_COMBO3)
                        cboValue4.Enabled = mblnKeyLockStatus(LOCK_IDX_COMBO4)
                        chkBlind.Enabled = mblnKeyLockStatus(LOCK_IDX_BLIND)
                        nudValue.Enabled = mblnKeyLockStatus(LOCK_IDX_NUMERIC)
                        txtValue.Enabled = mblnKeyLockStatus(LOCK_IDX_TEXT)

                        'Enabled状態の初期化
                        For ii As Integer = 0 To mblnKeyLockStatus.Length - 1
                            ' Every slot goes back to True once the states have been restored. The
                            ' next lock fills the array again before reading it.
                            mblnKeyLockStatus(ii) = True
                        Next
                    End If
                End If
            End If
        End Set
    End Property

    ''' <summary>コンボボックスのアイテム数取得</summary>
    ''' <returns>Integer()</returns>
    ''' <remarks></remarks>
    Public ReadOnly Property CombosItemCount() As Integer()
        Get
            ' Returns four counts, one for each combo in mcboValue order, whether or not that
            ' combo is visible.
            Dim intCnt(mcboValue.Length - 1) As Integer
            For ii As Integer = 0 To mcboValue.Length - 1
                intCnt(ii) = mcboValue(ii).Items.Count
            Next

            Return intCnt
        End Get
    End Property

    ''' <summary>アイテムのインデックスからデータを取得</summary>
    ''' <returns>Boolean</returns>
    ''' <remarks></remarks>
    Public Function TryIsComboValueString( _
                            ByVal intCboIdx As Integer, _
                            ByVal objIdx As Object) As Boolean

        Dim ii As Integer
        Dim intSelIdx As Integer
        Dim strIdx As String
        Dim strVal As String

        intSelIdx = -1
        strIdx = String.Empty
        TryIsComboValueString = False
        ' Only Int32 and String keys are accepted, checked by runtime type name. Other types, such
        ' as Long or Short, return False at once. An Int32 becomes its decimal text, so 3 matches
        ' an item that starts with '3:'.
        Select Case objIdx.GetType.Name
            Case "Int32"
                strIdx = CStr(CInt(objIdx))
            Case "String"
                strIdx = CStr(objIdx)
            Case Else
                Return TryIsComboValueString
        End Select

        ' The search changes no selection and shows no dialog. The result only tells whether some
        ' item's text before the colon equals the key.
        If mcboValue(intCboIdx).Items.Count > 0 Then
            For ii = 0 To mcboValue(intCboIdx).Items.Count - 1
                '空白でない場合
                If mcboValue(intCboIdx).Items(ii).Equals(String.Empty) = False Then
                    strVal = mcboValue(intCboIdx).Items(ii).Substring(0, mcboValue(intCboIdx).Items(ii).IndexOf(":"))
                    If strIdx = strVal Then
                        intSelIdx = ii
                        Exit For
                    Else
                        intSelIdx = -1
                    End If
                Else
                    intSelIdx = -1
                End If
            Next ii
        End If

        If intSelIdx <> -1 Then
            TryIsComboValueString = True
        End If
    End Function

    Private Sub chkBlind_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkBlind.CheckedChanged
        Dim chkTemp As CheckBox
        chkTemp = DirectCast(sender, CheckBox)
        ' The caption follows the state in the current language: checked shows the hide caption,
        ' unchecked shows the show caption. The control's own event is then raised with Me as the
        ' sender.
        If chkTemp.Checked = True Then
            If mintOsLanguage = OS_LANGUAGE.LANG_JAPANESE Then
                chkTemp.Text = "非表示"
            Else
                chkTemp.Text = "B_off"
            End If
        Else
            If mintOsLanguage = OS_LANGUAGE.LANG_JAPANESE Then
                chkTemp.Text = "表示"
            Else
                chkTemp.Text = "B_on"
            End If
        End If
        RaiseEvent OnBlindCheckdChanged(Me, e)
    End Sub
    Private Sub chkSelect_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkSelect.CheckedChanged
        Dim chkTemp As CheckBox
        Dim strTitle As String
        Dim strCaption As System.Text.StringBuilder

        chkTemp = DirectCast(sender, CheckBox)
        strCaption = New System.Text.StringBuilder

        ' Checking paints the box yellow. Unchecking while ChangeMessage is 1 asks for
        ' confirmation; OK restores the normal colour and resets ChangeMessage to 0, so later
        ' unchecks pass without a question.
        If chkTemp.Checked = True Then
            chkTemp.BackColor = Color.Yellow
        Else
            If mintChgMsg = 1 Then
                If mintOsLanguage = OS_LANGUAGE.LANG_JAPANESE Then
                    strCaption.AppendLine("製品との整合性が取れない可能性があります。")
                    strCaption.AppendLine("選択を解除しますか？")
                    strTitle = "設定確認"
                Else
                    strCaption.AppendLine("There is a possibility that consistency cannot be taken with the product.")
                    strCaption.AppendLine("Okay to release the selection?")
                    strTitle = "Confirmation"
                End If
                If MessageBox.Show(strCaption.ToString(), strTitle, MessageBoxButtons.OKCancel) = Windows.Forms.DialogResult.OK Then
                    chkTemp.BackColor = SystemColors.ControlLight
                    chkTemp.UseVisualStyleBackColor = True
                    mintChgMsg = 0
                Else
                    ' Checking the box again re-enters this handler through CheckedChanged, which
                    ' paints it yellow and raises OnSelectCheckedChanged. The outer call then
                    ' raises the event a second time, so subscribers see two notifications for a
                    ' cancelled uncheck.
                    chkTemp.Checked = True
                End If
            Else
                chkTemp.BackColor = SystemColors.ControlLight
                chkTemp.UseVisualStyleBackColor = True
            End If
        End If
        RaiseEvent OnSelectCheckedChanged(Me, e)
    End Sub

    ''' <summary>コントロールのロード時の処理</summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub uEditIfControl_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

    End Sub

    ''' <summary>コントロールの配置</summary>
    ''' <remarks>リサイズ時に処理</remarks>
    Private Sub SetContorlLocation()
        ' intTempHeight is the band used for vertical centring. It is the full control height in
        ' the side-by-side layout, and only the select box height in the stacked layout so the
        ' first row lines up with the top combo.
        Dim intTempHeight As Integer = Me.Height
        If mintComboPosition = ComboPositionCST.COMBO_OPEN_DOWN Then
            Me.lblTitle.TextAlign = ContentAlignment.MiddleLeft
        Else
            intTempHeight = chkSelect.Height
            Me.lblTitle.TextAlign = ContentAlignment.TopLeft
        End If
        Me.lblTitle.Height = Me.Height
        Dim ii As Integer
        Dim udtLoca As Point
        udtLoca.X = 0
        udtLoca.Y = 0
        Me.lblTitle.Location = udtLoca
        ' The title width follows the select box X, so LocationButtion sets where the title ends
        ' and the rest of the row begins.
        Me.lblTitle.Width = Me.chkSelect.Location.X
        udtLoca.X = Me.lblTitle.Width
        ' Centring example: a band of 30 and a check box 20 high give Y = 30\2 - 20\2 = 5. Integer
        ' division drops any half pixel.
        udtLoca.Y = intTempHeight \ 2 - Me.chkSelect.Height \ 2
        Me.chkSelect.Location = udtLoca
        ' The help button is pinned to the right edge, and the blind box sits OFFSET_X to its
        ' left. With width 600, help width 64 and blind width 60, help is at 536 and blind at 536
        ' - 70 = 466.
        udtLoca.X = Me.Width - Me.btnHelp.Width
        udtLoca.Y = intTempHeight \ 2 - Me.btnHelp.Height \ 2
        Me.btnHelp.Location = udtLoca
        udtLoca.X = udtLoca.X - (OFFSET_X + Me.chkBlind.Width)
        udtLoca.Y = intTempHeight \ 2 - Me.chkBlind.Height \ 2
        Me.chkBlind.Location = udtLoca
        Select Case mintItemType
            ' The numeric editor runs from OFFSET_X past the select box to OFFSET_X before the
            ' unit label, which follows it directly. Example: start 150, blind at 466 and unit
            ' width 40 give a width of 466 - 150 - 40 - 10 = 266, with the unit at 416.
            Case INP_IF.NUMERIC
                'Numeric 
                udtLoca.X = Me.chkSelect.Location.X + Me.chkSelect.Width + OFFSET_X
                udtLoca.Y = intTempHeight \ 2 - Me.nudValue.Height \ 2
                Me.nudValue.Width = Me.chkBlind.Location.X - udtLoca.X - Me.lblUnit.Width - OFFSET_X
                Me.nudValue.Location = udtLoca
                udtLoca.X = udtLoca.X + Me.nudValue.Width
                udtLoca.Y = intTempHeight \ 2 - Me.lblUnit.Height \ 2
                Me.lblUnit.Location = udtLoca
                Me.lblUnit.Visible = True
            ' Combos use their own layout, and the single unit label is hidden because each combo
            ' has its own unit label.
            Case INP_IF.COMBO
                'Combo
                Call SetComboLocation()
                Me.lblUnit.Visible = False
            Case INP_IF.LABEL
                'Label
                udtLoca.X = Me.chkSelect.Location.X + Me.chkSelect.Width + OFFSET_X
                udtLoca.Y = intTempHeight \ 2 - Me.lblValue.Height \ 2
                Me.lblValue.Width = Me.chkBlind.Location.X - udtLoca.X - Me.lblUnit.Width - OFFSET_X
                Me.lblValue.Location = udtLoca
                udtLoca.X = udtLoca.X + Me.lblValue.Width
                udtLoca.Y = intTempHeight \ 2 - Me.lblUnit.Height \ 2
                Me.lblUnit.Location = udtLoca
                Me.lblUnit.Visible = True
            Case INP_IF.TEXT
                'Textbox
                udtLoca.X = Me.chkSelect.Location.X + Me.chkSelect.Width + OFFSET_X
                udtLoca.Y = intTempHeight \ 2 - Me.lblValue.Height \ 2
                Me.txtValue.Width = Me.chkBlind.Location.X - udtLoca.X - Me.lblUnit.Width - OFFSET_X
                Me.txtValue.Location = udtLoca
                udtLoca.X = udtLoca.X + Me.txtValue.Width
                udtLoca.Y = intTempHeight \ 2 - Me.lblUnit.Height \ 2
                Me.lblUnit.Location = udtLoca
                Me.lblUnit.Visible = True
            Case Else
                ' ItemType already hid the label and text editors for an unknown kind, so only the
                ' numeric editor, the combos and the unit label need hiding here.
                Me.nudValue.Visible = False
                For ii = 0 To mcboValue.Length - 1
                    mcboValue(ii).Visible = False
                Next
                Me.lblUnit.Visible = False
        End Select
    End Sub

    ''' <summary>コントロールのサイズ変更時の処理</summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub uEditIfControl_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        ' Every size change re-runs the full layout, so widths depend on the control's current
        ' size and not on the sizes set at design time.
        SetContorlLocation()
    End Sub
    ''' <summary>単位ラベル情報のサイズ変更時の処理</summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub lblUnit_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblUnit.Resize
        ' When the unit label's size changes, the numeric editor and value label are resized so
        ' the unit still ends OFFSET_X before the blind box. The unit is placed after nudValue's
        ' width and made visible whatever ItemType is.
        Dim intTempHeight As Integer = Me.Height
        Dim tmpPoint As Point
        tmpPoint.X = chkSelect.Location.X + chkSelect.Width + OFFSET_X
        tmpPoint.Y = intTempHeight \ 2 - Me.nudValue.Height \ 2
        nudValue.Width = chkBlind.Location.X - tmpPoint.X - Me.lblUnit.Width - OFFSET_X
        nudValue.Location = tmpPoint
        lblValue.Width = chkBlind.Location.X - tmpPoint.X - Me.lblUnit.Width - OFFSET_X
        lblValue.Location = tmpPoint
        tmpPoint.X = tmpPoint.X + Me.nudValue.Width
        tmpPoint.Y = intTempHeight \ 2 - Me.lblUnit.Height \ 2
        lblUnit.Location = tmpPoint
        lblUnit.Visible = True
    End Sub

    ''' <summary>Leftに配置するComboBoxの配置を設定する</summary>
    ''' <remarks></remarks>
    Private Sub SetComboLocation()
        Dim ii As Integer, intSize As Integer
        Dim intTempHeight As Integer
        '種類変更時にComboを隠すための処理
        intTempHeight = Me.Height
        ' All four combos are first hidden and taken out of the tab order, so lowering ComboCount
        ' leaves no old combos on screen.
        For ii = 0 To mcboValue.Length - 1
            mcboValue(ii).Visible = False
            mcboValue(ii).TabStop = False
        Next
        Dim udtLoca As Point
        udtLoca.X = chkSelect.Location.X + chkSelect.Width + OFFSET_X
        intSize = (chkBlind.Location.X - udtLoca.X - OFFSET_X) \ mintComboCount
        udtLoca.X = udtLoca.X - intSize

        ' In the side-by-side layout the free width is shared evenly. The start is moved one slot
        ' to the left so the loop's first step lands on the real start. Example: start 150, blind
        ' at 466 and count 2 give slots of (466-150-10)\2 = 153, with combos at X 150 and 303.
        If mintComboPosition = ComboPositionCST.COMBO_OPEN_DOWN Then
            udtLoca.X = chkSelect.Location.X + chkSelect.Width + OFFSET_X
            intSize = (chkBlind.Location.X - udtLoca.X - OFFSET_X) \ mintComboCount
            udtLoca.X = udtLoca.X - intSize

            For ii = 0 To mintComboCount - 1
                mcboValue(ii).Width = intSize
                udtLoca.X = udtLoca.X + intSize
                udtLoca.Y = intTempHeight \ 2 - mcboValue(ii).Height \ 2
                mcboValue(ii).Location = udtLoca
                mcboValue(ii).Visible = True
                mcboValue(ii).TabStop = True
            Next
        Else
            ' In the stacked layout each combo takes the full width minus its unit label, and rows
            ' are 1.5 combo heights apart. With a combo height of 21, the row tops are CInt(0),
            ' CInt(31.5) and CInt(63), which gives 0, 32 and 63.
            udtLoca.X = chkSelect.Location.X + chkSelect.Width + OFFSET_X
            udtLoca.Y = 0
            intSize = (chkBlind.Location.X - udtLoca.X - OFFSET_X)
            For ii = 0 To mintComboCount - 1
                mcboValue(ii).Width = intSize - mlblUnit(ii).Width
                udtLoca.Y = CInt(mcboValue(ii).Height * ii * 1.5)
                mcboValue(ii).Location = udtLoca
                mcboValue(ii).Visible = True
                mcboValue(ii).TabStop = True
                mlblUnit(ii).Visible = True
            Next
            ' The units are placed in a second pass, after every combo has its final width and
            ' position. Each unit is centred vertically on its combo's middle.
            For ii = 0 To mintComboCount - 1
                udtLoca.X = mcboValue(ii).Location.X + mcboValue(ii).Width
                udtLoca.Y = CInt(mcboValue(ii).Location.Y + mcboValue(ii).Height / 2 - mlblUnit(ii).Height / 2)
                mlblUnit(ii).Location = udtLoca
                mlblUnit(ii).Visible = True
            Next
        End If               'ComboPosition=0
    End Sub

    ''' <summary>SetComboValueの選択が変わった場合にイベントを発生</summary>
    ''' <param name="sender">SetComboValue</param>
    ''' <param name="e">EventArgs</param>
    ''' <remarks></remarks>
    Private Sub mcboValue_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim intIndex As Integer
        Dim intComboIdx As Integer
        Dim strName As String
        intIndex = CType(sender, ComboBox).SelectedIndex
        strName = CType(sender, ComboBox).Name
        ' The combo number is the single character after the last 'e' in the control name. For
        ' 'cboValue3' that is '3', and subtracting 1 gives index 2, matching mcboValue. The new
        ' SelectedIndex, which can be -1, is passed on unchanged.
        intComboIdx = CInt(strName.Substring(strName.LastIndexOf("e") + 1, 1)) - 1
        RaiseEvent OnComboSelectedIndexChanged(Me, e, intComboIdx, intIndex)
    End Sub

    ''' <summary>Numericの数値変更ハンドラ</summary>
    ''' <param name="sender">BeginNumericValueChanged</param>
    ''' <param name="e">EventArgs</param>
    ''' <remarks>[Sender = NumericEditControl]</remarks>
    Private Sub nudValue_KeyDown( _
            ByVal sender As Object, _
            ByVal e As System.Windows.Forms.KeyEventArgs) _
            Handles nudValue.KeyDown

        ' Only the Enter key starts this check; every other key passes through unchanged.
        If e.KeyCode <> Keys.Enter Then
            'Enterキー以外の場合
            Exit Sub
        End If

        Dim strTitle As String
        Dim strMsg As String
        Dim decData As Decimal
        Dim nudWork As NotWheelNumericUpDown

        '送られてくるobjectのChange指定
        nudWork = CType(sender, NotWheelNumericUpDown)

        '数字の入力制限
        If Not IsNumeric(nudWork.Text) Then
            ' Text that is not numeric is replaced by the last accepted Value, so the Decimal
            ' conversion below normally succeeds.
            nudWork.Text = CStr(nudWork.Value)
        End If

        strMsg = String.Empty
        strTitle = String.Empty
        Try
            decData = CType(nudWork.Text, Decimal)
        Catch ex As Exception
            If mintOsLanguage = OS_LANGUAGE.LANG_JAPANESE Then
                strTitle = "入力確認"
                strMsg = "不正な値が入力されました。"
            Else
                strTitle = "Check Input"
                strMsg = "Configred data is incorrect."
            End If
            ' Setting mintMsgFlg to 1 tells the LostFocus handler that Enter has already shown the
            ' dialog. That handler then skips its own dialog and clears the flag.
            mintMsgFlg = 1
            MessageBox.Show(strMsg, strTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Exit Sub
        End Try

        ' The range checks use the typed text, before NumericUpDown applies its own limits.
        ' Example: with a maximum of 100, typing 150 builds the upper-limit message.
        If decData > nudWork.Maximum Then
            If mintOsLanguage = OS_LANGUAGE.LANG_JAPANESE Then
                strTitle = "入力確認"
                strMsg = Me.CaptionButton & "の範囲が上限" & CStr(nudWork.Maximum) & "を超えました。"
            Else
                strTitle = "Check Input"
                strMsg = "The range of the " & Me.chkSelect.Text & " had exceeded the upper " & CStr(Me.nudValue.Maximum) & " limit."
            End If
        End If
        If decData < nudWork.Minimum Then
            If mintOsLanguage = OS_LANGUAGE.LANG_JAPANESE Then
                strTitle = "入力確認"
                strMsg = Me.CaptionButton & "の範囲が下限" & CStr(nudWork.Minimum) & "を超えました。"
            Else
                strTitle = "Check Input"
                strMsg = "The range of the " & Me.chkSelect.Text & " had exceeded the lower " & CStr(Me.nudValue.Minimum) & " limit."
            End If
        End If

        If decData > nudWork.Maximum OrElse decData < nudWork.Minimum Then
            mintMsgFlg = 1
            MessageBox.Show(strMsg, strTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
        End If

        ' With Increment at 100 the value snaps to 0 when below 50 and to 100 otherwise, so 30
        ' becomes 0 and 70 becomes 100.
        If nudWork.Increment = 100 Then
            If nudWork.Value < 50 Then
                nudWork.Value = 0
            Else
                nudWork.Value = 100
            End If
        End If
    End Sub

    ''' <summary>Numericの数値変更ハンドラ</summary>
    ''' <param name="sender">BeginNumericValueChanged</param>
    ''' <param name="e">EventArgs</param>
    ''' <remarks>[Sender = NumericEditControl]</remarks>
    Private Sub nudValue_LostFocus( _
            ByVal sender As Object, _
            ByVal e As System.EventArgs) _
            Handles nudValue.LostFocus

        Dim strTitle As String
        Dim strMsg As String
        Dim decData As Decimal
        Dim nudWork As NotWheelNumericUpDown

        '送られてくるobjectのChange指定
        nudWork = CType(sender, NotWheelNumericUpDown)

        '数字の入力制限
        If Not IsNumeric(nudWork.Text) Then
            nudWork.Text = CStr(nudWork.Value)
        End If

        strMsg = String.Empty
        strTitle = String.Empty
        Try
            decData = CType(nudWork.Text, Decimal)
        Catch ex As Exception
            If mintOsLanguage = OS_LANGUAGE.LANG_JAPANESE Then
                strTitle = "入力確認"
                strMsg = "不正な値が入力されました。"
            Else
                strTitle = "Check Input"
                strMsg = "Configred data is incorrect."
            End If
            ' The dialog appears only if the Enter handler has not already reported the problem.
            ' The flag is cleared on every exit from this handler.
            If mintMsgFlg = 0 Then
                MessageBox.Show(strMsg, strTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If
            mintMsgFlg = 0
            Exit Sub
        End Try

        If decData > nudWork.Maximum Then
            If mintOsLanguage = OS_LANGUAGE.LANG_JAPANESE Then
                strTitle = "入力確認"
                strMsg = Me.CaptionButton & "の範囲が上限" & CStr(nudWork.Maximum) & "を超えました。"
            Else
                strTitle = "Check Input"
                strMsg = "The range of the " & Me.chkSelect.Text & " had exceeded the upper " & CStr(Me.nudValue.Maximum) & " limit."
            End If
        End If
        If decData < nudWork.Minimum Then
            If mintOsLanguage = OS_LANGUAGE.LANG_JAPANESE Then
                strTitle = "入力確認"
                strMsg = Me.CaptionButton & "の範囲が下限" & CStr(nudWork.Minimum) & "を超えました。"
            Else
                strTitle = "Check Input"
                strMsg = "The range of the " & Me.chkSelect.Text & " had exceeded the lower " & CStr(Me.nudValue.Minimum) & " limit."
            End If
        End If

        If decData > nudWork.Maximum OrElse decData < nudWork.Minimum Then
            If mintMsgFlg = 0 Then
                MessageBox.Show(strMsg, strTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If
        End If
        mintMsgFlg = 0
        ' The snap here also changes the range: below 50 sets Minimum to 0, otherwise Maximum is
        ' set to 100. This happens before the value is written, so 0 or 100 lies inside the range
        ' when it is assigned.
        If nudWork.Increment = 100 Then
            If nudWork.Value < 50 Then
                nudWork.Minimum = 0
                nudWork.Value = 0
            Else
                nudWork.Maximum = 100
                nudWork.Value = 100
            End If
        End If
    End Sub

    Private Sub nudValue_ValueChanged( _
            ByVal sender As Object, _
            ByVal e As System.EventArgs) _
            Handles nudValue.ValueChanged

        Dim nudWork As NotWheelNumericUpDown

        '送られてくるobjectのChange指定
        nudWork = CType(sender, NotWheelNumericUpDown)

        ' Once a window handle exists, the event is queued with BeginInvoke and reaches
        ' subscribers after the current change finishes, on the control's thread. Before the
        ' handle exists BeginInvoke cannot be used, so the event is raised directly.
        If Me.IsHandleCreated Then
            Dim dlg As New NumericValueChangedDelegate(AddressOf BeginNumericValueChanged)
            Me.BeginInvoke(dlg, Me, e, nudWork.Value)
        Else
            RaiseEvent OnNumericValueChanged(Me, e, nudWork.Value)
        End If

    End Sub
    ''' <summary>数値の変更をマルチスレッドから受信するためのデリゲート</summary>
    ''' <param name="sender">イベント要求オブジェクト</param>
    ''' <param name="e">イベント詳細情報</param>
    ''' <param name="decValue"></param>
    ''' <remarks></remarks>
    Protected Delegate Sub NumericValueChangedDelegate( _
            ByVal sender As Object, _
            ByVal e As System.EventArgs, _
            ByVal decValue As Decimal)

    ''' <summary>
    ''' Runs the queued notification with the value captured when the change was queued. It is
    ''' Overridable so a derived control can intercept these notifications; the sender is the user
    ''' control itself.
    ''' </summary>
    Protected Overridable Sub BeginNumericValueChanged( _
            ByVal sender As Object, _
            ByVal e As System.EventArgs, _
            ByVal Value As Decimal)
        RaiseEvent OnNumericValueChanged(sender, e, Value)
    End Sub

    ''' <summary>ヘルプボタン押下イベント通知</summary>
    ''' <param name="sender">ヘルプボタン：Object</param>
    ''' <param name="e">イベント詳細情報：EventArgs</param>
    ''' <remarks>ヘルプボタンが押されると、OnHelpButtonClickedイベントを発生させる</remarks>
    Private Sub btnHelp_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnHelp.Click
        ' The click is re-raised with the user control as the sender, so subscribers never see the
        ' inner button.
        RaiseEvent OnHelpButtonClicked(Me, e)
    End Sub

#Region "コンボボックス要素追加"
    ''' <summary>コンボボックス要素をすべて削除</summary>
    ''' <remarks></remarks>
    Public Sub ClearComboItems()
        Me.cboValue1.Items.Clear()
    End Sub
    ''' <summary>コンボボックス要素をすべて削除</summary>
    ''' <remarks></remarks>
    Public Sub ClearComboItems( _
                        ByVal intIndex As Integer)
        mcboValue(intIndex).Items.Clear()
    End Sub

    Public Sub AddComboItems(ByVal strItem As String)
        ' The width is refreshed after every single addition, so adding a long list item by item
        ' repeats the measurement once per item. The ComboValue setter measures once for a whole
        ' list.
        Me.cboValue1.Items.Add(strItem)
        '有効な幅を自動計算し、DropDownWidthを設定する
        ComboBoxAutoDropDownWidth(cboValue1)
    End Sub

    Public Sub AddComboItems( _
                        ByVal intIndex As Integer, _
                        ByVal strItem As String)
        mcboValue(intIndex).Items.Add(strItem)
        '有効な幅を自動計算し、DropDownWidthを設定する
        ComboBoxAutoDropDownWidth(mcboValue(intIndex))
    End Sub

    ''' <summary>コンボボックスの活性・非活性</summary>
    ''' <param name="intIndex">コンボボックス占有位置</param>
    ''' <param name="blnVal">作用指示変数</param>
    ''' <remarks>2014/02/14 追加</remarks>
    Public Sub SetComboEnabled( _
                        ByVal intIndex As Integer, _
                        ByVal blnVal As Boolean)
        ' During a key lock, the state goes into the matching saved slot for the unlock to apply,
        ' and an index outside 0 to 3 is ignored. Outside a lock, the combo's Enabled changes at
        ' once.
        If mblnKeyLockSaved = True Then
            Select Case intIndex
                Case 0 : mblnKeyLockStatus(LOCK_IDX_COMBO1) = blnVal
                Case 1 : mblnKeyLockStatus(LOCK_IDX_COMBO2) = blnVal
                Case 2 : mblnKeyLockStatus(LOCK_IDX_COMBO3) = blnVal
                Case 3 : mblnKeyLockStatus(LOCK_IDX_COMBO4) = blnVal
            End Select
        Else
            mcboValue(intIndex).Enabled = blnVal
        End If
    End Sub

    ''' <summary>コンボボックスの選択インデックスをセット</summary>
    ''' <param name="intIndex">コンボボックス占有位置</param>
    ''' <param name="intIndexItem">インデックスアイテム</param>
    ''' <remarks></remarks>
    Public Sub SetComboItemsIndex( _
                        ByVal intIndex As Integer, _
                        ByVal intIndexItem As Integer)

        ' Unlike IsComboSelectedIndex, an index outside the item range is not caught here, so the
        ' ComboBox exception reaches the caller.
        mcboValue(intIndex).SelectedIndex = intIndexItem

    End Sub
#End Region
    ''' <summary>ヌメリック上下幅・少数表示の初期化</summary>
    ''' <remarks></remarks>
    Public Sub ClearNumericLimit()
        ' Restores the wide range that IsNumericValue and SetNumericValue use as a neutral state,
        ' with whole-number display and a step of 1. Widening the range leaves the current value
        ' as it is.
        With Me.nudValue
            .Maximum = 99999
            .Minimum = -99999
            .DecimalPlaces = 0
            .Increment = 1
        End With
    End Sub
    ''' <summary>数値以外が入力された場合の処理</summary>
    ''' <param name="sender">Me.txtValue</param>
    ''' <param name="e">KeyEventArgs</param>
    ''' <remarks>
    ''' <para>Me.txtValueのパスワード入力時に数値以外が入力された場合にイベント処理を行う</para>
    ''' <para>数値であれば処理終了</para>
    ''' <para>数値以外であればMessageboxを表示し、入力された文字列を全選択状態にする</para>
    ''' </remarks>
    Private Sub txtValue_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtValue.KeyDown
        Dim valvel As String
        Dim title As String
        Dim msg As String

        ' Top-row and keypad digits and the listed editing, navigation and lock keys pass
        ' silently. Any other key, and Shift with a top-row digit, shows the numeric-only warning;
        ' the text read before the key is then written back and fully selected.
        valvel = CType(sender, TextBox).Text
        '数字(キーボード-テンキー)または削除関連キーが押されていた場合
        'cntrl + A が押されていた場合
        If (e.KeyCode < Keys.D0 OrElse e.KeyCode > Keys.D9) _
                AndAlso (e.KeyCode < Keys.NumPad0 OrElse e.KeyCode > Keys.NumPad9) _
                AndAlso e.KeyCode <> Keys.Insert _
                AndAlso e.KeyCode <> Keys.Delete _
                AndAlso e.KeyCode <> Keys.Back _
                AndAlso e.KeyCode <> Keys.Home _
                AndAlso e.KeyCode <> Keys.End _
                AndAlso e.KeyCode <> Keys.Prior _
                AndAlso e.KeyCode <> Keys.Next _
                AndAlso e.KeyCode <> Keys.NumLock _
                AndAlso e.KeyCode <> Keys.Back _
                AndAlso e.KeyCode <> Keys.Escape _
                AndAlso e.KeyCode <> Keys.ShiftKey _
                AndAlso e.KeyCode <> Keys.Tab _
                AndAlso e.KeyCode <> Keys.CapsLock _
                AndAlso e.KeyCode <> Keys.ControlKey _
                AndAlso e.KeyCode <> Keys.Menu _
                AndAlso e.KeyCode <> Keys.Down _
                AndAlso e.KeyCode <> Keys.Up _
                AndAlso e.KeyCode <> Keys.Left _
                AndAlso e.KeyCode <> Keys.Right _
                AndAlso e.KeyCode <> Keys.Enter _
                OrElse (e.KeyCode = Keys.ShiftKey _
                    OrElse e.KeyData = (Keys.Shift Or Keys.D0) _
                    OrElse e.KeyData = (Keys.Shift Or Keys.D1) _
                    OrElse e.KeyData = (Keys.Shift Or Keys.D2) _
                    OrElse e.KeyData = (Keys.Shift Or Keys.D3) _
                    OrElse e.KeyData = (Keys.Shift Or Keys.D4) _
                    OrElse e.KeyData = (Keys.Shift Or Keys.D5) _
                    OrElse e.KeyData = (Keys.Shift Or Keys.D6) _
                    OrElse e.KeyData = (Keys.Shift Or Keys.D7) _
                    OrElse e.KeyData = (Keys.Shift Or Keys.D8) _
                    OrElse e.KeyData = (Keys.Shift Or Keys.D9) _
                    ) _
                Then
            If mintOsLanguage = OS_LANGUAGE.LANG_JAPANESE Then
                msg = "パスワードは数値のみ使用して下さい。"
                title = "パスワード設定"
            Else
                msg = "Use only the numerical value for the password."
                title = "Password Setting"
            End If
            MessageBox.Show(msg, title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            CType(sender, TextBox).Text = valvel
            CType(sender, TextBox).SelectAll()
        End If
    End Sub

    ''' <summary>コントロールの活性・非活性</summary>
    ''' <value>Boolean</value>
    ''' <returns>Boolean</returns>
    ''' <remarks>
    ''' 2014/03/05 軸ボールネジ補正のチェック外し項目を制御する
    ''' </remarks>
    Public Shadows Property Enabled() As Boolean
        Get
            Return MyBase.Enabled
        End Get
        Set(ByVal Value As Boolean)
            ' Disabling first unchecks the select box, which can raise OnSelectCheckedChanged and,
            ' when ChangeMessage is 1, show the confirmation before the control is disabled.
            ' Because the property is Shadows, this runs only when called through a uEditIfControl
            ' reference; a call through a Control reference reaches the base property directly.
            If Value = False Then
                Me.chkSelect.Checked = False
            End If
            MyBase.Enabled = Value
        End Set
    End Property

    ''' <summary>パラメータチェック時メッセージを表示するか。</summary>
    ''' <value>Integer</value>
    ''' <returns>Integer</returns>
    ''' <remarks>
    ''' 1:メッセージ表示
    ''' 0:メッセージ表示しない。 Default
    ''' </remarks>
    Public Property ChangeMessage() As Integer
        Get
            ' 1 turns on the confirmation when the select box is unchecked. After one confirmed
            ' uncheck the handler resets it to 0, so it must be set again before the next uncheck
            ' is confirmed.
            Return mintChgMsg
        End Get
        Set(ByVal value As Integer)
            mintChgMsg = value
        End Set
    End Property
End Class
