Imports System.IO
Imports System.IO.Ports
Imports System.Runtime.InteropServices
Imports System.Security.Cryptography
Imports System.Text
Imports System.Drawing
Imports System.Windows.Forms

Namespace SystemDefWrap
    ''' <summary>
    ''' 各システムで共通のプロパティを保持するクラス
    ''' </summary>
    <CLSCompliant(True)> _
    Public Class cSystemDef

#Region "定数の定義"
        ''' <summary>
        ''' Success (1) and Error_ (0) are the only two values CheckCommNo returns. Callers compare
        ''' against these constants, not against True/False, even though that method's documentation
        ''' describes a Boolean.
        ''' </summary>
        Public Const [Success] As Integer = 1                   '正常値
        Public Const [Error_] As Integer = 0                    '異常値
        ''' <summary>
        ''' ConvBoolean compares its argument against SW_ON (1) only. Any other integer, including
        ''' SW_OFF and out-of-range values such as 5, takes the other branch.
        ''' </summary>
        Public Const [SW_ON] As Integer = 1                     'スイッチON値
        Public Const [SW_OFF] As Integer = 0                    'スイッチOFF値

        'フォーム表示関数オーバーライドﾊﾟﾗﾒｰﾀ(以下、オーバーライド一覧)
        Public Const TYP_OK As Integer = 1                      'OKボタン押下
        ''' <summary>
        ''' The TYP_ codes run 1 to 4 with no gaps, so each button code is distinct and none of them
        ''' collides with 0.
        ''' </summary>
        Public Const TYP_CANCEL As Integer = 2                  'キャンセルボタン押下
        Public Const TYP_APPLY As Integer = 3                   '適用ボタン押下
        Public Const TYP_NEXT As Integer = 4                    '次へボタン押下
        ''' <summary>
        ''' BLND_ON is 0 and BLND_OFF is 1, the reverse of SW_ON/SW_OFF. ConvInteger returns these
        ''' values. CHECK_VALUE.Init uses BLND_OFF as the default blind value, which is not the 0 a
        ''' zero-initialised structure would hold.
        ''' </summary>
        Public Const BLND_ON As Integer = 0                    'OFに設定
        Public Const BLND_OFF As Integer = 1                     'OFFに設定

        ''' <summary>
        ''' 932 is the Windows code page number for Shift_JIS, the form Encoding.GetEncoding
        ''' accepts.
        ''' </summary>
        Public Const SHIFT_JIS_CODE As Integer = 932            'シフトJISのコード
        Public Const CSV_SEPARATOR As String = ","              'CSVのセパレーター

#End Region

        'ランゲージ定数
        Public Enum OS_LANGUAGE
            ''' <summary>
            ''' JPN is 0, so an OS_LANGUAGE variable that was never assigned reads as JPN. The
            ''' constructor sets mintOsLanguage explicitly to avoid relying on that.
            ''' </summary>
            JPN = 0
            ENG = 1
            ''' <summary>
            ''' SPN has the same value as ENG (1), so a stored language of 1 matches both names in
            ''' comparisons. The constructor itself only ever stores JPN or ENG.
            ''' </summary>
            SPN = 1
            ''' <summary>
            ''' Japanese, LANG_JAPANESE and OSLANGUAGE_JAPAN are aliases of JPN (0). Any of them
            ''' compares equal to mintOsLanguage when it was set to JPN.
            ''' </summary>
            Japanese = JPN
            LANG_JAPANESE = JPN
            OSLANGUAGE_JAPAN = JPN
        End Enum

        'OSの言語の保持変数
        Private mintOsLanguage As OS_LANGUAGE

#Region "機能:プロパティ定義"
#Region "機能：構造体定義"
        ''' <summary>
        '''     コマンドセット(ADD 2014.05.19)
        ''' </summary>
        <Serializable(), ComVisible(True), CLSCompliant(True)> _
        Public Structure COM_SETTINGS
            ''' <summary>
            ''' Every member is a public field with no validation, so ranges and units are up to
            ''' whoever fills the structure. The Serializable and ComVisible attributes let a value
            ''' be serialized as a whole and exposed through COM.
            ''' </summary>
            Public intPortNo As Integer             'COM設定
            Public intBaudrate As Integer           'ボーレート
            Public intStopBit As Integer            'ストップビット
            Public strParity As String              'パリティー
            Public intDataLen As Integer            'データ長
            Public intBcc As Integer                'BCCチェック有無
            Public intAddr As Integer               '機器アドレス
            Public intMaxRetry As Integer           '最大リトライ回数
            Public intRetryInterval As Integer      'ポーリングインターバル
            Public intTimeOut As Integer            'ACKタイムアウト
        End Structure
#End Region

#Region "機能：列挙定数定義"
        ''' <summary>端子１出力の種類</summary>
        Public Class TypeParam
            ''' <summary>
            ''' ValOut1 and ValOut2 are plain integers rather than the OUT1/OUT2 enums, so any
            ''' integer is accepted. When an enum member is stored, its numeric value is what is
            ''' kept.
            ''' </summary>
            Public ValOut1 As Integer
            Public ValOut2 As Integer
            Public ValOpt As Boolean()

            ''' <summary>
            ''' The constructor takes a private copy of the option array, so later changes to the
            ''' caller's array do not reach ValOpt. Passing Nothing fails when Length is read.
            ''' </summary>
            Sub New(ByVal intOut1 As Integer, ByVal intOut2 As Integer, ByVal blnOption As Boolean())
                Me.ValOut1 = intOut1
                Me.ValOut2 = intOut2
                ' ReDim to Length - 1 gives an array of exactly the input's length. For an empty
                ' input this is ReDim ValOpt(-1), an empty array, and the following copy moves
                ' zero elements.
                ReDim Me.ValOpt(blnOption.Length - 1)
                Array.Copy(blnOption, Me.ValOpt, blnOption.Length)
            End Sub

            ''' <summary>端子１出力の種類</summary>
            Public Enum OUT1
                ''' <summary>
                ''' OUT1 numbers its members from 0: RELAY 0, SSR 1, CUR 2.
                ''' </summary>
                RELAY
                SSR
                CUR
            End Enum

            ''' <summary>補助端子レギュラ出力・出力２(端子２)が出力している内容</summary>
            Public Enum OUT2
                ''' <summary>
                ''' OUT2 puts NONE at 0, so each output kind sits one higher than in OUT1. For
                ''' example, RELAY is 0 in OUT1 but 1 in OUT2, and converting between the two enums
                ''' needs that offset.
                ''' </summary>
                NONE
                RELAY
                SSR
                CUR
            End Enum

            ''' <summary>オプションの種類</summary>
            Public Enum OPT
                ''' <summary>
                ''' OPT values A to D are 0 to 3. They can index ValOpt only when the array passed
                ''' to the constructor has at least four elements.
                ''' </summary>
                A
                B
                C
                D
            End Enum

        End Class
#End Region

#Region "パラメータ値"
        ''' <summary>COMボタンテーブルのインデックスとパラメータの値</summary>
        Public Enum CBO_IDX
            ''' <summary>
            ''' PARAM1 to PARAM4 are 0 to 3. These match the four slots ITEM_INFO.Init allocates in
            ''' EditValue.strIdx.
            ''' </summary>
            PARAM1
            PARAM2
            PARAM3
            PARAM4
        End Enum

        ''' <summary>ランプのステータス</summary>
        Public Enum LAMP_STATUS
            ''' <summary>
            ''' The five states are numbered 0 to 4 in the listed order. IDEL, at 0, is the value of
            ''' an unassigned LAMP_STATUS variable.
            ''' </summary>
            IDEL            'ランプを消灯状態にする
            OK              'ランプを正常状態にする
            NG              'ランプを異常状態にする
            SW_ON           'スイッチを入にする
            SW_OFF          'スイッチを切にする
        End Enum

        ''' <summary>送信のステータス</summary>
        Public Enum SEND_STATUS
            ''' <summary>
            ''' IDLE through SEND_STATUS_UNKNOWN are 0 to 4. The later names are aliases: NORMAL
            ''' equals IDLE (0) and N_ST equals SET_NG (1). Converting those numbers back to a name
            ''' may therefore give either spelling.
            ''' </summary>
            IDLE
            SET_NG
            GET_NG
            P_ST
            SEND_STATUS_UNKNOWN
            NORMAL = IDLE
            N_ST = SET_NG
        End Enum

        ''' <summary>パラメータやイベントリミットの値の有無</summary>
        <CLSCompliant(True)> _
        Public Structure CHECK_VALUE
            ''' <summary>コンボボックスの選択状態を保持</summary>
            Public blnSelected As Boolean
            ''' <summary>イベントリミットでパラメータの使用時｢ｂｌｎｄ｣を保持</summary>
            Public intBlind As Integer

            ''' <summary>コンストラクタ</summary>
            Sub New(ByVal selected As Boolean, ByVal blind As Integer)
                ' The constructor stores both arguments unchanged. No check ties intBlind to
                ' BLND_ON or BLND_OFF.
                Me.blnSelected = selected
                Me.intBlind = blind
            End Sub

            ''' <summary>デフォルト値</summary>
            ''' <returns>デフォルトの値</returns>
            Public Shared Function Init() As CHECK_VALUE
                ' Init is the way to get a default. It yields blnSelected False and intBlind
                ' BLND_OFF (1). A parameterless New CHECK_VALUE would instead leave intBlind at 0,
                ' which equals BLND_ON.
                Dim DefCheckValue As New CHECK_VALUE(False, BLND_OFF)
                Return DefCheckValue
            End Function

        End Structure

        ''' <summary>イベントリミット データ(パラメータや有無)の対応するインデックス値</summary>
        Public Enum BLIND

            ''' <summary>comボタン押下で対応するデータ</summary>
            IDX_SET01

            ''' <summary>SE-t2対応の値１００～１３０</summary>
            IDX_SET02

            ''' <summary>SE-t3対応の値２０１～２０８</summary>
            IDX_SET03

            ''' <summary>SE-t4対応の値３０１～MAX</summary>
            IDX_SET04

            ''' <summary>SE-t5対応の値 処理値・ＰＶ・補正値１・補正値２選択時の値</summary>
            IDX_SET05

            ''' <summary>SE-t6対応の値 設定値,上限設定値,下限設定値選択時の値</summary>
            IDX_SET06

            ''' <summary>SE-t7対応の値 制御出力選択時の値</summary>
            IDX_SET07

            ''' <summary>SE-t8対応の値 a1.H,a2.H,a3.H,a4.H,b1.H,b2.H,b3.H,b4.H選択時</summary>
            IDX_SET08

            ''' <summary>SE-t9対応の値 a1.L,a2.L,a3.L,a4.L,b1.L,b2.L,b3.L,b4.L選択時</summary>
            IDX_SET09

            ''' <summary>SE-t10対応の値 a1.C,a2.C,a3.C,a4.C,b1.C,b2.C,b3.C,b4.C選択時</summary>
            IDX_SET10

            ''' <summary>SE-t11対応の値 a1.T,a2.T,a3.T,a4.T,b1.T,b2.T,b3.T,b4.T選択時</summary>
            IDX_SET11

            ''' <summary>SE-t12対応の値 a1.O,a2.O,a3.O,a4.O,b1.O,b2.O,b3.O,b4.O選択時</summary>
            IDX_SET12

            ''' <summary>SE-t13対応の値 a1.J,a2.J,a3.J,a4.J,b1.J,b2.J,b3.J,b4.J選択時</summary>
            IDX_SET13
        End Enum

#Region "コンボボックス選択時の値(下記に定義されている値以外の値を設定する場合は「手動」が設定される)"

        ''' <summary>SE-t31,SE-t32用値</summary>
        Public Enum SEtxx_IDX
            ''' <summary>
            ''' SEt05 to SEt08 here are 0 to 3, while the same names in SET_WND are 5 to 8. Mapping
            ''' a window to its index means subtracting 5, for example SET_WND.SEt07 (7) becomes
            ''' SEtxx_IDX.SEt07 (2).
            ''' </summary>
            SEt05
            SEt06
            SEt07
            SEt08
        End Enum

#End Region

#End Region

#Region "機能：構造体定義"
        ''' <summary>SE-t35用変更値</summary>
        <CLSCompliant(True)> _
        Public Structure EDIT_VALUE
            ''' <summary>Param値</summary>
            Public decParam As Decimal
            ''' <summary>インデックス値の配列</summary>
            Public strIdx As String()
            ''' <summary>インデックスに対応した文字列</summary>
            Public strParam As String
        End Structure

        ''' <summary>SE-t35用アイテム情報</summary>
        <CLSCompliant(True)> _
        Public Structure ITEM_INFO
            ''' <summary>変更値</summary>
            Public EditValue As EDIT_VALUE
            ''' <summary>リミット値</summary>
            Public LimitParam As LIMIT_PARAM
            ''' <summary>パラメータ値の有無</summary>
            Public CheckValue As CHECK_VALUE

            ''' <summary>デフォルト値(コンボボックス4個分のインデックス)</summary>
            ''' <returns>デフォルトの値</returns>
            Public Shared Function Init() As ITEM_INFO
                ' New ITEM_INFO starts every field at its default: decParam 0, strIdx and strParam
                ' Nothing, and every LimitParam value 0. Only the fields set below differ.
                Dim DefItemInfo As New ITEM_INFO
                ' New String(3) {} declares upper bound 3, giving four elements, indices 0 to 3,
                ' each Nothing. That is one slot per combo box, addressed by CBO_IDX.
                DefItemInfo.EditValue.strIdx = New String(3) {}
                ' CheckValue comes from CHECK_VALUE.Init so that intBlind starts at BLND_OFF
                ' rather than the zero default. LimitParam is left all zero and must be filled
                ' before it is used as a range.
                DefItemInfo.CheckValue = CHECK_VALUE.Init()
                Return DefItemInfo
            End Function
        End Structure

#End Region

#Region "クラス：デフォルトのコンストラクタ"
        ''' <summary>
        ''' デフォルトのコンストラクタ(引数無)
        ''' </summary>
        Public Sub New()
            ' The language is decided once, here. ConvNarrow reads the stored value on every call,
            ' so a culture change after construction is not reflected in this instance.
            Dim lang As String
            ' ThreeLetterWindowsLanguageName of the current culture is, for example, "JPN" for
            ' ja-JP and "ENU" for en-US. This is the formatting culture of the current thread, not
            ' the UI culture.
            lang = System.Globalization.CultureInfo.CurrentCulture.ThreeLetterWindowsLanguageName
            ' The comparison is against the exact string "JPN". Every other language, including
            ' ones not listed in OS_LANGUAGE, falls to ENG.
            If lang = "JPN" Then
                Me.mintOsLanguage = OS_LANGUAGE.JPN
            Else
                Me.mintOsLanguage = OS_LANGUAGE.ENG
            End If
        End Sub
#End Region

#Region "機能:プロパティ定義(続き)"
#Region "機能：列挙定数定義(続き)"

        ''' <summary>プロトコルの種類</summary>
        Public Enum ProtocolTyp
            ''' <summary>
            ''' The three protocol kinds are numbered 0 to 2 in the listed order.
            ''' </summary>
            ALRELIA
            MODBUS_RTU
            MODBUS_ASCII
        End Enum

        ''' <summary>
        ''' 各子プロセスID
        ''' </summary>
        Public Enum PID
            ''' <summary>
            ''' Dummy takes value 0 so that AP1 to AP4 carry the numbers 1 to 4.
            ''' </summary>
            Dummy
            AP1
            AP2
            AP3
            AP4
        End Enum


        ''' <summary>
        ''' プログラム数
        ''' </summary>
        Public Enum PROG
            ''' <summary>
            ''' IDX__PA, IDX_RNC and IDX_EON are 0 to 2 and index gstrCmdProg in the same order. For
            ''' example, gstrCmdProg(PROG.IDX_EON) is "EON".
            ''' </summary>
            IDX__PA
            IDX_RNC
            IDX_EON
        End Enum

        ''' <summary>
        ''' TreeView Node
        ''' </summary>
        Public Enum SET_WND
            ''' <summary>
            ''' SEt00 to SEt13 are 0 to 13. The BLIND enum's IDX_SET01 to IDX_SET13 are 0 to 12, so
            ''' for N from 1 to 13 the SET_WND value of SEtN is one more than the matching BLIND
            ''' index.
            ''' </summary>
            SEt00
            SEt01
            SEt02
            SEt03
            SEt04
            SEt05
            SEt06
            SEt07
            SEt08
            SEt09
            SEt10
            SEt11
            SEt12
            SEt13
        End Enum

        ''' <summary>
        ''' Only the attribute is on this line. The structure holds a single array reference, so
        ''' copying a MenuState copies the reference and both copies see the same elements.
        ''' </summary>
        <CLSCompliant(True)> _
        Public Structure MenuState
            ''' <summary>
            ''' The array is Nothing until someone assigns it. Its length and the meaning of each
            ''' integer are set by the code that fills it.
            ''' </summary>
            Public intChecked As Integer()
        End Structure

        ''' <summary>SeTxx</summary>
        Public Enum SEtxx
            ''' <summary>
            ''' The seven values, 0 to 6, index the second dimension of gstrCmdSet05. For example,
            ''' gstrCmdSet05(1, SEtxx.IDX_ExH) is "E2H".
            ''' </summary>
            IDX_Ex1
            IDX_ExH
            IDX_ExL
            IDX_ExC
            IDX_ExT
            IDX_Ex2
            IDX_ExP
        End Enum

        ''' <summary>SeT01</summary>
        Public Enum SEt01
            ''' <summary>
            ''' The order matches gstrCmdSet01 element for element. For example, IDX__PS (1) selects
            ''' " PS" and IDX_TPV (5) selects "TPV".
            ''' </summary>
            IDX_PAT
            IDX__PS
            IDX__SS
            IDX__RE
            IDX_ERN
            IDX_TPV
        End Enum

        ''' <summary>SEt02</summary>
        Public Enum SEt02
            ''' <summary>
            ''' Each value indexes gstrCmdSet02 in the same order. For example, IDX_WT3 (5) selects
            ''' "WT3".
            ''' </summary>
            IDX_WZ1
            IDX_WT1
            IDX_WZ2
            IDX_WT2
            IDX_WZ3
            IDX_WT3
            IDX_WZ4
            IDX_WT4
        End Enum

        ''' <summary>SET03</summary>
        Public Enum SEt03
            ''' <summary>
            ''' Each value indexes gstrCmdSet03 in the same order. For example, IDX_OF2 (3) selects
            ''' "OF2".
            ''' </summary>
            IDX_ON1
            IDX_OF1
            IDX_ON2
            IDX_OF2
            IDX_ON3
            IDX_OF3
            IDX_ON4
            IDX_OF4
        End Enum

#End Region


        ''' <summary>SEt04</summary>
        Public Enum SEt04
            ''' <summary>
            ''' These 49 members line up with the 49 entries of gstrCmdSet04. For example, ATR is 11
            ''' and selects " AT", and _1PS is 25 and selects "1PS". Inserting or removing a member
            ''' here without doing the same in the array shifts every later command.
            ''' </summary>
            SLH
            SLL
            CNT
            DIR
            MV1
            TUN
            ATG
            ATC
            AT1
            AT2
            AT3
            ATR
            P1
            I1
            D1
            PM1
            P2
            I2
            D2
            PM2
            P3
            I3
            D3
            T1
            ARW
            ''' <summary>
            ''' The leading underscore is needed because a Visual Basic identifier cannot begin with
            ''' a digit. The command text itself is "1PS".
            ''' </summary>
            _1PS
            LP1
            CMD
            CC1
            CP1
            MV2
            PC1
            PC2
            PC3
            T2
            _2PS
            LP2
            CC2
            CP2
            PBB
            DB
            O1F
            TR1
            TH1
            TL1
            O2F
            TR2
            TH2
            TL2
        End Enum

        ''' <summary>SEt09</summary>
        Public Enum SEt09
            ''' <summary>
            ''' These 45 members line up with the 45 entries of gstrCmdSet09 in the same order. For
            ''' example, CM1 is 17 and OT2 is 44.
            ''' </summary>
            MLF
            MH1
            ML1
            MH2
            ML2
            MH3
            ML3
            MH4
            ML4
            MH5
            ML5
            MH6
            ML6
            MH7
            ML7
            MH8
            ML8
            CM1
            OH1
            OH2
            OH3
            OH4
            OH5
            OH6
            OH7
            OH8
            OH9
            OHA
            OHB
            AH1
            AH2
            AH3
            AH4
            AH5
            AH6
            AH7
            AH8
            AH9
            AHA
            AHB
            AHC
            OU1
            OTM
            OU2
            OT2
        End Enum

        ''' <summary>SEt10</summary>
        Public Enum SEt10
            ''' <summary>
            ''' These 8 members index gstrCmdSet10. DP (7) selects the space-padded " DP".
            ''' </summary>
            INP
            FSH
            FSL
            PVG
            PVS
            PDF
            PDS
            DP
        End Enum

        ''' <summary>SEt11</summary>
        Public Enum SEt11
            ''' <summary>
            ''' BKU and RES are 0 and 1, the two entries of gstrCmdSet11.
            ''' </summary>
            BKU
            RES
        End Enum

        ''' <summary>SEt12</summary>
        Public Enum SEt12
            ''' <summary>
            ''' These 7 members index gstrCmdSet12 in order, from PRT (0) to SLV (6).
            ''' </summary>
            PRT
            COM
            BPS
            ADR
            AWT
            ''' <summary>
            ''' MOD is bracketed because Mod is a Visual Basic operator keyword. Its value 5 selects
            ''' "MOD" in gstrCmdSet12.
            ''' </summary>
            [MOD]
            SLV
        End Enum

        ''' <summary>SEt13</summary>
        Public Enum SEt13
            ''' <summary>
            ''' These 26 members (LM1 to LM4, LC1 to LCC, LS1 to LSA) index the 26 entries of
            ''' gstrCmdSet13 in the same order. For example, LC1 is 4 and LS1 is 16.
            ''' </summary>
            LM1
            LM2
            LM3
            LM4
            LC1
            LC2
            LC3
            LC4
            LC5
            LC6
            LC7
            LC8
            LC9
            LCA
            LCB
            LCC
            LS1
            LS2
            LS3
            LS4
            LS5
            LS6
            LS7
            LS8
            LS9
            LSA
        End Enum

#End Region

#Region "構造体"
        ''' <summary>保持する行の分(項目名、上限値、下限値、設定値)の構造</summary>
        <CLSCompliant(True)> _
        Public Structure LIMIT_PARAM

            ''' <summary>上限値</summary>
            Public decMax As Decimal
            ''' <summary>下限値</summary>
            Public decMin As Decimal
            ''' <summary>設定単位</summary>
            Public decIncriment As Decimal
            ''' <summary>小数点以下の桁数</summary>
            Public intDecimalPlaces As Integer
            ''' <summary>リミット値を設定するコンストラクタ</summary>
            Sub New(ByVal max As Decimal, ByVal min As Decimal, ByVal incriment As Decimal, ByVal decimalPlaces As Integer)
                ' The four values are stored exactly as given. Nothing checks that min is at most
                ' max or that the increment is positive, so a consistent range is the caller's
                ' responsibility. A LIMIT_PARAM made without this constructor has every value at
                ' 0.
                decMax = max
                decMin = min
                decIncriment = incriment
                intDecimalPlaces = decimalPlaces
            End Sub
        End Structure
#End Region

#Region "追加 2014-05-12"
        ''' <summary>
        ''' Every step value is held as text, including times and temperatures, and every field is
        ''' Nothing until assigned. Conversion to numbers happens wherever these strings are used.
        ''' </summary>
        Public Structure StepInfo
            Public strSetTemp As String                 'SV
            Public strWait As String                    'SWA
            Public strTimer1 As String                  'ts1
            Public strTimer2 As String                  'ts2
            Public strTimer3 As String                  'ts3
            Public strTimer4 As String                  'ts4

            Public strML As String                      'sml
            Public strSetTime As String                 '時間(分)
        End Structure

        ''' <summary>
        ''' ステップの設定を行うコンボボックス情報を設定
        ''' </summary>
        ''' <remarks>
        ''' 構造体配列
        ''' </remarks>
        Public Shared gstrCmdSet01 As String() = New String() _
                                                                       {"PAT", " PS", " SS", _
                                                                        " RE", "ERN", "TPV"}
        ''' <summary>
        ''' Like every gstrCmdSet array, this is a public shared array: one instance for the whole
        ''' process, writable from anywhere. Its order matches SEt02. Each command is three
        ''' characters.
        ''' </summary>
        Public Shared gstrCmdSet02 As String() = New String() _
                                                                       {"WZ1", "WT1", "WZ2", "WT2", _
                                                                        "WZ3", "WT3", "WZ4", "WT4"}
        ''' <summary>
        ''' The order matches SEt03. ON and OF entries alternate for slots 1 to 4.
        ''' </summary>
        Public Shared gstrCmdSet03 As String() = New String() _
                                                                       {"ON1", "OF1", "ON2", "OF2", _
                                                                        "ON3", "OF3", "ON4", "OF4"}
        ''' <summary>
        ''' The order matches SEt04 index for index. Names shorter than three characters carry a
        ''' leading space, as in " P1" and " DB", so every entry is three characters long.
        ''' </summary>
        Public Shared gstrCmdSet04 As String() = New String() _
                                                                      {"SLH", "SLL", "CNT", "DIR", _
                                                                       "MV1", "TUN", "ATG", "ATC", _
                                                                       "AT1", "AT2", "AT3", " AT", _
                                                                       " P1", " I1", " D1", "PM1", _
                                                                       " P2", " I2", " D2", "PM2", _
                                                                       " P3", " I3", " D3", " T1", _
                                                                       "ARW", "1PS", "LP1", "CMD", _
                                                                       "CC1", "CP1", "MV2", "PC1", _
                                                                       "PC2", "PC3", " T2", "2PS", _
                                                                       "LP2", "CC2", "CP2", "PBB", _
                                                                       " DB", "O1F", "TR1", "TH1", _
                                                                       "TL1", "O2F", "TR2", "TH2", _
                                                                       "TL2"}

        ''' <summary>
        ''' New String(3, 6) declares upper bounds 3 and 6, so the array is 4 rows by 7 columns. The
        ''' row picks the number 1 to 4 (row r holds the "E(r+1)" commands) and the column is an
        ''' SEtxx value. For example, gstrCmdSet05(2, SEtxx.IDX_ExT) is "E3T".
        ''' </summary>
        Public Shared gstrCmdSet05 As String(,) = New String(3, 6) _
                                                            {{"E11", "E1H", "E1L", "E1C", "E1T", "E12", "E1P"}, _
                                                             {"E21", "E2H", "E2L", "E2C", "E2T", "E22", "E2P"}, _
                                                             {"E31", "E3H", "E3L", "E3C", "E3T", "E32", "E3P"}, _
                                                             {"E41", "E4H", "E4L", "E4C", "E4T", "E42", "E4P"}}

        ''' <summary>
        ''' The 45 entries follow SEt09 exactly, so gstrCmdSet09(SEt09.AHA) is "AHA" at index 38.
        ''' </summary>
        Public Shared gstrCmdSet09 As String() = New String() _
                                                                      {"MLF", "MH1", "ML1", "MH2", _
                                                                       "ML2", "MH3", "ML3", "MH4", _
                                                                       "ML4", "MH5", "ML5", "MH6", _
                                                                       "ML6", "MH7", "ML7", "MH8", _
                                                                       "ML8", "CM1", "OH1", "OH2", _
                                                                       "OH3", "OH4", "OH5", "OH6", _
                                                                       "OH7", "OH8", "OH9", "OHA", _
                                                                       "OHB", "AH1", "AH2", "AH3", _
                                                                       "AH4", "AH5", "AH6", "AH7", _
                                                                       "AH8", "AH9", "AHA", "AHB", _
                                                                       "AHC", "OU1", "OTM", "OU2", _
                                                                       "OT2"}


        ''' <summary>
        ''' The entries follow SEt10. "DP" is padded to " DP" to keep the three-character width.
        ''' </summary>
        Public Shared gstrCmdSet10 As String() = New String() _
                                                                      {"INP", "FSH", "FSL", "PVG", _
                                                                       "PVS", "PDF", "PDS", " DP"}

        ''' <summary>
        ''' The two entries follow SEt11: BKU at 0, RES at 1.
        ''' </summary>
        Public Shared gstrCmdSet11 As String() = New String() _
                                                                      {"BKU", "RES"}
        ''' <summary>
        ''' The entries follow SEt12. Here "MOD" is an ordinary string, needing no brackets.
        ''' </summary>
        Public Shared gstrCmdSet12 As String() = New String() _
                                                                      {"PRT", "COM", "BPS", "ADR", _
                                                                       "AWT", "MOD", "SLV"}

        ''' <summary>
        ''' The 26 entries follow SEt13 in order. The row breaks in the source do not match group
        ''' boundaries, so count by index rather than by line.
        ''' </summary>
        Public Shared gstrCmdSet13 As String() = New String() _
                                                                   {"LM1", "LM2", "LM3", "LM4", "LC1", "LC2", "LC3", "LC4", "LC5", _
                                                                         "LC6", "LC7", "LC8", "LC9", "LCA", "LCB", "LCC", "LS1", "LS2", _
                                                                        "LS3", "LS4", "LS5", "LS6", "LS7", "LS8", "LS9", "LSA"}
        ''' <summary>
        ''' These are indexed by PROG. " PA" carries a leading space to stay three characters wide.
        ''' </summary>
        Public Shared gstrCmdProg As String() = New String() {" PA", "RNC", "EON"}
#End Region

#Region "追加 2014-08-25"
        ''' <summary>
        ''' The nine entries are indexed by the IDX_ constants below. Positions 7 and 8 both hold
        ''' "STI", so IDX_STI and IDX_STI_MINUTE produce the same command text and differ only in
        ''' which index the caller passes.
        ''' </summary>
        Public Shared gstrCmdStepProg As String() = New String() _
                                                                {"SSV", "SWA", "TS1", "TS2", "TS3", _
                                                                 "TS4", "SML", "STI", "STI"}

#Region "機能：定数定義(続き)"
        ''' <summary>
        ''' IDX_SSV through IDX_STI_MINUTE run 0 to 8 and address gstrCmdStepProg. For example,
        ''' gstrCmdStepProg(IDX_TS3) is "TS3".
        ''' </summary>
        Public Const IDX_SSV As Integer = 0
        Public Const IDX_SWA As Integer = 1
        Public Const IDX_TS1 As Integer = 2
        Public Const IDX_TS2 As Integer = 3
        Public Const IDX_TS3 As Integer = 4
        Public Const IDX_TS4 As Integer = 5
        Public Const IDX_SML As Integer = 6
        Public Const IDX_STI As Integer = 7
        ''' <summary>
        ''' At 8 this is the last valid index. gstrCmdStepProg has exactly nine elements.
        ''' </summary>
        Public Const IDX_STI_MINUTE As Integer = 8
#End Region

        ''' <summary>
        ''' The 13 entries are zero-padded three-digit numbers. Entry i is i + 1 formatted to three
        ''' digits, so gstrCmdBlind(BLIND.IDX_SET01) is "001" and gstrCmdBlind(BLIND.IDX_SET13) is
        ''' "013".
        ''' </summary>
        Public Shared gstrCmdBlind As String() = New String() _
                                                            {"001", "002", _
                                                             "003", "004", _
                                                             "005", "006", _
                                                             "007", "008", _
                                                             "009", "010", _
                                                             "011", "012", _
                                                             "013"}

        ''' <summary>トレンドデータの情報</summary>
        Public Structure TREND_DATA_INFO
            ''' <summary>小数点以下の桁数</summary>
            Public intValDP As Integer
            ''' <summary>データ値の文字列(小数点無し)</summary>
            Public strData As String
        End Structure
#End Region

#Region "CSV,BIN 変換関連"
        ''' <summary>
        ''' Each trend channel is described by an address, a type string and a count of decimal
        ''' places. The structure starts with 0, Nothing and 0 until filled.
        ''' </summary>
        Public Structure TrendInfo
            Public intAddr As Integer
            Public strType As String
            ''' <summary>
            ''' This is a count of decimal places, as in TREND_DATA_INFO.
            ''' CreateFormatFilter(intValDP) builds a format string with that many fixed decimals.
            ''' </summary>
            Public intValDP As Integer
        End Structure

        ''' <summary>
        ''' ファイルに書き込むパラメータ値の構造
        ''' </summary>
        Public Enum InpTyp
            ''' <summary>温度入力で設定されている値</summary>
            TEMP
            ''' <summary>電流・電圧入力で設定されている値</summary>
            VA
        End Enum

        ''' <summary>
        ''' CSVファイルに書き込む構造
        ''' </summary>
        Public Structure TransToTrendInfo
            ''' <summary>変換時のOS言語</summary>
            Public intOsLanguage As OS_LANGUAGE
            ''' <summary>変換時のソフトウェアバージョン</summary>
            Public strVersion As String
            ''' <summary>変換時のOSの小数点記号</summary>
            Public strOsDecimalSymbol As String
            ''' <summary>変換時のOSのCSVセパレートリストの文字列</summary>
            Public strOSCsvSeparator As String
            ''' <summary>変換時のトレンドのリトレンド</summary>
            Public blnTrendAutoSave As Boolean
            ''' <summary>変換時のトレンドのリトレンドの間隔</summary>
            Public intTrendAutoSaveInterval As Integer
        End Structure

        ''' <summary>MT4の型の指定</summary>
        Public Enum WORK_TYPE
            ''' <summary>mt4を指定</summary>
            TTM200
            ''' <summary>mt4spを指定</summary>
            TTM04SP
        End Enum
#End Region

        ''' <summary>制御動作(CNT)の値</summary>
        Public Enum eCNT
            ''' <summary>ON/OFF制御</summary>
            ONOFF = 0
        End Enum

        ''' <summary>出力数の値</summary>
        Public Enum EvtLimt
            ''' <summary>出力数１用</summary>
            TYP_1
            ''' <summary>出力数２,３用</summary>
            TYP_2
            ''' <summary>出力数４用</summary>
            TYP_3
        End Enum

        ''' <summary>入力インスタンス(数字、コンボボックス、ラベル、文字ボックス)</summary>
        Public Enum INP_IF
            ''' <summary>数値入力</summary>
            NUMERIC
            ''' <summary>コンボボックスによる入力</summary>
            COMBO
            ''' <summary>項目名など入力を行わない表示をするだけの場合</summary>
            LABEL
            ''' <summary>文字入力</summary>
            TEXT
        End Enum

#End Region

#Region "メソッド定義"
        ''' <summary>
        ''' 親フォームにパネルをセンタリングする
        ''' </summary>
        ''' <param name="frmObject">対象のフォーム</param>
        ''' <param name="pnlObject">対象のパネル</param>
        Public Sub CenteringPanel(ByVal frmObject As Form, ByRef pnlObject As Panel)
            ' Centering uses integer division, so odd sizes round down. The resulting point is
            ' relative to the form's display area, which is only right when the panel is placed
            ' directly on the form. ByRef allows the caller's variable to be replaced, but this
            ' method only moves the panel.
            Dim ptLocate As Point
            ptLocate = New Point

            'パネルをセンタリングする
            ptLocate.X = frmObject.DisplayRectangle.Width \ 2 - pnlObject.Width \ 2
            ptLocate.Y = frmObject.DisplayRectangle.Height \ 2 - pnlObject.Height \ 2
            ' Point is a value type, so the whole new point is assigned back to Location. Changing
            ' X on the Location property's returned copy would not move the panel.
            pnlObject.Location = ptLocate
        End Sub

        ''' <summary>
        ''' 親フォームにグループボックスをセンタリングする
        ''' </summary>
        ''' <param name="frmObject">対象のフォーム</param>
        ''' <param name="grpObject">対象のパネル</param>
        Public Sub CenteringGropBox(ByVal frmObject As Form, ByRef grpObject As GroupBox)
            ' This uses the same integer-division centering as CenteringPanel, applied to a
            ' GroupBox. A group box larger than the form's display area ends up with negative
            ' coordinates.
            Dim ptLocate As Point
            ptLocate = New Point

            'グループボックスをセンタリングする
            ptLocate.X = frmObject.DisplayRectangle.Width \ 2 - grpObject.Width \ 2
            ptLocate.Y = frmObject.DisplayRectangle.Height \ 2 - grpObject.Height \ 2
            grpObject.Location = ptLocate
        End Sub

        ''' <summary>
        ''' コントロールに入力された文字の文字数の計算を行う
        ''' </summary>
        ''' <param name="objText">対象のテキストボックス</param>
        ''' <returns>True:OK,False:NG</returns>
        Public Function CheckText(ByVal objText As TextBox) As Boolean
            ' An empty box passes with no message. Text that IsNumeric rejects fails. Numeric text
            ' passes only when the part before the first "." is at most 6 characters long. Any
            ' failure shows a message and selects the text.
            Dim funcValue As Boolean

            'TextBoxに値が与えられているか
            If Not objText.Text = "" Then
                If Not IsNumeric(objText.Text) Then
                    'Textboxに数値ではない文字が入っている場合
                    'アスキーなどの数値以外の文字が入っている場合
                    funcValue = False
                Else
                    Dim intDelimit As Integer
                    intDelimit = 0

                    '小数点が入っている場合に"."より前の文字を取得
                    If objText.Text.IndexOf(".") > 0 Then
                        intDelimit = objText.Text.IndexOf(".")
                    End If

                    Dim strData As String
                    If 0 = intDelimit Then
                        strData = objText.Text
                    Else
                        strData = objText.Text.Substring(0, intDelimit)
                    End If

                    ' The sign counts toward the six characters. "-12345.6" measures "-12345" (6)
                    ' and passes, while "1234567.5" measures "1234567" (7) and fails.
                    If strData.Length <= 6 Then
                        funcValue = True
                    Else
                        funcValue = False
                    End If
                End If
            Else
                funcValue = True
            End If

            ' On failure the user gets a beep and a modal message box before the result is
            ' returned. Callers therefore must run this on the UI thread and should not show a
            ' second message of their own.
            If funcValue = False Then
                Dim strMessage As String            'メッセージボックスの内容
                Dim strCation As String             'メッセージボックスのタイトル

                'エラーメッセージの内容を設定する
                strMessage = "設定値を確認して下さい。"
                strCation = "入力エラー"
                Beep()
                MessageBox.Show(strMessage, strCation, MessageBoxButtons.OK, MessageBoxIcon.Information)
                ' Selecting all the text lets the user type over the rejected value straight away.
                objText.SelectAll()
            End If

            Return funcValue
        End Function

        ''' <summary>
        ''' 設定されている整数値どの大小関係をBoolean型の値変換して返す
        ''' </summary>
        ''' <param name="intSw">コマンドへのステータス用スイッチ</param>
        ''' <returns>等しい時false、異なる時true</returns>
        Public Shared Function ConvBoolean(ByVal intSw As Integer) As Boolean
            ' Only SW_ON maps to False. ConvBoolean(1) is False and ConvBoolean(0) is True, and
            ' any other integer also gives True.
            Dim blnSw As Boolean

            'メニューStripのスイッチのステータス値をBoolean値に変換する
            If ([SW_ON] = intSw) Then
                'メニューのチェックを入れる 
                blnSw = False
            Else
                'メニューのチェックを外す
                blnSw = True
            End If

            Return blnSw
        End Function

        ''' <summary>
        ''' Boolean型の値を整数型に変換して返す(MT4の仕様が逆になっているため使用)
        ''' </summary>
        ''' <param name="blnCheck">Boolen型のステータス</param>
        ''' <returns>等しい時false、異なる時true</returns>
        Public Shared Function ConvInteger(ByVal blnCheck As Boolean) As Integer
            ' True gives BLND_ON (0) and False gives BLND_OFF (1). Chaining the two converters
            ' returns the original switch value: ConvInteger(ConvBoolean(1)) is 1 and
            ' ConvInteger(ConvBoolean(0)) is 0.
            Dim intKeyStatus As Integer

            If blnCheck Then
                '「ＯＮ」に設定
                intKeyStatus = BLND_ON
            Else
                '「ＯＦＦ」に設定
                intKeyStatus = BLND_OFF
            End If

            Return intKeyStatus
        End Function

        ''' <summary>
        ''' オブジェクト名から制御番号を取得する
        ''' </summary>
        ''' <param name="strName">オブジェクト名</param>
        ''' <returns>制御番号</returns>
        Public Function IsContorlNo(ByVal strName As String) As Integer
            'オブジェクト名の末尾2文字のみ取得する
            Dim strNumber As String
            ' Only the last two characters are examined, so "txtValue07" yields "07" and then 7,
            ' while "cbo5" yields "o5" and then -1. A name shorter than two characters makes
            ' Substring throw ArgumentOutOfRangeException. A name ending in "-1" returns -1 as a
            ' parsed number, the same as the not-found result.
            strNumber = strName.Substring(strName.Length - 2, 2)

            '取得した値が数字に変換できればその数値を返却する
            If IsNumeric(strNumber) Then
                ' CInt of a two-character string gives at most 99. Leading zeros are dropped, so
                ' "07" becomes 7.
                Return CInt(strNumber)
            Else
                Return -1
            End If
        End Function

        ''' <summary>
        ''' 指定された数値の小数部を切り捨てた整数の取得を行う
        ''' </summary>
        ''' <param name="decValue">指定された数値</param>
        ''' <returns>小数部を切り捨てた整数</returns>
        Public Shared Function MathFix(ByVal decValue As Decimal) As Decimal
            ' The result truncates toward zero. Mod 1 on a Decimal keeps the sign of the dividend,
            ' so -2.7 Mod 1 is -0.7 and 2.7 Mod 1 is 0.7.
            Dim decRemain As Decimal
            decRemain = decValue Mod 1

            ' A zero remainder means the value is already whole, so Ceiling returns it unchanged.
            ' For example, 5 gives 5 and -5 gives -5.
            If decRemain = 0 Then
                Return Math.Ceiling(decValue)
            Else
                ' A positive fraction rounds up and is then reduced by one: 2.7 gives 3 - 1 = 2. A
                ' negative fraction only needs Ceiling, which already moves toward zero: -2.7
                ' gives -2.
                If decValue > 0 Then
                    Return Math.Ceiling(decValue) - 1
                Else
                    Return Math.Ceiling(decValue)
                End If
            End If
        End Function

        ''' <summary>
        ''' COMポートの設定を確認する
        ''' </summary>
        ''' <param name="intNo">COM番号</param>
        ''' <returns>[True]許容範囲内 [False]許容範囲外</returns>
        Public Function CheckCommNo(ByVal intNo As Integer) As Integer
            ' The port is tested by actually opening it with SerialPort's default settings and
            ' closing it again. Any exception, for example when the port does not exist or another
            ' process holds it, is turned into Error_. Nothing is rethrown.
            Dim intType As Integer

            Try
                'COM接続
                Dim objCom As New SerialPort

                ' The number is appended without padding, so 3 becomes "COM3" and 12 becomes
                ' "COM12".
                objCom.PortName = "COM" & intNo.ToString
                objCom.Open()
                objCom.Close()

                ' Success is reached only when both Open and Close completed without an exception.
                intType = [Success]

            Catch ex As Exception
                intType = [Error_]
            End Try

            Return intType
        End Function
#End Region

#Region "追加 2014-09-04"

#Region "半角に変換する関数"
        ''' <summary>
        ''' 引数の文字列を半角に変換する
        ''' </summary>
        ''' <param name="strValue">対象となる文字列</param>
        ''' <returns>半角文字列</returns>
        Public Overloads Function ConvNarrow(ByVal strValue As String()) As String()
            ' The array is changed in place, and the same array reference is returned, so the
            ' caller's array holds the narrowed strings afterwards. On a non-Japanese system
            ' nothing is touched. A Nothing array fails when Length is read.
            If Me.mintOsLanguage = OS_LANGUAGE.JPN Then
                Dim i As Integer
                For i = 0 To strValue.Length - 1
                    ' StrConv with VbStrConv.Narrow and a locale argument of 0 turns full-width
                    ' characters into their half-width forms, element by element.
                    strValue(i) = StrConv(strValue(i), VbStrConv.Narrow, 0)
                Next
            End If

            Return strValue
        End Function

        ''' <summary>
        ''' 引数の文字列を半角に変換する
        ''' </summary>
        ''' <param name="strValue">対象となる文字列</param>
        ''' <returns>半角文字列</returns>
        Public Overloads Function ConvNarrow(ByVal strValue As String) As String
            ' The single-string overload returns a new string when the stored language is JPN.
            ' Otherwise it returns the argument unchanged.
            If Me.mintOsLanguage = OS_LANGUAGE.JPN Then
                Return StrConv(strValue, VbStrConv.Narrow, 0)
            End If

            Return strValue
        End Function
#End Region

        ''' <summary>
        '''  チェックボックスの状態を設定する
        ''' </summary>
        ''' <param name="intSw">コマンドへのステータス用スイッチ</param>
        ''' <remarks>
        ''' objValue メニューのチェックステータスの設定値
        ''' intSw 設定する値(Boolean)
        ''' </remarks>
        Public Shared Sub SetLimitMessageState(ByVal objValue() As Object, ByVal intSw As Integer)
            '引数が無い時は何もしない
            If objValue Is Nothing Then
                ' A Nothing array is a no-op. An empty array also does nothing, because the loop
                ' below runs zero times.
                Exit Sub
            End If

            Dim objDropDown As Object
            Dim intCount As Integer
            For intCount = 0 To objValue.Length - 1
                objDropDown = objValue(intCount)
                ' This assignment is late bound through Object. Each element must expose a
                ' settable LimitMessage member accepting an Integer; otherwise, or when an element
                ' is Nothing, the call fails at run time.
                objDropDown.LimitMessage = intSw
            Next
        End Sub

        ''' <summary>
        '''  コンボボックスのドロップダウンの幅の計算を行う
        ''' </summary>
        ''' <param name="cbo">コンボボックス</param>
        Public Overloads Shared Sub ComboBoxAutoDropDownWidth(ByVal cbo As ComboBox)
            'コンボボックスにドロップダウンが表示される時の幅を取得する
            Dim objGraphics As Graphics = cbo.CreateGraphics()
            ' The dropdown width starts at the control's own width and grows to the widest item
            ' measured with the control's font plus 5 pixels. For Each ... As String requires
            ' every item to be a String, and any other item type throws InvalidCastException.
            Dim objFont As Font = cbo.Font
            'ドロップダウンの幅をコンボボックスの幅に設定する
            Dim newWidth As Integer = cbo.Width
            For Each strObj As String In cbo.Items
                'ドロップダウンに表示される項目の中で最も長い長さを取得する
                newWidth = CInt(Math.Max(newWidth, objGraphics.MeasureString(strObj, objFont).Width + 5))
            Next strObj
            ' The Graphics object from CreateGraphics is released once all items have been
            ' measured. The width decision below needs only the computed number.
            objGraphics.Dispose()
            'ドロップダウンのスクロールバーの幅を追加する
            If cbo.Width < newWidth Then
                'ドロップダウンに表示されているリストが[MaxDropDownItems]より多い時 ＋ 水平スクロールバーの幅追加
                If cbo.Items.Count > cbo.MaxDropDownItems Then
                    ' The scroll bar allowance is added only when the list was widened and holds
                    ' more items than MaxDropDownItems, which is when a scroll bar appears. For
                    ' example, a width of 100 and a widest item of 140.3 pixels give 145; with too
                    ' many items and a 17-pixel scroll bar, the final width is 162.
                    newWidth += SystemInformation.VerticalScrollBarWidth
                End If
                ' CInt rounds the measured width to the nearest integer, with halves going to the
                ' even neighbour. A 145.5-pixel result therefore becomes 146, and 144.5 becomes
                ' 144.
                cbo.DropDownWidth = newWidth
            Else
                ' When no item is wider than the control, the dropdown simply matches the control
                ' width. No scroll bar allowance is added in this case.
                cbo.DropDownWidth = cbo.Width
            End If
        End Sub

        ''' <summary>
        '''  コンボボックスのドロップダウンの幅の計算を行う
        ''' </summary>
        ''' <param name="cbo">コンボボックス</param>
        Public Overloads Shared Sub ComboBoxAutoDropDownWidth(ByVal cbo As NotWheelComboBox)
            'コンボボックスにドロップダウンが表示される時の幅を取得する
            Using objGraphics As Graphics = cbo.CreateGraphics()
                ' This overload computes the same width as the ComboBox version. Its Using block
                ' releases the Graphics object even if measuring throws.
                Dim objFont As Font = cbo.Font
                'ドロップダウンの幅をコンボボックスの幅に設定する
                Dim newWidth As Integer = cbo.Width
                For Each strObj As String In cbo.Items
                    'ドロップダウンに表示される項目の中で最も長い長さを取得する
                    newWidth = CInt(Math.Max(newWidth, objGraphics.MeasureString(strObj, objFont).Width + 5))
                Next strObj
                'ドロップダウンのスクロールバーの幅を追加する
                If cbo.Width < newWidth Then
                    'ドロップダウンに表示されているリストが[MaxDropDownItems]より多い時 ＋ 水平スクロールバーの幅追加
                    If cbo.Items.Count > cbo.MaxDropDownItems Then
                        ' As in the other overload, the scroll bar width is added only on the
                        ' widened path and only when the item count exceeds MaxDropDownItems.
                        newWidth += SystemInformation.VerticalScrollBarWidth
                    End If
                    cbo.DropDownWidth = newWidth
                Else
                    ' A zero width is never written to DropDownWidth, so the previous value is
                    ' kept for a control with no width. A standard ComboBox rejects DropDownWidth
                    ' values below 1.
                    If cbo.Width > 0 Then
                        cbo.DropDownWidth = cbo.Width
                    End If
                End If
            End Using
        End Sub

        ''' <summary>
        ''' Two arrays are equal when they have the same length and equal elements at every index.
        ''' Two empty arrays are equal. A Nothing argument throws when Length is read.
        ''' </summary>
        Public Shared Function ArrayEquals(ByVal obj1() As Integer, ByVal obj2() As Integer) As Boolean
            Dim i As Integer

            If obj1.Length <> obj2.Length Then
                Return False
            End If

            For i = 0 To obj1.Length - 1
                ' The first mismatch ends the comparison. For example, {1, 2} against {1, 3}
                ' returns False at index 1 without reading further.
                If obj1(i) <> obj2(i) Then
                    Return False
                End If
            Next
            Return True
        End Function

        ''' <summary>
        ''' This works the same way as the Integer overload, except that elements are compared with
        ''' the Visual Basic string operator. The result follows the project's Option Compare
        ''' setting, and that operator treats Nothing and "" as equal, so {Nothing} equals {""}.
        ''' </summary>
        Public Shared Function ArrayEquals(ByVal obj1() As String, ByVal obj2() As String) As Boolean
            Dim i As Integer

            If obj1.Length <> obj2.Length Then
                Return False
            End If

            For i = 0 To obj1.Length - 1
                If obj1(i) <> obj2(i) Then
                    Return False
                End If
            Next
            Return True
        End Function

        ''' <summary>
        ''' アルファベットの小文字に変換
        ''' </summary>
        ''' <param name="strChar">文字</param>
        ''' <returns>小文字に変換あるいは変換前の文字列</returns>
        Public Shared Function ConvertALRELIACharacter(ByVal strChar As String) As String
            '引数が１文字ではない場合
            If strChar.Length <> 1 Then
                ' Anything other than exactly one character, such as "AB" or "", is returned as it
                ' is. A Nothing argument fails on Length.
                Return strChar
            End If

            Dim strBuff As String
            '半角大文字に変換
            strBuff = strChar.ToUpper()

            Dim strReturnValue As String
            ' Every Case branch overwrites this initial value, so String.Empty is never returned.
            strReturnValue = String.Empty

            '表示する文字を変換
            Select Case strBuff
                ' The character is upper-cased before matching, so "a" and "A" both land here.
                ' Most letters come back upper-case, but B, D, N, O and T come back lower-case.
                ' For example, "B" or "b" gives "b".
                Case "A"
                    strReturnValue = "A"
                Case "B"
                    strReturnValue = "b"
                Case "C"
                    strReturnValue = "C"
                Case "D"
                    strReturnValue = "d"
                Case "E"
                    strReturnValue = "E"
                Case "F"
                    strReturnValue = "F"
                Case "G"
                    strReturnValue = "G"
                Case "H"
                    strReturnValue = "H"
                Case "I"
                    strReturnValue = "I"
                Case "J"
                    strReturnValue = "J"
                Case "K"
                    strReturnValue = "K"
                Case "L"
                    strReturnValue = "L"
                Case "M"
                    strReturnValue = "M"
                Case "N"
                    strReturnValue = "n"
                Case "O"
                    strReturnValue = "o"
                Case "P"
                    strReturnValue = "P"
                Case "Q"
                    strReturnValue = "Q"
                Case "R"
                    strReturnValue = "R"
                Case "S"
                    strReturnValue = "S"
                Case "T"
                    strReturnValue = "t"
                Case "U"
                    strReturnValue = "U"
                Case "V"
                    strReturnValue = "V"
                Case "W"
                    strReturnValue = "W"
                Case "X"
                    strReturnValue = "X"
                Case "Y"
                    strReturnValue = "Y"
                Case "Z"
                    strReturnValue = "Z"
                Case Else
                    ' Every letter A to Z has its own Case, so only other characters, such as
                    ' digits, symbols or full-width letters, reach this branch. They come back in
                    ' their original form, not upper-cased.
                    strReturnValue = strChar
            End Select

            Return strReturnValue
        End Function

        ''' <summary>
        ''' フォーマットフィルター(o/p)を取得する
        ''' </summary>
        ''' <param name="intDecimalPoint">小数点以下の桁数</param>
        ''' <returns>フォーマットフィルター</returns>
        Public Shared Function CreateFormatFilter(ByVal intDecimalPoint As Integer) As String
            ' The integer pattern "#######0" forces at least one integer digit, so 0.5 formats as
            ' "0.5" rather than ".5". A custom format does not cut off wider integers, so values
            ' above 8 digits still print in full.
            Dim sb As New StringBuilder
            sb.Append("#######0") '整数部の桁数を設定する
            ' Zero or a negative count adds no decimal part. For example, 2 gives "#######0.00"
            ' and 0 gives "#######0"; values formatted with a pattern that has fixed decimals are
            ' rounded to that many places.
            If intDecimalPoint > 0 Then
                '小数点以下の桁数を設定する
                sb.Append(".")
                Dim i As Integer
                For i = 1 To intDecimalPoint
                    sb.Append("0")
                Next i
            End If

            '文字列で返す
            Return sb.ToString()
        End Function

        ''' <summary>
        ''' パターンの数値を求める
        ''' </summary>
        ''' <param name="intPattNum">パターン数</param>
        ''' <returns>ステップの数</returns>
        Public Function GetStepNumOfOnePattern(ByVal intPattNum As Integer) As Integer
            'パターン1に対して99ステップ
            '2～5パターンの合計で99ステップを設定することができる
            Dim intListSTPn As Integer() = New Integer() {99, 49, 33, 24, 19, 16, 14, 12, 11, 9, 9, 8, 7, 7, 6}
            ' Each table entry is 99 \ n for n patterns. For example, 4 patterns give 24 steps
            ' each, 96 in total, which stays within 99. Valid arguments are 1 to 15; 0, negatives
            ' and 16 or more throw IndexOutOfRangeException.
            Return intListSTPn(intPattNum - 1)
        End Function

        ''' <summary>
        ''' DES方式により暗号化する
        ''' </summary>
        ''' <param name="str">暗号化する文字列</param>
        ''' <param name="key">鍵</param>
        ''' <returns>暗号化された文字列</returns>
        ''' <remarks>
        '''   DESCryptoServiceProviderは、パスワードを置換法のみで暗号化する
        '''   CryptoStramは、データからデータへ暗号化・復号する場合に、内部で符号化して返すため、変換処理が必要
        ''' </remarks>
        Public Function EncryptString(ByVal str As String, ByVal key As String) As String
            'バイト配列に変換
            Dim bytesWork As Byte() = Encoding.UTF8.GetBytes(str)

            '暗号化オブジェクト(変換対象、作成パラメータ、出力ストリーム、出力用、入力用、モード)の生成
            Dim objDES As DESCryptoServiceProvider = New DESCryptoServiceProvider()
            '鍵生成
            Dim bytesKey As Byte() = Encoding.UTF8.GetBytes(key)
            ' The key string's UTF-8 bytes are fitted to the provider's key length, which is 8
            ' bytes for DES, by ResizeBytesArray. DecryptString repeats exactly this derivation,
            ' so decryption must be given the same key string.
            objDES.Key = ResizeBytesArray(bytesKey, objDES.Key.Length)
            ' The IV is built from the same key bytes at the IV length (also 8), so key and IV
            ' depend only on the key string. Changing either derivation here requires the same
            ' change in DecryptString, or existing encrypted strings can no longer be read.
            objDES.IV = ResizeBytesArray(bytesKey, objDES.IV.Length)

            '暗号化の準備
            Dim ms As MemoryStream = New MemoryStream()
            ' DESCryptoServiceProvider defaults to CBC mode with PKCS7 padding. The output is
            ' therefore a whole number of 8-byte blocks: 5 bytes of text give 8, and 8 bytes give
            ' 16, because a full padding block is added.
            Dim transform As ICryptoTransform = objDES.CreateEncryptor()
            Dim cs As CryptoStream = New CryptoStream(ms, transform, CryptoStreamMode.Write)
            '暗号化処理
            cs.Write(bytesWork, 0, bytesWork.Length)
            ' FlushFinalBlock writes the padded last block into the memory stream. The array must
            ' be read only after this call, or the final block would be missing.
            cs.FlushFinalBlock()
            Dim bytesTransWork As Byte() = ms.ToArray()

            'ファイナル処理(開放)
            cs.Close()
            ms.Close()

            ' Base64 turns the blocks into text: 8 bytes become 12 characters and 16 bytes become
            ' 24.
            Return Convert.ToBase64String(bytesTransWork)
        End Function

        ''' <summary>
        ''' DES方式により復号化する
        ''' </summary>
        ''' <param name="str">復号化する文字列</param>
        ''' <returns>復号化された文字列</returns>
        Public Function DecryptString(ByVal str As String, ByVal key As String) As String
            '暗号化オブジェクト(変換対象、作成パラメータ、出力ストリーム、出力用、入力用、モード)の生成
            Dim objDES As DESCryptoServiceProvider = New DESCryptoServiceProvider()
            '鍵生成
            Dim bytesKey As Byte() = Encoding.UTF8.GetBytes(key)
            ' The key is derived exactly as in EncryptString, so a string encrypted with one key
            ' string decrypts only with that same key string.
            objDES.Key = ResizeBytesArray(bytesKey, objDES.Key.Length)
            objDES.IV = ResizeBytesArray(bytesKey, objDES.IV.Length)

            ' Text that is not valid Base64 throws FormatException here, before any decryption is
            ' attempted.
            Dim bytesData As Byte() = Convert.FromBase64String(str)

            '復号化の準備
            Dim ms As MemoryStream = New MemoryStream(bytesData)
            ' A wrong key usually surfaces as a CryptographicException when the padding is checked
            ' during reading, not at this point.
            Dim transform As ICryptoTransform = objDES.CreateDecryptor()
            Dim cs As CryptoStream = New CryptoStream(ms, transform, CryptoStreamMode.Read)

            'ストリームからデータを読み取る
            Dim sr As StreamReader = New StreamReader(cs, Encoding.UTF8)
            ' ReadToEnd pulls every decrypted block through the CryptoStream and decodes the bytes
            ' as UTF-8, the encoding EncryptString used.
            Dim result As String = sr.ReadToEnd()

            'ファイナル処理(開放)
            sr.Close()
            cs.Close()
            ms.Close()

            Return result
        End Function

        ''' <summary>
        ''' 一部のアルゴリズムは鍵長に制約があるため、バイト配列を指定の長さに変換する
        ''' </summary>
        ''' <param name="bytes">変換するバイト配列</param>
        ''' <param name="newSize">変換後の鍵長</param>
        ''' <remarks>
        '''   短い場合：先頭からコピーし、残りは0のままとする
        '''   長い場合：先頭から周期的にXORする
        ''' </remarks>
        Private Function ResizeBytesArray(ByVal bytes As Byte(), ByVal newSize As Integer) As Byte()
            ' For example, with newSize 8 and 10 input bytes, bytes 0 to 7 land in positions 0 to
            ' 7, since XOR with zero is a copy. Bytes 8 and 9 are then XORed into positions 0 and
            ' 1. An input of exactly newSize bytes takes the copy branch unchanged.
            Dim newBytes As Byte() = New Byte(newSize - 1) {}
            Dim i As Integer
            If bytes.Length <= newSize Then
                'short < new
                For i = 0 To bytes.Length - 1 Step 1
                    newBytes(i) = bytes(i)
                Next
            Else
                'short > new
                Dim pos As Integer = 0
                For i = 0 To bytes.Length - 1 Step 1
                    ' pos wraps to 0 after the last position, so input of any length folds into
                    ' the fixed-size result.
                    newBytes(pos) = newBytes(pos) Xor bytes(i)
                    pos += 1
                    If pos >= newBytes.Length Then
                        pos = 0
                    End If
                Next
            End If

            Return newBytes
        End Function

        ''' <summary>
        ''' 通信応答データの最終桁の解釈
        ''' </summary>
        ''' <param name="intData">存在値</param>
        ''' <returns>設定値</returns>
        ''' <history>
        ''' 2014.02.26_002 [仕掛]
        ''' </history>
        Public Function IsComSndResopce(ByVal intData As Integer) As String

            ' The numbers 1 to 24 each map to a fixed five-character string beginning with a
            ' space. 0, negative numbers and anything above 24 get the same string as 1.
            ' IsComReqResopce reverses the mapping: IsComReqResopce(IsComSndResopce(7)) is
            ' "00007", while 25 comes back as "00001".
            Select Case intData
                Case 1
                    Return " N7N1"
                Case 2
                    Return " N7N2"
                Case 3
                    Return " N7O1"
                Case 4
                    Return " N7O2"
                Case 5
                    Return " N7E1"
                Case 6
                    Return " N7E2"
                Case 7
                    Return " N8N1"
                Case 8
                    Return " N8N2"
                Case 9
                    Return " N8O1"
                Case 10
                    Return " N8O2"
                Case 11
                    Return " N8E1"
                Case 12
                    Return " N8E2"
                Case 13
                    Return " B7N1"
                Case 14
                    Return " B7N2"
                Case 15
                    Return " B7O1"
                Case 16
                    Return " B7O2"
                Case 17
                    Return " B7E1"
                Case 18
                    Return " B7E2"
                Case 19
                    Return " B8N1"
                Case 20
                    Return " B8N2"
                Case 21
                    Return " B8O1"
                Case 22
                    Return " B8O2"
                Case 23
                    Return " B8E1"
                Case 24
                    Return " B8E2"
                Case Else
                    'デフォルト値 N7N1
                    Return " N7N1"
            End Select
        End Function

        ''' <summary>
        ''' 通信設定の文字列から設定値を取得する
        ''' </summary>
        ''' <param name="strData">通信設定の文字列</param>
        ''' <returns>設定値</returns>
        Public Function IsComReqResopce(ByVal strData As String) As String

            ' Each setting is accepted with or without the leading space that IsComSndResopce
            ' adds. The result is the 1 to 24 position as a five-digit, zero-padded string. Other
            ' spellings, such as lower case or a trailing space, fall to Case Else.
            Select Case strData
                Case " N7N1", "N7N1"
                    Return "00001"
                Case " N7N2", "N7N2"
                    Return "00002"
                Case " N7O1", "N7O1"
                    Return "00003"
                Case " N7O2", "N7O2"
                    Return "00004"
                Case " N7E1", "N7E1"
                    Return "00005"
                Case " N7E2", "N7E2"
                    Return "00006"
                Case " N8N1", "N8N1"
                    Return "00007"
                Case " N8N2", "N8N2"
                    Return "00008"
                Case " N8O1", "N8O1"
                    Return "00009"
                Case " N8O2", "N8O2"
                    Return "00010"
                Case " N8E1", "N8E1"
                    Return "00011"
                Case " N8E2", "N8E2"
                    Return "00012"
                Case " B7N1", "B7N1"
                    Return "00013"
                Case " B7N2", "B7N2"
                    Return "00014"
                Case " B7O1", "B7O1"
                    Return "00015"
                Case " B7O2", "B7O2"
                    Return "00016"
                Case " B7E1", "B7E1"
                    Return "00017"
                Case " B7E2", "B7E2"
                    Return "00018"
                Case " B8N1", "B8N1"
                    Return "00019"
                Case " B8N2", "B8N2"
                    Return "00020"
                Case " B8O1", "B8O1"
                    Return "00021"
                Case " B8O2", "B8O2"
                    Return "00022"
                Case " B8E1", "B8E1"
                    Return "00023"
                Case " B8E2", "B8E2"
                    Return "00024"
                ' "00000" is outside the 1 to 24 range, so callers can tell an unrecognised
                ' setting apart from every valid one.
                Case Else
                    'デフォルト値
                    Return "00000"
            End Select
        End Function
#End Region


#Region "機能：構造体変数定義"
        ''' <summary>
        ''' The structure holds only references and numbers. The four item arrays and
        ''' intSelectedIndex are Nothing until assigned, and nudLimit is all zeros. Copying a
        ''' COMBO_INFO copies the array references, so both copies share the same elements.
        ''' </summary>
        Public Structure COMBO_INFO
            Public strCommand As String

            ''' <summary>データの項目名を表示</summary>
            Public strCaption As String

            ''' <summary>コンボボックスの数</summary>
            Public intComboCount As Integer
            ''' <summary>コンボボックスに設定するデータ1</summary>
            Public strItems1 As String()
            ''' <summary>コンボボックスに設定するデータ2</summary>
            Public strItems2 As String()
            ''' <summary>コンボボックスに設定するデータ3</summary>
            Public strItems3 As String()
            ''' <summary>コンボボックスに設定するデータ4</summary>
            Public strItems4 As String()
            ''' <summary>コンボボックスに設定するデータ構成</summary>
            Public intSelectedIndex As Integer()
            ''' <summary>設定項目の初期値</summary>
            Public decNUDValue As Decimal
            ''' <summary>設定する項目のリミット値</summary>
            Public nudLimit As LIMIT_PARAM

        End Structure


        ''' <summary>
        ''' 設定値の範囲を表す構造体
        ''' </summary>
        <CLSCompliant(True)> _
        Public Structure SET_DATA
            ''' <summary>順番</summary>
            Public intIdx As Integer
            ''' <summary>設定コマンド</summary>
            Public strCmd As String
            ''' <summary>データ</summary>
            Public intData As Integer
        End Structure



#End Region
    End Class
End Namespace
