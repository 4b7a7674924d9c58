' Holds the trend view's global state and keeps it on disk: gTrendSetting says what is plotted and
' how, gTrendInfo holds the sampled values in fixed 60,000-entry buffers per slot, and the tables
' map item indices to captions and command codes. InitilizeTrendPara is the start-up path: it
' fills defaults, overlays the parameter file from the user's documents folder, then builds fresh
' sample buffers. TrendPara_SaveFile and TrendPara_LoadFile keep the settings in a small labelled
' text file, while TrendData_SaveFile and TrendData_LoadFile write and read a whole recording,
' header lines first and then one row per sample built by GetOneRowTrendData. Each loader reads
' its writer's output by position, so the two sides of a pair must change together; decimal-point
' and type information travels per device address through GetType_DPToSaveFile and
' SetSlotByAddress. Both file kinds use code page 932 and record their own CSV separator and
' decimal symbol in their first two lines.
Option Explicit On
Imports System.IO
Imports System.Text

Public Module mTrendMemo
    ''' <summary>
    ''' Read and written by the load, save and D.P. routines below; its AISet and DOSet arrays stay
    ''' Nothing until InitilizeSetting ReDims them, so that must run before anything indexes a slot.
    ''' </summary>
    Public gTrendSetting As TREND_SETTINGS
    ''' <summary>
    ''' One settings record for the whole view: X-axis range and start, monitored address, refresh
    ''' period, both Y-axis ranges and titles, plot background colours, and per-slot settings for 16
    ''' AI and 7 DO slots. Assigning the Structure copies its fields, but AISet and DOSet are
    ''' arrays, so a copy still shares them unless they are cloned, as TrendData_LoadFile does
    ''' before it edits the slots.
    ''' </summary>
    Public Structure TREND_SETTINGS
        ''' <summary>
        ''' Index into the columns of gstrInterval, matching TREND_IDX_1Min through TREND_IDX_Auto
        ''' (0 to 7).
        ''' </summary>
        Public intXRangeIdx As Integer          '軸時間幅のインデックス
        Public intXStartHourIdx As Integer      '軸表示開始時
        Public intXStartMinIdx As Integer       '軸表示開始分
        ''' <summary>
        ''' Only the date part is written to a data file, as yyyy/MM/dd; hour and minute travel
        ''' separately as intXStartHourIdx and intXStartMinIdx.
        ''' </summary>
        Public dteXStartDate As DateTime
        Public intMonitorAdr As Integer         'モニタアドレス
        Public intCircle As Integer             '更新周期
        ''' <summary>
        ''' Decimal in spite of the prefix; TrendPara_LoadFile parses these through Double and then
        ''' converts to Decimal.
        ''' </summary>
        Public dblYLeftMin As Decimal           '左軸下限
        Public dblYLeftMax As Decimal           '左軸上限
        Public dblYRightMin As Decimal          '右軸下限
        Public dblYRightMax As Decimal          '右軸上限
        Public strYLeftTitle As String          '左軸タイトル
        Public strYRightTitle As String         '右軸タイトル
        Public objAIBackColor As Color
        Public objDOBackColor As Color
        '設定グラフ
        Public AISet() As TREND_GRAPH
        ''' <summary>
        ''' After ReDim, AISet holds slots 0 to 15 and DOSet slots 0 to 6; file rows list AI slots
        ''' first, so DO slot i shows up at combined position i + 16.
        ''' </summary>
        Public DOSet() As TREND_GRAPH
    End Structure
    ''' <summary>
    ''' Values kept in TREND_GRAPH.intYAxis as plain Integers; InitilizeSetting puts AI slot 2 on
    ''' the right axis and every other slot on the left.
    ''' </summary>
    Public Enum YAXIS As Integer
        AXISLEFT = 0
        AXISRIGHT = 1
    End Enum
    ''' <summary>
    ''' Settings for one plotted channel: device address, item index into the name tables, Y axis,
    ''' line colour, caption, enabled flag and data type code.
    ''' </summary>
    Public Structure TREND_GRAPH
        Public intAdr As Integer           'アドレス
        ''' <summary>
        ''' For AI slots an index into gstrAIName (0 to 20), for DO slots into gstrDOName (0 to 18).
        ''' Index 0 counts as unselected: GetOneRowTrendData writes an empty cell for such a slot.
        ''' </summary>
        Public intSelIdx As Integer        'リスト選択
        Public intYAxis As Integer         '左右軸（YAXIS enum）
        Public objColor As Color           '色
        Public strTitle As String          '軸のタイトル
        Public blnCheck As Boolean         '有効チェック
        Public intType As Integer          '種別(0:AI_FU 1:AI_PV 2:AI_Other 3:DO_Dou): フォーマットに利用(0.）
    End Structure
    ''' <summary>
    ''' Codes returned by gGetAIDataType and kept in intType; TrendData_SaveFile writes them on its
    ''' type line and TrendData_LoadFile reads them back unchanged.
    ''' </summary>
    Public Const TREND_TYPE_FU As Integer = 0       'FU
    Public Const TREND_TYPE_AI As Integer = 1       'PV1
    Public Const TREND_TYPE_TIME As Integer = 2     'TIM
    Public Const TREND_TYPE_DO As Integer = 4


    ''' <summary>
    ''' An upper bound, not a count: arrays declared with it hold 60,000 entries (0 to 59,999), and
    ''' a wrapped buffer saves a data count of 60,000.
    ''' </summary>
    Public Const TREND_MAX_DATA As Integer = 59999      '確認済み
    ''' <summary>
    ''' Also upper bounds: 16 AI slots and 7 DO slots, 23 in all. Several file layouts place DO
    ''' fields right after the 16 AI fields, so DO slot i often sits at AI count + i.
    ''' </summary>
    Public Const TREND_MAX_AIIDX As Integer = 15
    Public Const TREND_MAX_DOIDX As Integer = 6
    Public Const TREND_MAX_AXISTITLE As Integer = 16
    Public Const TREND_MAX_DONAME As Integer = 10

    ''' <summary>
    ''' Address range scanned by GetType_DPToSaveFile: a slot whose intAdr lies outside 1 to 99 gets
    ''' no type or D.P. tag in a data file. New slots start at address 1.
    ''' </summary>
    Public Const TREND_ADRMAX As Integer = 99
    Public Const TREND_ADRMIN As Integer = 1
    Public Const TREND_AXISMAX As Long = 29999
    Public Const TREND_AXISMIN As Long = -19999
    ''' <summary>
    ''' Markers stored in decData in place of a sample. GetOneRowTrendData turns TREND_OVER,
    ''' TREND_UNDER, TREND_ERROR and TREND_NODATA into HHHHH, LLLLL, * and an empty cell, and
    ''' TrendData_LoadFile maps those texts back, so each decimal and its text must stay paired.
    ''' </summary>
    Public Const TREND_OVER As Decimal = 99999D
    Public Const TREND_UNDER As Decimal = -99999D
    Public Const TREND_OVER_STR As String = "HHHHH"
    Public Const TREND_UNDER_STR As String = "LLLLL"
    Public Const TREND_NUL_STR As String = "     "
    Public Const TREMD_BAR_STR As String = " ----"
    ''' <summary>
    ''' The row writer compares decData with these codes by exact equality, so a stored value prints
    ''' as a marker only when it equals the code exactly.
    ''' </summary>
    Public Const TREND_NAK As Decimal = 1000000D
    Public Const TREND_ERROR As Decimal = 1000001D
    Public Const TREND_ERROR_STR As String = "*"
    Public Const TREND_NODATA As Decimal = 1000002
    Public Const TREND_STR_DATA As Decimal = 1000003
    Public Const CHART_HOLE As Decimal = -100000D

    ''' <summary>
    ''' Start-up information from the system layer: the OS language, which is the first index of
    ''' every two-row name table below and so must be 0 or 1, plus the OS decimal symbol and CSV
    ''' separator. The file routines read these fields at call time.
    ''' </summary>
    Public gTransToTrend As SystemDef.SystemDefWrap.cSystemDef.TransToTrendInfo         '2012.11.6

    'TrendForm Use Field

    'AIコマンド表示
    Public gstrAI(,) As String = { _
        {"UF", "PV1：測定値温度", "SV：現在設定値", "TIM：経過時間", "MV1：主制御操作量", "MV2：副制御操作量", _
         "STP：ｽﾃｯﾌﾟ番号", "PA：ﾊﾟﾀｰﾝ番号", _
         "P1：PID NO.1(低温)の比例帯設定 ", "I1：PID NO.1(低温)の積分時間設定", "D1：PID NO.1(低温)の微分時間設定", _
         "P2：PID NO.2(中温)の比例帯設定 ", "I2：PID NO.2(中温)の積分時間設定", "D2：PID NO.2(中温)の微分時間設定", _
         "P3：PID NO.3(高温)の比例帯設定 ", "I3：PID NO.3(高温)の積分時間設定", "D3：PID NO.3(高温)の微分時間設定", _
         "CM1：CT1電流値ﾓﾆﾀ", "PC1：PID NO.1(低温)の副制御比例帯設定", "PC2：PID NO.2(中温)の副制御比例帯設定", _
         "PC3：PID NO.3(高温)の副制御比例帯設定"}, _
        {"UF", "PV1:Temp", "SV:Control setting", "TIM:Elapsed time", "MV1:Primary control operating amount", _
         "MV2:Secondary control operating amount", "STP:Step No.", "PA:Pattern No.", _
         "P1:PID No.1 Proportional band", "I1:PID No.1 Integral time", "D1:PID No.1 Derivative time", _
         "P2:PID No.2 Proportional band", "I2:PID No.2 Integral time", "D2:PID No.2 Derivative time", _
         "P3:PID No.3 Proportional band", "I3:PID No.3 Integral time", "D3:PID No.3 Derivative time", _
         "CM1:CT1 current value monitor", "PC1:PID No.1 Secondary control proportional band", _
         "PC2:PID No.2 Secondary control proportional band", "PC3:PID No.3 Secondary control proportional band"}}
    'AIリストボックス名前
    Public gstrAIName(,) As String = { _
        {"UF", "PV1", "SV", "TIM", "MV1", "MV2", "STP", "PA", "P1", "I1", "D1", "P2", "I2", "D2", "P3", "I3", "D3", _
         "CM1", "PC1", "PC2", "PC3"}, _
        {"UF", "PV1", "SV", "TIM", "MV1", "MV2", "STP", "PA", "P1", "I1", "D1", "P2", "I2", "D2", "P3", "I3", "D3", _
         "CM1", "PC1", "PC2", "PC3"}}
    'AIコマンドリスト
    Public gstrAICmd() As String = {"", "PV1", " SV", "TIM", "MV1", "MV2", "STP", " PA", " P1", " I1", " D1", _
                                    " P2", " I2", " D2", " P3", " I3", " D3", "CM1", "PC1", "PC2", "PC3"}
    'DOコマンド表示
    Public gstrDO(,) As String = { _
        {"未設定", "イベント出力１", "イベント出力２", "イベント出力３", "イベント出力４", _
         "タイムシグナル出力１", "タイムシグナル出力２", "タイムシグナル出力３", "タイムシグナル出力４", _
         "タイム出力", "主制御出力", "運転中／エンドシグナル出力", _
         "パターン選択１DI", "パターン選択２DI", "パターン選択３DI", "パターン選択４DI", _
         "運転／停止DI", "保持DI", "ステップ送りDI"}, _
        {"N/A", "Event1", "Event2", "Event3", "Event4", _
         "Time signal1", "Time signal2", "Time signal3", "Time signal4", _
         "Time", "Primary control", "RUN/END signal", _
         "DI1", "DI2", "DI3", "DI4", _
         "Start/Stop DI", "Hold DI", "Step DI"}}
    'DOリストボックス名前
    Public gstrDOName(,) As String = { _
        {"未設定", "ｲﾍﾞﾝﾄ1", "ｲﾍﾞﾝﾄ2", "ｲﾍﾞﾝﾄ3", "ｲﾍﾞﾝﾄ4", _
         "ﾀｲﾑｼｸﾞﾅﾙ1", "ﾀｲﾑｼｸﾞﾅﾙ2", "ﾀｲﾑｼｸﾞﾅﾙ3", "ﾀｲﾑｼｸﾞﾅﾙ4", _
         "ﾀｲﾑ", "主制御", "運転/ｴﾝﾄﾞｼｸﾞﾅﾙ", _
         "ﾊﾟﾀｰﾝ1DI", "ﾊﾟﾀｰﾝ2DI", "ﾊﾟﾀｰﾝ3DI", "ﾊﾟﾀｰﾝ4DI", _
         "運転/停止", "保持", "ｽﾃｯﾌﾟ送り"}, _
        {"N/A", "Event1", "Event2", "Event3", "Event4", _
         "Time1", "Time2", "Time3", "Time4", _
         "Time", "Primary control", "RUN/END", _
         "DI1", "DI2", "DI3", "DI4", _
         "Start/Stop", "Hold", "Step"}}
    'DOコマンドリスト
    Public gstrDOCmd() As String = {"", "OM1", "OM1", "OM1", "OM1", "OM2", "OM2", "OM2", "OM2", _
                                    "OM3", "OM3", "OM3", "EM1", "EM1", "EM1", "EM1", "EM2", "EM2", "EM2"}
    ''' <summary>
    ''' Interval captions: the row is the language, the column the range index, lined up with
    ''' TREND_IDX_1Min to TREND_IDX_Auto below; for example intXRangeIdx 3 shows as "1hour" in the
    ''' second row.
    ''' </summary>
    Public gstrInterval(,) As String = { _
        {"1分", "2分", "10分", "1時間", "2時間", "12時間", "24時間", "自動"}, _
        {"1min", "2mins", "10mins", "1hour", "2hours", "12hours", "24hours", "AUTO"}}
    '' Setting Tab  定数の定義
    Public Const TREND_IDX_1Min As Integer = 0 ' 0 1 min
    Public Const TREND_IDX_2Min As Integer = 1 ' 1 2 min
    Public Const TREND_IDX_10Min As Integer = 2 ' 2 10 min
    Public Const TREND_IDX_1Hour As Integer = 3 ' 3 1hour
    Public Const TREND_IDX_2Hour As Integer = 4 ' 4 2hour
    Public Const TREND_IDX_12Hour As Integer = 5 ' 5 12 hour
    Public Const TREND_IDX_24Hour As Integer = 6 ' 6 24 hour
    Public Const TREND_IDX_Auto As Integer = 7

    ''' <summary>
    ''' Positions in gstrAI, gstrAIName and gstrAICmd, and the values kept in AISet(...).intSelIdx.
    ''' For example TREND_IDX_TIM = 3 picks the name and command TIM, while TREND_IDX_SV = 2 picks
    ''' the command " SV", since two-letter codes are padded to three characters with a leading
    ''' space.
    ''' </summary>
    Public Const TREND_IDX_FU As Integer = 0            'FU
    Public Const TREND_IDX_PV1 As Integer = 1 ' Trend IDX const  1 PV1
    Public Const TREND_IDX_SV As Integer = 2 '2 SV
    Public Const TREND_IDX_TIM As Integer = 3 '3 TIM
    Public Const TREND_IDX_MV1 As Integer = 4 '4 MV1
    Public Const TREND_IDX_MV2 As Integer = 5 '5 MV2
    Public Const TREND_IDX_STP As Integer = 6  '6 STP
    Public Const TREND_IDX_PA As Integer = 7  '7 PA
    Public Const TREND_IDX_P1 As Integer = 8  '8 P1
    Public Const TREND_IDX_I1 As Integer = 9  '9 I1
    Public Const TREND_IDX_D1 As Integer = 10 '10 D1
    Public Const TREND_IDX_P2 As Integer = 11 '11 P2
    Public Const TREND_IDX_I2 As Integer = 12 '12 I2
    Public Const TREND_IDX_D2 As Integer = 13 '13 D2
    Public Const TREND_IDX_P3 As Integer = 14 '14 P3
    Public Const TREND_IDX_I3 As Integer = 15 '15 I3
    Public Const TREND_IDX_D3 As Integer = 16 '16 D3
    Public Const TREND_IDX_CM1 As Integer = 17 '17 CM1()
    Public Const TREND_IDX_PC1 As Integer = 18 '18 PC1
    Public Const TREND_IDX_PC2 As Integer = 19 '19 PC2
    Public Const TREND_IDX_PC3 As Integer = 20 '20 PC3

    '伝文の定義
    Public Const TREND_IDX_NO As Integer = 0
    ''' <summary>
    ''' Positions in gstrDO, gstrDOName and gstrDOCmd, and the values of DOSet(...).intSelIdx. The
    ''' name parts follow the groups in gstrDOCmd: 1 to 4 use OM1, 5 to 8 OM2, 9 to 11 OM3, 12 to 15
    ''' EM1 and 16 to 18 EM2, so TREND_IDX_OUT2_TIME3 = 7 maps to OM2. Index 0 has an empty command
    ''' and the unset caption.
    ''' </summary>
    Public Const TREND_IDX_OUT1_EVENT1 As Integer = 1
    Public Const TREND_IDX_OUT1_EVENT2 As Integer = 2
    Public Const TREND_IDX_OUT1_EVENT3 As Integer = 3
    Public Const TREND_IDX_OUT1_EVENT4 As Integer = 4
    Public Const TREND_IDX_OUT2_TIME1 As Integer = 5
    Public Const TREND_IDX_OUT2_TIME2 As Integer = 6
    Public Const TREND_IDX_OUT2_TIME3 As Integer = 7
    Public Const TREND_IDX_OUT2_TIME4 As Integer = 8
    Public Const TREND_IDX_OUT3_TIME As Integer = 9
    Public Const TREND_IDX_OUT3_PRIMARY As Integer = 10
    Public Const TREND_IDX_OUT3_RUNEND As Integer = 11
    Public Const TREND_IDX_DI1_DI1 As Integer = 12
    Public Const TREND_IDX_DI1_DI2 As Integer = 13
    Public Const TREND_IDX_DI1_DI3 As Integer = 14
    Public Const TREND_IDX_DI1_DI4 As Integer = 15
    Public Const TREND_IDX_DI2_STARTSTOP As Integer = 16
    Public Const TREND_IDX_DI2_HOLD As Integer = 17
    Public Const TREND_IDX_DI2_STEP As Integer = 18

    ''' <summary>
    ''' Sample storage for one slot: decData holds values whose index matches the time stamp at the
    ''' same index in TREND_INFO, and strData is a text column of the same length. intValDP is not
    ''' created here; it stays Nothing until InitilizeData ReDims it to 60,000 entries.
    ''' </summary>
    Public Class TREND_DATA
        Public decData(TREND_MAX_DATA) As Decimal
        Public strData(TREND_MAX_DATA) As String
        'カラム情報
        Public intValDP As Integer()            'データ小数点
        ''' <summary>
        ''' One D.P. value for the whole slot. TrendData_SaveFile writes it per address as
        ''' "chNN:value", TrendData_LoadFile puts it back through SetSlot, and SetParamDPValue
        ''' copies it out for PV1 and SV slots.
        ''' </summary>
        Public intchValDP As Integer            'データ小数点(変更時の変数)
        ''' <summary>
        ''' Type text for the data file, written per address on the start-time line and restored
        ''' from there by SetSlotByAddress.
        ''' </summary>
        Public strType As String                 '型　ＤＡＴＡファイル用

        ''' <summary>
        ''' Clears both sample arrays in place, walking strData's length; decData is declared with
        ''' the same bound, so the shared index stays in range. intValDP, intchValDP and strType are
        ''' left as they are.
        ''' </summary>
        Friend Sub Initialize()
            Dim intIdx As Integer
            For intIdx = 0 To strData.Length - 1
                strData(intIdx) = String.Empty
                decData(intIdx) = 0
            Next
        End Sub
    End Class

    ''' <summary>
    ''' Sample buffer and run state behind gTrendInfo: one time stamp per index in mdteXData, and
    ''' for each AI and DO slot a TREND_DATA whose decData at that same index holds the sample.
    ''' intDataIndex is the newest written index, and blnDataOverMax marks that writing wrapped past
    ''' TREND_MAX_DATA, which TrendData_SaveFile uses to write the oldest sample first. Each
    ''' property locks mobjLoc for its single get or set only, so a series of calls is not one
    ''' atomic step.
    ''' </summary>
    Public Class TREND_INFO
        ''' <summary>
        ''' Lock object for every accessor; being private, only this class locks on it.
        ''' </summary>
        Private mobjLoc As New Object
        Private mstrFileName As String
        Private mblnTrend As Boolean
        ''' <summary>
        ''' Once set, the oldest sample sits at intDataIndex + 1 rather than at index 0.
        ''' </summary>
        Private mblnDataOverMax As Boolean
        Private mintDataOverCount As Integer
        Private mintSaveIndex As Integer
        Private mintSaveCount As Integer
        Private mblnClearGraph As Boolean
        Private mdteTrendStart As DateTime
        Private mdteTrendEnd As DateTime
        Private mintRealTimeDrawIndex As Integer
        ''' <summary>
        ''' Index of the newest stored sample; InitilizeData sets -1 for an empty buffer, so before
        ''' wrapping the sample count is intDataIndex + 1.
        ''' </summary>
        Private mintDataIndex As Integer
        ''' <summary>
        ''' One time stamp per sample index, shared by all slots; Initialize resets every entry to
        ''' the DateTime default.
        ''' </summary>
        Private mdteXData(TREND_MAX_DATA) As DateTime
        Private mAIData(TREND_MAX_AIIDX) As TREND_DATA
        Private mDOData(TREND_MAX_DOIDX) As TREND_DATA
        Private mintMonitorPANo As Integer
        Private mintMonitorStepNo As Integer
        ''' <summary>
        ''' Creates one TREND_DATA per slot, 16 AI and 7 DO, so AIData and DOData return an object
        ''' for any index in range unless a caller assigns Nothing through their setters.
        ''' </summary>
        Public Sub New()
            Dim intIdx As Integer
            For intIdx = 0 To mAIData.Length - 1
                mAIData(intIdx) = New TREND_DATA
            Next
            For intIdx = 0 To mDOData.Length - 1
                mDOData(intIdx) = New TREND_DATA
            Next
        End Sub

        ''' <summary>
        ''' Clears all time stamps and every slot's sample arrays while holding the lock. Index,
        ''' flag and time properties are not reset here; InitilizeData sets them separately.
        ''' </summary>
        Public Sub Initialize()
            SyncLock mobjLoc
                Dim intIdx As Integer

                For intIdx = 0 To mdteXData.Length - 1
                    mdteXData(intIdx) = Nothing
                Next
                For Each objAIData As TREND_DATA In mAIData
                    objAIData.Initialize()
                Next
                For Each objDOData As TREND_DATA In mDOData
                    objDOData.Initialize()
                Next
            End SyncLock
        End Sub
        ''' <summary>
        ''' Every property from here on follows one pattern: take the lock, read or write a single
        ''' field, release.
        ''' </summary>
        Public Property StrFileName() As String
            Get
                SyncLock mobjLoc
                    Return mstrFileName
                End SyncLock
            End Get
            Set(ByVal objValue As String)
                SyncLock mobjLoc
                    mstrFileName = objValue
                End SyncLock
            End Set
        End Property
        ''' <summary>
        ''' TrendData_SaveFile checks this flag and shows no error dialog while it is set.
        ''' </summary>
        Public Property blnTrend() As Boolean
            Get
                SyncLock mobjLoc
                    Return mblnTrend
                End SyncLock
            End Get
            Set(ByVal objValue As Boolean)
                SyncLock mobjLoc
                    mblnTrend = objValue
                End SyncLock
            End Set
        End Property
        Public Property blnDataOverMax() As Boolean
            Get
                SyncLock mobjLoc
                    Return mblnDataOverMax
                End SyncLock
            End Get
            Set(ByVal objValue As Boolean)
                SyncLock mobjLoc
                    mblnDataOverMax = objValue
                End SyncLock
            End Set
        End Property
        Public Property intDataOverCount() As Integer
            Get
                SyncLock mobjLoc
                    Return mintDataOverCount
                End SyncLock
            End Get
            Set(ByVal objValue As Integer)
                SyncLock mobjLoc
                    mintDataOverCount = objValue
                End SyncLock
            End Set
        End Property
        Public Property intSaveIndex() As Integer
            Get
                SyncLock mobjLoc
                    Return mintSaveIndex
                End SyncLock
            End Get
            Set(ByVal objValue As Integer)
                SyncLock mobjLoc
                    mintSaveIndex = objValue
                End SyncLock
            End Set
        End Property
        Public Property intSaveCount() As Integer
            Get
                SyncLock mobjLoc
                    Return mintSaveCount
                End SyncLock
            End Get
            Set(ByVal objValue As Integer)
                SyncLock mobjLoc
                    mintSaveCount = objValue
                End SyncLock
            End Set
        End Property
        Public Property blnClearGraph() As Boolean
            Get
                SyncLock mobjLoc
                    Return mblnClearGraph
                End SyncLock
            End Get
            Set(ByVal objValue As Boolean)
                SyncLock mobjLoc
                    mblnClearGraph = objValue
                End SyncLock
            End Set
        End Property
        Public Property dteTrendStart() As DateTime
            Get
                SyncLock mobjLoc
                    Return mdteTrendStart
                End SyncLock
            End Get
            Set(ByVal objValue As DateTime)
                SyncLock mobjLoc
                    mdteTrendStart = objValue
                End SyncLock
            End Set
        End Property
        Public Property dteTrendEnd() As DateTime
            Get
                SyncLock mobjLoc
                    Return mdteTrendEnd
                End SyncLock
            End Get
            Set(ByVal objValue As DateTime)
                SyncLock mobjLoc
                    mdteTrendEnd = objValue
                End SyncLock
            End Set
        End Property
        Public Property intRealTimeDrawIndex() As Integer
            Get
                SyncLock mobjLoc
                    Return mintRealTimeDrawIndex
                End SyncLock
            End Get
            Set(ByVal objValue As Integer)
                SyncLock mobjLoc
                    mintRealTimeDrawIndex = objValue
                End SyncLock
            End Set
        End Property
        Public Property intDataIndex() As Integer
            Get
                SyncLock mobjLoc
                    Return mintDataIndex
                End SyncLock
            End Get
            Set(ByVal objValue As Integer)
                SyncLock mobjLoc
                    mintDataIndex = objValue
                End SyncLock
            End Set
        End Property
        ''' <summary>
        ''' Default property, so gTrendInfo(i) reads the time stamp at sample index i; an index
        ''' outside 0 to 59,999 throws IndexOutOfRangeException.
        ''' </summary>
        Default Public Property dteXData(ByVal intIdx As Integer) As DateTime
            Get
                SyncLock mobjLoc
                    Return mdteXData(intIdx)
                End SyncLock
            End Get
            Set(ByVal objValue As DateTime)
                SyncLock mobjLoc
                    mdteXData(intIdx) = objValue
                End SyncLock
            End Set
        End Property

        ''' <summary>
        ''' Returns the slot's TREND_DATA object itself, not a copy. The lock covers only fetching
        ''' that reference, and work on its arrays happens after the lock has been released.
        ''' </summary>
        Public Property AIData(ByVal intIdx As Integer) As TREND_DATA
            Get
                SyncLock mobjLoc
                    Return mAIData(intIdx)
                End SyncLock
            End Get
            Set(ByVal Value As TREND_DATA)
                SyncLock mobjLoc
                    mAIData(intIdx) = Value
                End SyncLock
            End Set
        End Property
        Public Property DOData(ByVal intIdx As Integer) As TREND_DATA
            Get
                SyncLock mobjLoc
                    Return mDOData(intIdx)
                End SyncLock
            End Get
            Set(ByVal Value As TREND_DATA)
                SyncLock mobjLoc
                    mDOData(intIdx) = Value
                End SyncLock
            End Set
        End Property
        ''' <summary>
        ''' Pattern and step numbers written on the monitor-address line of a data file;
        ''' InitilizeData starts both at 1.
        ''' </summary>
        Public Property intMonitorPANo() As Integer
            Get
                SyncLock mobjLoc
                    Return mintMonitorPANo
                End SyncLock
            End Get
            Set(ByVal objValue As Integer)
                SyncLock mobjLoc
                    mintMonitorPANo = objValue
                End SyncLock
            End Set
        End Property
        Public Property intMonitorStepNo() As Integer
            Get
                SyncLock mobjLoc
                    Return mintMonitorStepNo
                End SyncLock
            End Get
            Set(ByVal objValue As Integer)
                SyncLock mobjLoc
                    mintMonitorStepNo = objValue
                End SyncLock
            End Set
        End Property
    End Class
    ''' <summary>
    ''' Global instance. InitilizeData replaces it with a new object, so code that still holds the
    ''' old reference keeps the old buffers; TrendData_LoadFile relies on this to restore them after
    ''' a failed load.
    ''' </summary>
    Public gTrendInfo As New TREND_INFO

    ''' <summary>
    ''' Appended to a path that already ends in "\", which gives a doubled backslash;
    ''' TrendPara_LoadFile builds the same string from its own literal, so a change to one must be
    ''' made to the other.
    ''' </summary>
    Public Const TRENDPARAM_FILENAME As String = "\TrendPara.txt"
    ''' <summary>
    ''' Used for every time stamp in data files. In .NET custom formats "/" and ":" stand for the
    ''' culture's date and time separators, so ParseExact in TrendData_LoadFile reads the stamps
    ''' back under the culture they were written with.
    ''' </summary>
    Public Const FORMATSTRING_TIMEDATE As String = "yyyy/MM/dd HH:mm:ss"

    ''' <summary>
    ''' Joins a label to its value inside one field, as in "CSV Separator:," or the "chNN:value"
    ''' tags; it is distinct from the CSV separator that splits fields.
    ''' </summary>
    Public STR_SEPARATOR As String = ":"
    '---------------------------------------------------------------------------------------------------------------------
    Public Sub InitilizeTrendPara()

        STR_SEPARATOR = ":"
        If gTransToTrend.intOsLanguage <> SystemDef.SystemDefWrap.cSystemDef.OS_LANGUAGE.OSLanguage_Japan Then
            STR_SEPARATOR = ":"
        End If
        ' Order matters: the defaults allocate AISet and DOSet and fill every field, the file then
        ' overwrites only what it holds (a missing file returns 0 and leaves the defaults), and
        ' only after that are the sample buffers built.
        InitilizeSetting(gTrendSetting)
        TrendPara_LoadFile()
        InitilizeData()
    End Sub
    '---------------------------------------------------------------------------------------------------------------------
    Public Sub InitilizeSetting(ByRef myTrendSetting As TREND_SETTINGS)
        Dim intIdx As Integer

        ' Replaces the caller's whole record, so no earlier setting survives; the ReDims then give
        ' 16 AI and 7 DO slots.
        myTrendSetting = New TREND_SETTINGS
        ReDim myTrendSetting.AISet(TREND_MAX_AIIDX)
        ReDim myTrendSetting.DOSet(TREND_MAX_DOIDX)
        ' Every slot starts unchecked at address 1 on the left axis with item 0 and that item's
        ' caption; the lines after the loop enable three AI defaults.
        For intIdx = 0 To TREND_MAX_AIIDX
            myTrendSetting.AISet(intIdx).intAdr = TREND_ADRMIN
            myTrendSetting.AISet(intIdx).strTitle = ""
            myTrendSetting.AISet(intIdx).intSelIdx = 0
            myTrendSetting.AISet(intIdx).intYAxis = YAXIS.AXISLEFT
            myTrendSetting.AISet(intIdx).objColor = Color.Blue
            myTrendSetting.AISet(intIdx).blnCheck = False
            myTrendSetting.AISet(intIdx).intType = TREND_TYPE_FU
            myTrendSetting.AISet(intIdx).strTitle = gstrAIName(gTransToTrend.intOsLanguage, myTrendSetting.AISet(intIdx).intSelIdx)
        Next
        ' First-run defaults: PV1 and SV on the left axis, MV1 on the right, plus DO Event 1.
        ' intType stays TREND_TYPE_FU here; TrendPara_LoadFile recomputes it from intSelIdx only
        ' when it reads a file without error.
        myTrendSetting.AISet(0).intSelIdx = TREND_IDX_PV1
        myTrendSetting.AISet(1).intSelIdx = TREND_IDX_SV
        myTrendSetting.AISet(2).intSelIdx = TREND_IDX_MV1
        myTrendSetting.AISet(2).intYAxis = YAXIS.AXISRIGHT
        myTrendSetting.AISet(0).blnCheck = True
        myTrendSetting.AISet(1).blnCheck = True
        myTrendSetting.AISet(2).blnCheck = True

        For intIdx = 0 To TREND_MAX_DOIDX
            myTrendSetting.DOSet(intIdx).intAdr = TREND_ADRMIN
            myTrendSetting.DOSet(intIdx).strTitle = ""
            myTrendSetting.DOSet(intIdx).intSelIdx = 0
            myTrendSetting.DOSet(intIdx).intYAxis = YAXIS.AXISLEFT
            myTrendSetting.DOSet(intIdx).objColor = Color.Blue
            myTrendSetting.DOSet(intIdx).blnCheck = False
            myTrendSetting.DOSet(intIdx).intType = TREND_TYPE_FU
            myTrendSetting.DOSet(intIdx).strTitle = gstrDOName(gTransToTrend.intOsLanguage, myTrendSetting.DOSet(intIdx).intSelIdx)
        Next
        myTrendSetting.DOSet(0).intSelIdx = TREND_IDX_OUT1_EVENT1
        myTrendSetting.DOSet(0).blnCheck = True
        '
        myTrendSetting.intXRangeIdx = TREND_IDX_1Min
        myTrendSetting.intXStartHourIdx = 0
        myTrendSetting.intXStartMinIdx = 0
        ' The X-axis start defaults to the current moment; a data file keeps only its date.
        myTrendSetting.dteXStartDate = Now()

        myTrendSetting.intMonitorAdr = TREND_ADRMIN
        myTrendSetting.intCircle = 1
        ' Default ranges: left axis 0 to 1000, right axis 0 to 100.
        myTrendSetting.dblYLeftMax = 1000
        myTrendSetting.dblYLeftMin = 0
        myTrendSetting.dblYRightMax = 100
        myTrendSetting.dblYRightMin = 0
        myTrendSetting.strYLeftTitle = ""
        myTrendSetting.strYRightTitle = ""
        myTrendSetting.objAIBackColor = Color.White
        myTrendSetting.objDOBackColor = Color.White

        ' Captions are rebuilt now that AI slots 0 to 2 and DO slot 0 have their final item
        ' indices; the captions set in the first loops came from item 0.
        For intIdx = 0 To TREND_MAX_AIIDX
            myTrendSetting.AISet(intIdx).strTitle = gstrAIName(gTransToTrend.intOsLanguage, myTrendSetting.AISet(intIdx).intSelIdx)
        Next
        For intIdx = 0 To TREND_MAX_DOIDX
            myTrendSetting.DOSet(intIdx).strTitle = gstrDOName(gTransToTrend.intOsLanguage, myTrendSetting.DOSet(intIdx).intSelIdx)
        Next

        ' FromOle reads the value as 0x00BBGGRR, with blue in the high byte, so &HFF is red and
        ' &HFF0000 blue, as the notes beside them say. AI slots 0 to 6 and DO slots 0 to 6 get the
        ' same seven colours.
        myTrendSetting.AISet(0).objColor = ColorTranslator.FromOle(&HFFFF80)
        myTrendSetting.AISet(1).objColor = ColorTranslator.FromOle(&HFF)       'Red
        myTrendSetting.AISet(2).objColor = ColorTranslator.FromOle(&H80C0FF)
        myTrendSetting.AISet(3).objColor = ColorTranslator.FromOle(&HFFFF)
        myTrendSetting.AISet(4).objColor = ColorTranslator.FromOle(&H80FF80)
        myTrendSetting.AISet(5).objColor = ColorTranslator.FromOle(&HFF0000) 'Blue &HFF0000
        myTrendSetting.AISet(6).objColor = ColorTranslator.FromOle(&HFFC0FF)
        myTrendSetting.AISet(7).objColor = ColorTranslator.FromOle(&H808080) 'Gray '&H808080
        myTrendSetting.AISet(8).objColor = ColorTranslator.FromOle(&HC0C000)
        myTrendSetting.AISet(9).objColor = ColorTranslator.FromOle(&HC0C0FF)
        myTrendSetting.AISet(10).objColor = ColorTranslator.FromOle(&H40C0)
        myTrendSetting.AISet(11).objColor = ColorTranslator.FromOle(&HC0FFFF)
        myTrendSetting.AISet(12).objColor = ColorTranslator.FromOle(&HC000)
        myTrendSetting.AISet(13).objColor = ColorTranslator.FromOle(&HFFC0C0)
        myTrendSetting.AISet(14).objColor = ColorTranslator.FromOle(&HFF00FF)
        myTrendSetting.AISet(15).objColor = ColorTranslator.FromOle(&HC0C0C0) 'Grey
        myTrendSetting.DOSet(0).objColor = ColorTranslator.FromOle(&HFFFF80)
        myTrendSetting.DOSet(1).objColor = ColorTranslator.FromOle(&HFF&)
        myTrendSetting.DOSet(2).objColor = ColorTranslator.FromOle(&H80C0FF)
        myTrendSetting.DOSet(3).objColor = ColorTranslator.FromOle(&HFFFF&)
        myTrendSetting.DOSet(4).objColor = ColorTranslator.FromOle(&H80FF80)
        myTrendSetting.DOSet(5).objColor = ColorTranslator.FromOle(&HFF0000)
        myTrendSetting.DOSet(6).objColor = ColorTranslator.FromOle(&HFFC0FF)

        myTrendSetting.objAIBackColor = ColorTranslator.FromOle(&HFFFFFF)
        myTrendSetting.objDOBackColor = ColorTranslator.FromOle(&HFFFFFF)

    End Sub
    '---------------------------------------------------------------------------------------------------------------------
    Public Sub InitilizeData()
        ' Builds a new TREND_INFO instead of clearing the old one, so any reference held
        ' elsewhere, such as objOldInfo in TrendData_LoadFile, keeps the previous samples.
        gTrendInfo = New TREND_INFO
        gTrendInfo.Initialize()
        gTrendInfo.StrFileName = String.Empty
        gTrendInfo.blnTrend = False
        gTrendInfo.blnDataOverMax = False
        gTrendInfo.intDataOverCount = 0
        gTrendInfo.intSaveIndex = 0
        gTrendInfo.intSaveCount = 0
        gTrendInfo.blnClearGraph = False
        gTrendInfo.dteTrendStart = Now()
        gTrendInfo.dteTrendEnd = Now()
        gTrendInfo.intMonitorPANo = 1                   'PA
        gTrendInfo.intMonitorStepNo = 1                 'MP(ステップ)

        ' -1 marks an empty buffer: TrendData_SaveFile then writes a data count of 0, and its row
        ' loop from 0 to -1 writes nothing.
        gTrendInfo.intDataIndex = -1
        gTrendInfo.intRealTimeDrawIndex = 0

        Dim intDataIdx As Integer
        Dim intDPIdx As Integer
        Dim intIdx As Integer
        For intIdx = 0 To TREND_MAX_AIIDX

            'インデックスがデータ数と同じ配列（Newで確保される）
            ReDim gTrendInfo.AIData(intIdx).decData(TREND_MAX_DATA)
            ' ReDim without Preserve gives fresh arrays of 60,000 entries, with decData all zero;
            ' the loop then puts empty strings into strData because a new String array holds
            ' Nothing.
            ReDim gTrendInfo.AIData(intIdx).strData(TREND_MAX_DATA)
            For intDataIdx = 0 To gTrendInfo.AIData(intIdx).strData.Length - 1
                gTrendInfo.AIData(intIdx).strData(intDataIdx) = String.Empty
            Next

            '標準添字
            ReDim gTrendInfo.AIData(intIdx).intValDP(TREND_MAX_DATA)

            '配列のサイズは配列の添字により決められる。
            For intDPIdx = 0 To gTrendInfo.AIData(intIdx).intValDP.Length - 1
                gTrendInfo.AIData(intIdx).intValDP(intDPIdx) = 0
            Next
            ' intValDP gets its 60,000 entries only in this method, since TREND_DATA leaves it
            ' Nothing, so SetParamDPValue, which walks its length, must run after InitilizeData.
            gTrendInfo.AIData(intIdx).intchValDP = 0

            gTrendInfo.AIData(intIdx).strType = ""

        Next
        '標準添字のゼロ値から６を示す
        For intIdx = 0 To TREND_MAX_DOIDX

            '標準添字
            ReDim gTrendInfo.DOData(intIdx).decData(TREND_MAX_DATA)
            ' DO slots get new decData and intValDP arrays but keep the strData array created by
            ' TREND_DATA and cleared by Initialize above.
            ReDim gTrendInfo.DOData(intIdx).intValDP(TREND_MAX_DATA)

            '配列のサイズは配列の添字により決められる。
            For intDPIdx = 0 To gTrendInfo.DOData(intIdx).intValDP.Length - 1
                gTrendInfo.DOData(intIdx).intValDP(intDPIdx) = 0
            Next
            gTrendInfo.DOData(intIdx).intchValDP = 0

            gTrendInfo.DOData(intIdx).strType = ""

        Next

    End Sub
    '---------------------------------------------------------------------------------------------------------------------
    Public Function TrendPara_SaveFile() As Integer
        ' Writes gTrendSetting as one labelled line per field, then one line per colour. Labels
        ' are Japanese or English by OS language, but TrendPara_LoadFile ignores labels and reads
        ' lines by position, so the line order here and the Select Case order there must stay in
        ' step. Returns 1 on success and 0 after a message.
        Dim objSW As StreamWriter = Nothing
        Dim i As Integer
        Dim strWriteString As String
        Dim strDefault As String
        ' Both symbols are recorded in the first two lines so the loader can split and convert
        ' numbers written under another locale.
        Dim strDecimalSymbol As String = gTransToTrend.strOsDecimalSymbol
        Dim strCsvSeparator As String = gTransToTrend.strOSCsvSeparator

        Try
            Dim strFileName As String
            ' The folder under My Documents is named after the application's product name and is
            ' created when missing.
            strFileName = My.Computer.FileSystem.SpecialDirectories.MyDocuments & "\" & My.Application.Info.ProductName & "\"
            If Directory.Exists(strFileName) = False Then
                Directory.CreateDirectory(strFileName)
            End If
            strFileName = strFileName & TRENDPARAM_FILENAME
            ' The old file is deleted first, so opening with append = True still starts an empty
            ' file.
            If File.Exists(strFileName) Then
                File.Delete(strFileName)
            End If

            ' Code page 932 is Shift_JIS, which carries the Japanese labels; the loader opens the
            ' file with the same encoding.
            objSW = New StreamWriter(strFileName, True, Encoding.GetEncoding(932))
            'CSVの区切り
            strDefault = "CSVの区切り"
            If gTransToTrend.intOsLanguage <> SystemDef.SystemDefWrap.cSystemDef.OS_LANGUAGE.OSLanguage_Japan Then
                strDefault = "CSV Separator"
            End If
            ' Label and value are joined by STR_SEPARATOR, and the loader keeps only the last
            ' character of the line, so the recorded separator must be a single character; "CSV
            ' Separator:," loads as ",".
            strWriteString = strDefault & STR_SEPARATOR & strCsvSeparator
            objSW.WriteLine(strWriteString)
            '小数点の記号
            strDefault = "小数点の記号"
            If gTransToTrend.intOsLanguage <> SystemDef.SystemDefWrap.cSystemDef.OS_LANGUAGE.OSLanguage_Japan Then
                strDefault = "Decimal Symbol"
            End If
            strWriteString = strDefault & STR_SEPARATOR & strDecimalSymbol
            objSW.WriteLine(strWriteString)
            'X軸の選択
            strDefault = "X軸スケール"
            If gTransToTrend.intOsLanguage <> SystemDef.SystemDefWrap.cSystemDef.OS_LANGUAGE.OSLanguage_Japan Then
                strDefault = "X Axis"
            End If
            ' From here on each line is a label plus fields split by the CSV separator, and the
            ' loader reads field 1 onward by position.
            strDefault = strDefault & strCsvSeparator & gTrendSetting.intXRangeIdx.ToString
            objSW.WriteLine(strDefault)

            'チャンネル選択
            strDefault = "選択"
            If gTransToTrend.intOsLanguage <> SystemDef.SystemDefWrap.cSystemDef.OS_LANGUAGE.OSLanguage_Japan Then
                strDefault = "Select"
            End If
            ' 24 fields in total: the label, 16 AI flags as 1 or 0, then 7 DO flags; the loader
            ' uses none of them unless the line has more than 23 fields.
            For i = 0 To TREND_MAX_AIIDX
                If gTrendSetting.AISet(i).blnCheck Then
                    strDefault = strDefault & strCsvSeparator & "1"
                Else
                    strDefault = strDefault & strCsvSeparator & "0"
                End If
            Next
            For i = 0 To TREND_MAX_DOIDX
                If gTrendSetting.DOSet(i).blnCheck Then
                    strDefault = strDefault & strCsvSeparator & "1"
                Else
                    strDefault = strDefault & strCsvSeparator & "0"
                End If
            Next
            objSW.WriteLine(strDefault)

            'AI アドレス
            strDefault = "AI address"
            ' The labels from here to "DO Name" are English for every language; the loader skips
            ' field 0 on these lines, so their text has no effect.
            For i = 0 To TREND_MAX_AIIDX
                strDefault = strDefault & strCsvSeparator & gTrendSetting.AISet(i).intAdr.ToString
            Next
            objSW.WriteLine(strDefault)

            'AI　ID
            strDefault = "AI ID"
            For i = 0 To TREND_MAX_AIIDX
                strDefault = strDefault & strCsvSeparator & gTrendSetting.AISet(i).intSelIdx.ToString
            Next
            objSW.WriteLine(strDefault)

            '軸
            strDefault = "AI axis"
            For i = 0 To TREND_MAX_AIIDX
                strDefault = strDefault & strCsvSeparator & gTrendSetting.AISet(i).intYAxis.ToString
            Next
            objSW.WriteLine(strDefault)

            'AI Y軸のタイトル
            strDefault = "AI YAxis title" & strCsvSeparator & gTrendSetting.strYLeftTitle & strCsvSeparator & gTrendSetting.strYRightTitle
            ' Titles are written as they are; a title holding the CSV separator would split into
            ' more fields on load and push its tail into the right-hand title.
            objSW.WriteLine(strDefault)
            'DO アドレス
            strDefault = "DO address"
            For i = 0 To TREND_MAX_DOIDX
                strDefault = strDefault & strCsvSeparator & gTrendSetting.DOSet(i).intAdr.ToString
            Next
            objSW.WriteLine(strDefault)

            'DO　ID
            strDefault = "DO ID"
            For i = 0 To TREND_MAX_DOIDX
                strDefault = strDefault & strCsvSeparator & gTrendSetting.DOSet(i).intSelIdx.ToString
            Next
            objSW.WriteLine(strDefault)

            'DO Name
            strDefault = "DO Name"
            For i = 0 To TREND_MAX_DOIDX
                ' DO captions are written raw as well, and TrendPara_LoadFile keeps them as read
                ' instead of rebuilding them from the item index.
                strDefault = strDefault & strCsvSeparator & gTrendSetting.DOSet(i).strTitle
            Next
            objSW.WriteLine(strDefault)

            '周期
            strDefault = "周期"
            If gTransToTrend.intOsLanguage <> SystemDef.SystemDefWrap.cSystemDef.OS_LANGUAGE.OSLanguage_Japan Then
                strDefault = "Period"
            End If
            strDefault = strDefault & strCsvSeparator & gTrendSetting.intCircle.ToString
            objSW.WriteLine(strDefault)

            '左軸表示下限
            strDefault = "左軸表示下限"
            If gTransToTrend.intOsLanguage <> SystemDef.SystemDefWrap.cSystemDef.OS_LANGUAGE.OSLanguage_Japan Then
                strDefault = "Left axis min"
            End If
            ' Decimal.ToString formats with the current culture's decimal symbol; the symbol on
            ' the second line lets a reader on another locale swap it.
            strDefault = strDefault & strCsvSeparator & gTrendSetting.dblYLeftMin.ToString
            objSW.WriteLine(strDefault)

            '左軸表示上限
            strDefault = "左軸表示上限"
            If gTransToTrend.intOsLanguage <> SystemDef.SystemDefWrap.cSystemDef.OS_LANGUAGE.OSLanguage_Japan Then
                strDefault = "Left axis max"
            End If
            strDefault = strDefault & strCsvSeparator & gTrendSetting.dblYLeftMax.ToString
            objSW.WriteLine(strDefault)

            '右軸表示下限
            strDefault = "右軸表示下限"
            If gTransToTrend.intOsLanguage <> SystemDef.SystemDefWrap.cSystemDef.OS_LANGUAGE.OSLanguage_Japan Then
                strDefault = "Right axis min"
            End If
            strDefault = strDefault & strCsvSeparator & gTrendSetting.dblYRightMin.ToString
            objSW.WriteLine(strDefault)

            '右軸表示上限
            strDefault = "右軸表示上限"
            If gTransToTrend.intOsLanguage <> SystemDef.SystemDefWrap.cSystemDef.OS_LANGUAGE.OSLanguage_Japan Then
                strDefault = "Right axis max"
            End If
            strDefault = strDefault & strCsvSeparator & gTrendSetting.dblYRightMax.ToString
            objSW.WriteLine(strDefault)
            'モニタアドレス
            strDefault = "モニタアドレス"
            If gTransToTrend.intOsLanguage <> SystemDef.SystemDefWrap.cSystemDef.OS_LANGUAGE.OSLanguage_Japan Then
                strDefault = "Monitor address"
            End If
            strDefault = strDefault & strCsvSeparator & gTrendSetting.intMonitorAdr.ToString
            objSW.WriteLine(strDefault)

            '色
            strDefault = "色"
            If gTransToTrend.intOsLanguage <> SystemDef.SystemDefWrap.cSystemDef.OS_LANGUAGE.OSLanguage_Japan Then
                strDefault = "Color"
            End If
            ' Colour lines read "Color,<n>,<OLE value>": n is 0 to 15 for AI, 16 to 22 for DO (i +
            ' 16), then 23 and 24 for the AI and DO backgrounds. The loader ignores n, takes the
            ' lines in this order and reads only field 2.
            For i = 0 To TREND_MAX_AIIDX
                strWriteString = strDefault & strCsvSeparator & i.ToString & strCsvSeparator & ColorTranslator.ToOle(gTrendSetting.AISet(i).objColor).ToString
                objSW.WriteLine(strWriteString)
            Next
            For i = 0 To TREND_MAX_DOIDX
                strWriteString = strDefault & strCsvSeparator & (i + TREND_MAX_AIIDX + 1).ToString & strCsvSeparator & ColorTranslator.ToOle(gTrendSetting.DOSet(i).objColor).ToString
                objSW.WriteLine(strWriteString)
            Next
            i = 23
            strWriteString = strDefault & strCsvSeparator & (i).ToString & strCsvSeparator & ColorTranslator.ToOle(gTrendSetting.objAIBackColor).ToString
            objSW.WriteLine(strWriteString)
            i = i + 1
            strWriteString = strDefault & strCsvSeparator & (i).ToString & strCsvSeparator & ColorTranslator.ToOle(gTrendSetting.objDOBackColor).ToString
            objSW.WriteLine(strWriteString)
            ' The writer is closed before returning 1 so the content is flushed to disk.
            objSW.Close()
            TrendPara_SaveFile = 1
        Catch ex As Exception
            'トレンドパラメータファイル書込み時エラー: 上書き
            Dim msgCap As String
            Dim msgText As String
            msgText = "トレンドパラメータファイルを書込み時、エラーが発生しました。" & vbCrLf & ex.Message()
            msgCap = "保存エラー"

            If gTransToTrend.intOsLanguage <> SystemDef.SystemDefWrap.cSystemDef.OS_LANGUAGE.OSLanguage_Japan Then
                msgText = "Error occurred while writing trend parameter file."
                msgCap = "Save error"
            End If
            MessageBox.Show(msgText, msgCap, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            ' Closing here releases the handle, so a later save can delete the partly written
            ' file.
            If objSW IsNot Nothing Then
                objSW.Close()
            End If

            TrendPara_SaveFile = 0
        End Try

    End Function
    '---------------------------------------------------------------------------------------------------------------------
    Public Function TrendPara_LoadFile() As Integer
        ' Overlays gTrendSetting from the parameter file field by field. A missing file returns 0
        ' with no message, lines too short for their length check are skipped, and any conversion
        ' or index failure shows a message and returns 0 with the fields read before it already
        ' applied. AISet and DOSet must already be allocated by InitilizeSetting.
        Dim sr As StreamReader = Nothing
        Dim i As Integer
        Dim Idx As Integer = 1
        Dim ptn As String()
        Dim strLine As String
        Dim strDecimalSymbol As String = gTransToTrend.strOsDecimalSymbol
        Dim strCsvSeparator As String = gTransToTrend.strOSCsvSeparator

        ' VB string literals have no escapes, so "\\TrendPara.txt" gives the same path as
        ' TRENDPARAM_FILENAME appended after a trailing backslash in TrendPara_SaveFile.
        Dim strFileName As String = My.Computer.FileSystem.SpecialDirectories.MyDocuments & "\" & My.Application.Info.ProductName & "\\TrendPara.txt"

        Try
            If Not (File.Exists(strFileName)) Then
                'データファイルが存在しない: 上書き
                TrendPara_LoadFile = 0
                Exit Function
            End If
            sr = New StreamReader(strFileName, Encoding.GetEncoding(932))
            'CSVの区切り
            If sr.Peek() <> -1 Then
                strLine = sr.ReadLine()
                strLine = strLine.Substring(strLine.Length - 1, 1)
                If strLine <> "" Then
                    strCsvSeparator = strLine
                End If
            End If
            '小数点の記号
            If sr.Peek() <> -1 Then
                strLine = sr.ReadLine()
                strLine = strLine.Substring(strLine.Length - 1, 1)
                If strLine <> "" Then
                    strDecimalSymbol = strLine
                End If
            End If
            ' Idx counts lines after the two symbol lines, from 1 for X Axis to 15 for Monitor
            ' address, in the order TrendPara_SaveFile writes them.
            Idx = 1
            Do While sr.Peek() <> -1
                'トレンドパラメータファィル割込み処理:この一行を読む
                ptn = Split(sr.ReadLine, strCsvSeparator)
                Select Case Idx
                    Case 1     'X軸スケール
                        ' CInt on a non-numeric field throws and jumps to the catch.
                        If ptn.Length > 1 Then gTrendSetting.intXRangeIdx = CInt(ptn(1))
                    Case 2    '選択
                        ' More than 23 fields means the label plus all 23 flags; DO flag i is at
                        ' field i + 17, after the 16 AI flags in fields 1 to 16. CBool turns "1"
                        ' into True and "0" into False.
                        If ptn.Length > 23 Then
                            For i = 0 To TREND_MAX_AIIDX
                                gTrendSetting.AISet(i).blnCheck = CBool(ptn(i + 1))
                            Next
                            For i = 0 To TREND_MAX_DOIDX
                                gTrendSetting.DOSet(i).blnCheck = CBool(ptn(i + TREND_MAX_AIIDX + 2))
                            Next
                        End If
                    Case 3    'AIアドレス
                        ' More than 16 fields means the label plus all 16 AI values.
                        If ptn.Length > 16 Then
                            For i = 0 To TREND_MAX_AIIDX
                                gTrendSetting.AISet(i).intAdr = CInt(ptn(i + 1))
                            Next
                        End If
                    Case 4   'AIリストインデックス
                        If ptn.Length > 16 Then
                            For i = 0 To TREND_MAX_AIIDX
                                gTrendSetting.AISet(i).intSelIdx = CInt(ptn(i + 1))
                            Next
                        End If
                    Case 5    '軸
                        If ptn.Length > 16 Then
                            For i = 0 To TREND_MAX_AIIDX
                                gTrendSetting.AISet(i).intYAxis = CInt(ptn(i + 1))
                            Next
                        End If
                    Case 6    'AI Y軸タイトル左
                        ' Needs the label plus both titles; an empty right title still yields
                        ' three fields because its separator is written.
                        If ptn.Length > 2 Then
                            gTrendSetting.strYLeftTitle = ptn(1)
                            gTrendSetting.strYRightTitle = ptn(2)
                        End If
                    Case 7    'DOアドレス
                        ' More than 7 fields means the label plus all 7 DO values.
                        If ptn.Length > 7 Then
                            For i = 0 To TREND_MAX_DOIDX
                                gTrendSetting.DOSet(i).intAdr = CInt(ptn(i + 1))
                            Next
                        End If
                    Case 8    'DOリストインデックス
                        If ptn.Length > 7 Then
                            For i = 0 To TREND_MAX_DOIDX
                                gTrendSetting.DOSet(i).intSelIdx = CInt(ptn(i + 1))
                            Next
                        End If
                    Case 9    'DOタイトル
                        If ptn.Length > 7 Then
                            For i = 0 To TREND_MAX_DOIDX
                                gTrendSetting.DOSet(i).strTitle = ptn(i + 1)
                            Next
                        End If
                    Case 10    '周期
                        If ptn.Length > 1 Then gTrendSetting.intCircle = CInt(ptn(1))
                    Case 11    '左下限
                        If ptn.Length > 1 Then
                            ' The saved decimal symbol is swapped for the OS one before CDbl
                            ' parses with the current culture: with "," saved and "." on this OS,
                            ' "12,5" becomes "12.5". The value then passes from Double to Decimal.
                            If strDecimalSymbol <> gTransToTrend.strOsDecimalSymbol Then
                                ptn(1) = Replace(ptn(1), strDecimalSymbol, gTransToTrend.strOsDecimalSymbol)
                            End If
                            gTrendSetting.dblYLeftMin = CDec(CDbl(ptn(1)))
                        End If
                    Case 12   '左上限
                        If ptn.Length > 1 Then
                            If strDecimalSymbol <> gTransToTrend.strOsDecimalSymbol Then
                                ptn(1) = Replace(ptn(1), strDecimalSymbol, gTransToTrend.strOsDecimalSymbol)
                            End If
                            gTrendSetting.dblYLeftMax = CDec(CDbl(ptn(1)))
                        End If
                    Case 13    '右下限
                        If ptn.Length > 1 Then
                            If strDecimalSymbol <> gTransToTrend.strOsDecimalSymbol Then
                                ptn(1) = Replace(ptn(1), strDecimalSymbol, gTransToTrend.strOsDecimalSymbol)
                            End If
                            gTrendSetting.dblYRightMin = CDec(CDbl(ptn(1)))
                        End If
                    Case 14    '右上限
                        If ptn.Length > 1 Then
                            If strDecimalSymbol <> gTransToTrend.strOsDecimalSymbol Then
                                ptn(1) = Replace(ptn(1), strDecimalSymbol, gTransToTrend.strOsDecimalSymbol)
                            End If
                            gTrendSetting.dblYRightMax = CDec(CDbl(ptn(1)))
                        End If
                    Case 15    '選択アドレス
                        If ptn.Length > 1 Then
                            gTrendSetting.intMonitorAdr = CInt(ptn(1))
                        End If
                        ' Exit Do leaves the loop right after the monitor address and skips the
                        ' Idx increment, so the next line read is the first colour line.
                        Exit Do
                End Select
                Idx = Idx + 1
            Loop
            ' Colour lines are taken in order, 16 AI, 7 DO, then the two backgrounds; a file that
            ' ends early stops these loops and leaves the remaining colours as they were. Field 2
            ' is converted through Long to Integer for FromOle.
            For i = 0 To TREND_MAX_AIIDX
                'カラー
                If sr.Peek() = -1 Then
                    Exit For
                End If
                ptn = Split(sr.ReadLine, strCsvSeparator)
                If ptn.Length > 2 Then
                    gTrendSetting.AISet(i).objColor = ColorTranslator.FromOle(CInt(CLng(ptn(2))))
                End If
            Next
            For i = 0 To TREND_MAX_DOIDX
                'カラー
                If sr.Peek() = -1 Then
                    Exit For
                End If
                ptn = Split(sr.ReadLine, strCsvSeparator)
                If ptn.Length > 2 Then
                    gTrendSetting.DOSet(i).objColor = ColorTranslator.FromOle(CInt(CLng(ptn(2))))
                End If
            Next
            '背景色AI軸
            If sr.Peek() <> -1 Then
                ptn = Split(sr.ReadLine, strCsvSeparator)
                If ptn.Length > 2 Then gTrendSetting.objAIBackColor = ColorTranslator.FromOle(CInt(CLng(ptn(2))))
            End If
            '背景色DO軸
            If sr.Peek() <> -1 Then
                ptn = Split(sr.ReadLine, strCsvSeparator)
                If ptn.Length > 2 Then gTrendSetting.objDOBackColor = ColorTranslator.FromOle(CInt(CLng(ptn(2))))
            End If
            ' AI captions and types are rebuilt from intSelIdx in the current language instead of
            ' being read, while DO captions stay as the "DO Name" line gave them. An intSelIdx
            ' outside 0 to 20 throws here and ends in the catch.
            For i = 0 To TREND_MAX_AIIDX
                gTrendSetting.AISet(i).strTitle = gstrAIName(gTransToTrend.intOsLanguage, gTrendSetting.AISet(i).intSelIdx)
            Next
            For i = 0 To TREND_MAX_AIIDX
                gTrendSetting.AISet(i).intType = gGetAIDataType(gTrendSetting.AISet(i).intSelIdx)
            Next
            sr.Close()
            TrendPara_LoadFile = 1
        Catch ex As Exception
            'トレンドパラメータファイル書込み時エラー: 上書き
            Dim msgCap As String
            Dim msgText As String
            msgText = "トレンドパラメータファイルを読取り時、エラーが発生しました。" & vbCrLf & ex.Message()
            msgCap = "読取りエラー"

            If gTransToTrend.intOsLanguage <> SystemDef.SystemDefWrap.cSystemDef.OS_LANGUAGE.OSLanguage_Japan Then
                msgText = "Error occurred while reading trend parameter file."
                msgCap = "Read Error"
            End If
            MessageBox.Show(msgText, msgCap, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            If sr IsNot Nothing Then
                sr.Close()
            End If

            TrendPara_LoadFile = 0
        End Try
    End Function
    '---------------------------------------------------------------------------------------------------------------
    Public Function gGetAIDataType(ByVal intIdxSelect As Object) As Integer
        ' Maps an AI item index to a type code: 0 (UF) gives TREND_TYPE_FU, 3 (TIM) gives
        ' TREND_TYPE_TIME, and any other value gives TREND_TYPE_AI, so SV (2) yields 1. Only these
        ' three codes come out of this function.
        Select Case intIdxSelect
            Case TREND_IDX_FU    '"UF"
                gGetAIDataType = TREND_TYPE_FU
            Case TREND_IDX_TIM 'TIM
                gGetAIDataType = TREND_TYPE_TIME
            Case Else
                gGetAIDataType = TREND_TYPE_AI
        End Select
    End Function
    '---------------------------------------------------------------------------------------------------------------
    Public Sub SetParamDPValue()
        ' Fills every entry of each AI slot's intValDP array with one decimal-place count chosen
        ' by the slot's item: PV1 and SV take the slot's intchValDP, MV1, MV2, P1 to P3 and CM1
        ' take 1, PC1 to PC3 take 2, and the rest take 0. InitilizeData must have allocated
        ' intValDP first. SelectDPValue holds the same mapping, so a change to one needs the
        ' other.
        Dim loopIdx As Integer
        Dim intValDP = -1

        For loopIdx = 0 To TREND_MAX_AIIDX
            Select Case gTrendSetting.AISet(loopIdx).intSelIdx
                'PV
                Case TREND_IDX_PV1, TREND_IDX_SV
                    intValDP = gTrendInfo.AIData(loopIdx).intchValDP
                Case TREND_IDX_MV1, TREND_IDX_MV2, TREND_IDX_P1, TREND_IDX_P2, TREND_IDX_P3, TREND_IDX_CM1
                    'マニュアルに１で統一
                    intValDP = 1
                Case TREND_IDX_PC1, TREND_IDX_PC2, TREND_IDX_PC3
                    '実際は0 マニュアルは２で統一
                    intValDP = 2
                Case TREND_IDX_I1, TREND_IDX_D1, TREND_IDX_I2, TREND_IDX_D2, TREND_IDX_I3, _
                     TREND_IDX_D3
                    intValDP = 0
                Case TREND_IDX_TIM, TREND_IDX_STP, TREND_IDX_PA
                    intValDP = 0
                Case Else
                    intValDP = 0
            End Select
            ' Each entry gets the same value, so one call makes 16 × 60,000 = 960,000 writes.
            For intIdx = 0 To gTrendInfo.AIData(loopIdx).intValDP.Length - 1

                '標準添字
                gTrendInfo.AIData(loopIdx).intValDP(intIdx) = intValDP
            Next
        Next

    End Sub
    '---------------------------------------------------------------------------------------------------------------
    Public Function SelectDPValue(ByVal intIdx As Integer, ByVal intDP As Integer) As Integer
        ' The same mapping as SetParamDPValue for one item; intDP is returned as is only for PV1
        ' and SV. For example (TREND_IDX_PV1, 3) returns 3, (TREND_IDX_PC2, 3) returns 2 and
        ' (TREND_IDX_TIM, 3) returns 0.
        Dim intValDP As Integer = -1

        intValDP = intDP

        Select Case intIdx
            'PV
            Case TREND_IDX_PV1, TREND_IDX_SV
                intValDP = intDP
            Case TREND_IDX_MV1, TREND_IDX_MV2, TREND_IDX_P1, TREND_IDX_P2, TREND_IDX_P3, TREND_IDX_CM1
                'マニュアルに１で統一
                intValDP = 1
            Case TREND_IDX_PC1, TREND_IDX_PC2, TREND_IDX_PC3
                '実際は0 マニュアルは２で統一
                intValDP = 2
            Case TREND_IDX_I1, TREND_IDX_D1, TREND_IDX_I2, TREND_IDX_D2, TREND_IDX_I3, _
                 TREND_IDX_D3
                intValDP = 0
            Case TREND_IDX_TIM, TREND_IDX_STP, TREND_IDX_PA
                intValDP = 0
            Case Else
                intValDP = 0
        End Select
        Return intValDP
    End Function
    '---------------------------------------------------------------------------------------------------------------------
    Public Sub GetType_DPToSaveFile(ByRef strType As String, ByRef strDP As String)
        ' Builds the per-address tags for a data file and appends them to both ByRef strings, so
        ' callers pass empty strings. Each tag is "<CSV separator>chNN:value", one per address in
        ' use, in ascending address order.
        Dim loopIdx As Integer
        ' 23 entries: AI slots at 0 to 15, DO slot i at i + 16.
        Dim intAdrTable(TREND_MAX_AIIDX + TREND_MAX_DOIDX + 1) As Integer, intSlot As Integer
        Dim strCsvSeparator As String = gTransToTrend.strOSCsvSeparator

        For loopIdx = 0 To TREND_MAX_AIIDX
            intAdrTable(loopIdx) = gTrendSetting.AISet(loopIdx).intAdr
        Next
        For loopIdx = 0 To TREND_MAX_DOIDX
            intAdrTable(loopIdx + TREND_MAX_AIIDX + 1) = gTrendSetting.DOSet(loopIdx).intAdr
        Next

        ' IndexOf returns the first slot that uses the address, so when several slots share a
        ' device only that slot's strType and intchValDP are written, and AI slots come before DO
        ' slots. For example, all AI slots on address 1 and DO slot 0 on address 2 give ",ch01:<AI
        ' 0 type>,ch02:<DO 0 type>"; Format with "00" turns 5 into "05".
        For loopIdx = 1 To TREND_ADRMAX
            intSlot = System.Array.IndexOf(intAdrTable, loopIdx)

            ' Positions above 15 are DO slots; subtracting 16 gives the DO index.
            If intSlot > TREND_MAX_AIIDX Then
                strType &= strCsvSeparator & "ch" & Format(intAdrTable(intSlot), "00") & STR_SEPARATOR & _
                    gTrendInfo.DOData(intSlot - TREND_MAX_AIIDX - 1).strType
                strDP &= strCsvSeparator & "ch" & Format(intAdrTable(intSlot), "00") & STR_SEPARATOR & _
                    gTrendInfo.DOData(intSlot - TREND_MAX_AIIDX - 1).intchValDP.ToString

            ElseIf intSlot >= 0 Then
                strType &= strCsvSeparator & "ch" & Format(intAdrTable(intSlot), "00") & STR_SEPARATOR & _
                    gTrendInfo.AIData(intSlot).strType
                strDP &= strCsvSeparator & "ch" & Format(intAdrTable(intSlot), "00") & STR_SEPARATOR & _
                    gTrendInfo.AIData(intSlot).intchValDP.ToString
            End If

        Next

    End Sub
    '---------------------------------------------------------------------------------------------------------------------
    Public Function TrendData_SaveFile(ByVal strFileName As String) As Integer
        ' Writes a whole recording as twelve header lines (two symbol lines, start time with type
        ' tags, end time, AI and DO settings, period with axis limits and colours, Y titles,
        ' monitor line, data count with X-axis settings, types with D.P. tags, column header)
        ' followed by one row per sample. TrendData_LoadFile reads these lines by position and
        ' field index, so any layout change here must be mirrored there. Returns 1 on success and
        ' 0 on failure.
        Dim objSW As StreamWriter = Nothing
        Dim i As Integer
        Dim strWriteString As String
        Dim strDefault As String
        Dim strOneRow As String
        Dim strTemp As String = ""
        Dim strAxis As String
        Dim strTempType As String = ""
        Dim intIdxStart As Integer
        Dim intIdxLast As Integer
        Dim intNo As Integer
        Dim strDecimalSymbol As String = gTransToTrend.strOsDecimalSymbol
        Dim strCsvSeparator As String = gTransToTrend.strOSCsvSeparator

        Try
            ' A name without a folder gives an empty path, so CreateDirectory throws and the function
            ' returns 0.
            Dim strPath As String = Path.GetDirectoryName(strFileName)
            If Directory.Exists(strPath) = False Then
                Directory.CreateDirectory(strPath)
            End If
            If File.Exists(strFileName) Then
                File.Delete(strFileName)
            End If

            ' The old file was deleted just before, so append mode starts empty. The tags gathered
            ' next go out in two places: strTempType on the start-time line and strTemp on the
            ' type line.
            objSW = New StreamWriter(strFileName, True, Encoding.GetEncoding(932))

            'Data Type and DP
            Call GetType_DPToSaveFile(strTempType, strTemp)

            'CSVの区切り
            strDefault = "CSVの区切り"
            If gTransToTrend.intOsLanguage <> SystemDef.SystemDefWrap.cSystemDef.OS_LANGUAGE.OSLanguage_Japan Then
                strDefault = "CSV Separator"
            End If
            strWriteString = strDefault & STR_SEPARATOR & strCsvSeparator
            objSW.WriteLine(strWriteString)
            '小数点の記号
            strDefault = "小数点の記号"
            If gTransToTrend.intOsLanguage <> SystemDef.SystemDefWrap.cSystemDef.OS_LANGUAGE.OSLanguage_Japan Then
                strDefault = "Decimal Symbol"
            End If
            strWriteString = strDefault & STR_SEPARATOR & strDecimalSymbol
            objSW.WriteLine(strWriteString)

            '収集開始時刻
            strDefault = "収集開始時刻" & strCsvSeparator & Format(gTrendInfo.dteTrendStart, FORMATSTRING_TIMEDATE) & _
                        strCsvSeparator & "アドレス" & STR_SEPARATOR & "型式"
            If gTransToTrend.intOsLanguage <> SystemDef.SystemDefWrap.cSystemDef.OS_LANGUAGE.OSLanguage_Japan Then
                strDefault = "StartTime" & strCsvSeparator & Format(gTrendInfo.dteTrendStart, FORMATSTRING_TIMEDATE) & _
                            strCsvSeparator & "Addr" & STR_SEPARATOR & "Type"
            End If
            ' Fields: label, start time, the "Addr:Type" caption, then one type tag per address
            ' from field 3 on, which is where the loader starts reading tags.
            strWriteString = strDefault & strTempType
            objSW.WriteLine(strWriteString)
            '収集終了時刻
            strDefault = "収集終了時刻" & strCsvSeparator & Format(gTrendInfo.dteTrendEnd, FORMATSTRING_TIMEDATE) & _
                        strCsvSeparator
            If gTransToTrend.intOsLanguage <> SystemDef.SystemDefWrap.cSystemDef.OS_LANGUAGE.OSLanguage_Japan Then
                strDefault = "EndTime" & strCsvSeparator & Format(gTrendInfo.dteTrendEnd, FORMATSTRING_TIMEDATE) & _
                        strCsvSeparator
            End If
            ' The trailing 16 and 7 are the AI and DO slot counts; the loader reads only the end
            ' time from this line.
            strWriteString = strDefault & 16.ToString & strCsvSeparator & 7.ToString
            objSW.WriteLine(strWriteString)

            '設定ＡＩ
            strDefault = "設定ＡＩ"
            If gTransToTrend.intOsLanguage <> SystemDef.SystemDefWrap.cSystemDef.OS_LANGUAGE.OSLanguage_Japan Then
                strDefault = "AI Setting"
            End If
            ' Three fields per AI slot (address padded to two digits, item index, axis), so slot i
            ' sits at fields 3i+1 to 3i+3; DO slots carry their caption in place of the axis.
            For i = 0 To TREND_MAX_AIIDX
                strDefault = strDefault & strCsvSeparator & Format(gTrendSetting.AISet(i).intAdr, "00") & strCsvSeparator & _
                                 gTrendSetting.AISet(i).intSelIdx.ToString & strCsvSeparator & _
                                 gTrendSetting.AISet(i).intYAxis.ToString
            Next
            objSW.WriteLine(strDefault)

            '設定ＤＯ
            strDefault = "設定ＤＯ"
            If gTransToTrend.intOsLanguage <> SystemDef.SystemDefWrap.cSystemDef.OS_LANGUAGE.OSLanguage_Japan Then
                strDefault = "DO Setting"
            End If
            For i = 0 To TREND_MAX_DOIDX
                strDefault = strDefault & strCsvSeparator & Format(gTrendSetting.DOSet(i).intAdr, "00") & strCsvSeparator & _
                                 gTrendSetting.DOSet(i).intSelIdx.ToString & strCsvSeparator & _
                                 gTrendSetting.DOSet(i).strTitle
            Next
            objSW.WriteLine(strDefault)
            ' This builds one line of 35 fields: label, period, then label/value pairs for the
            ' four axis limits (values in fields 3, 5, 7 and 9), AI colours in fields 10 to 25, DO
            ' colours in 26 to 32 and the two backgrounds in 33 and 34.
            strDefault = "周期" & strCsvSeparator
            If gTransToTrend.intOsLanguage <> SystemDef.SystemDefWrap.cSystemDef.OS_LANGUAGE.OSLanguage_Japan Then
                strDefault = "Period" & strCsvSeparator
            End If
            strDefault += gTrendSetting.intCircle.ToString

            strAxis = strCsvSeparator & "左軸下" & strCsvSeparator & _
                        gTrendSetting.dblYLeftMin.ToString
            If gTransToTrend.intOsLanguage <> SystemDef.SystemDefWrap.cSystemDef.OS_LANGUAGE.OSLanguage_Japan Then
                strAxis = strCsvSeparator & "LeftAxisMin" & strCsvSeparator & _
                        gTrendSetting.dblYLeftMin.ToString
            End If


            strDefault = strDefault & strAxis

            strAxis = strCsvSeparator & "左軸上" & strCsvSeparator & _
                        gTrendSetting.dblYLeftMax.ToString
            If gTransToTrend.intOsLanguage <> SystemDef.SystemDefWrap.cSystemDef.OS_LANGUAGE.OSLanguage_Japan Then
                strAxis = strCsvSeparator & "LeftAxisMax" & strCsvSeparator & _
                        gTrendSetting.dblYLeftMax.ToString
            End If

            strDefault = strDefault & strAxis

            strAxis = strCsvSeparator & "右軸下" & strCsvSeparator & _
                        gTrendSetting.dblYRightMin.ToString
            If gTransToTrend.intOsLanguage <> SystemDef.SystemDefWrap.cSystemDef.OS_LANGUAGE.OSLanguage_Japan Then
                strAxis = strCsvSeparator & "RightAxisMin" & strCsvSeparator & _
                        gTrendSetting.dblYRightMin.ToString
            End If

            strDefault = strDefault & strAxis

            strAxis = strCsvSeparator & "右軸上" & strCsvSeparator & _
                        gTrendSetting.dblYRightMax.ToString
            If gTransToTrend.intOsLanguage <> SystemDef.SystemDefWrap.cSystemDef.OS_LANGUAGE.OSLanguage_Japan Then
                strAxis = strCsvSeparator & "RightAxisMax" & strCsvSeparator & _
                        gTrendSetting.dblYRightMax.ToString
            End If

            strDefault = strDefault & strAxis

            '色(AI+DO)
            For i = 0 To (TREND_MAX_AIIDX)
                strDefault = strDefault & strCsvSeparator & ColorTranslator.ToOle(gTrendSetting.AISet(i).objColor).ToString
            Next
            For i = 0 To TREND_MAX_DOIDX
                strDefault = strDefault & strCsvSeparator & ColorTranslator.ToOle(gTrendSetting.DOSet(i).objColor).ToString
            Next
            strDefault = strDefault & strCsvSeparator & ColorTranslator.ToOle(gTrendSetting.objAIBackColor).ToString
            strDefault = strDefault & strCsvSeparator & ColorTranslator.ToOle(gTrendSetting.objDOBackColor).ToString
            objSW.WriteLine(strDefault)

            'AI Y軸のタイトル
            strDefault = "AI Y軸のタイトル"
            If gTransToTrend.intOsLanguage <> SystemDef.SystemDefWrap.cSystemDef.OS_LANGUAGE.OSLanguage_Japan Then
                strDefault = "AI YAxis title"
            End If
            strDefault = strDefault & strCsvSeparator & gTrendSetting.strYLeftTitle & strCsvSeparator & gTrendSetting.strYRightTitle
            objSW.WriteLine(strDefault)

            'モニタアドレス
            strDefault = "モニタアドレス"
            If gTransToTrend.intOsLanguage <> SystemDef.SystemDefWrap.cSystemDef.OS_LANGUAGE.OSLanguage_Japan Then
                strDefault = "Monitor address"
            End If
            ' Address, PA and STP land in fields 1, 3 and 5, with the fixed labels "PA" and "STP"
            ' in fields 2 and 4.
            strDefault = strDefault & strCsvSeparator & gTrendSetting.intMonitorAdr
            strDefault = strDefault & strCsvSeparator & "PA" & strCsvSeparator & "" & gTrendInfo.intMonitorPANo
            strDefault = strDefault & strCsvSeparator & "STP" & strCsvSeparator & "" & gTrendInfo.intMonitorStepNo
            objSW.WriteLine(strDefault)

            '設定値データ数
            intIdxLast = gTrendInfo.intDataIndex
            ' The data count is the number of rows about to be written: intDataIndex + 1 before
            ' the buffer wraps, 60,000 once it has. For example intDataIndex 99 gives 100, or
            ' 60,000 when blnDataOverMax is set.
            intIdxStart = intIdxLast + 1
            If gTrendInfo.blnDataOverMax Then
                intIdxStart = TREND_MAX_DATA + 1
            End If
            ' Fields: label, count, label, range index (3), label, start date (5), hour index (6),
            ' minute index (7). The loader counts rows itself instead of using field 1.
            If gTransToTrend.intOsLanguage = SystemDef.SystemDefWrap.cSystemDef.OS_LANGUAGE.OSLanguage_Japan Then
                strWriteString = "データ数" & strCsvSeparator & intIdxStart.ToString & _
                            strCsvSeparator & "軸時間幅" & strCsvSeparator & gTrendSetting.intXRangeIdx.ToString
                strWriteString = strWriteString & strCsvSeparator & "軸表示開始時間" & strCsvSeparator & _
                        Format(gTrendSetting.dteXStartDate, "yyyy/MM/dd") & strCsvSeparator & _
                        gTrendSetting.intXStartHourIdx & strCsvSeparator & gTrendSetting.intXStartMinIdx

            Else
                strWriteString = "NumData" & strCsvSeparator & intIdxStart.ToString & _
                            strCsvSeparator & "XAxis" & strCsvSeparator & gTrendSetting.intXRangeIdx.ToString
                strWriteString = strWriteString & strCsvSeparator & "XAxisStartTime" & strCsvSeparator & _
                        Format(gTrendSetting.dteXStartDate, "yyyy/MM/dd") & strCsvSeparator & _
                        gTrendSetting.intXStartHourIdx & strCsvSeparator & gTrendSetting.intXStartMinIdx
            End If

            objSW.WriteLine(strWriteString)

            '種類と小数点
            strDefault = "種類と小数点"
            If gTransToTrend.intOsLanguage <> SystemDef.SystemDefWrap.cSystemDef.OS_LANGUAGE.OSLanguage_Japan Then
                strDefault = "DataType and D.P."
            End If
            ' Fields 1 to 16 are AI types and 17 to 23 DO types; the D.P. tags from
            ' GetType_DPToSaveFile follow from field 24.
            For i = 0 To TREND_MAX_AIIDX
                strDefault = strDefault & strCsvSeparator & gTrendSetting.AISet(i).intType.ToString
            Next
            For i = 0 To TREND_MAX_DOIDX
                strDefault = strDefault & strCsvSeparator & gTrendSetting.DOSet(i).intType.ToString
            Next
            strDefault = strDefault & strTemp
            objSW.WriteLine(strDefault)


            'No.	日時	ＡＩ１	ＡＩ２	ＡＩ３	ＡＩ４	ＡＩ５	ＤＯ１	ＤＯ２	ＤＯ３	ＤＯ４	ＤＯ５	HMI
            strDefault = "Ｎｏ．" & strCsvSeparator & "日時"
            ' Column header: "No.", date-time, 23 "n:caption" columns (AI numbered 1 to 16, DO 1
            ' to 7), then 23 check flags in fields 25 to 47. The loader takes AI captions from
            ' here but DO captions from the DO settings line.
            If gTransToTrend.intOsLanguage <> SystemDef.SystemDefWrap.cSystemDef.OS_LANGUAGE.OSLanguage_Japan Then
                strDefault = "No." & strCsvSeparator & "DateTime"
            End If
            For i = 0 To TREND_MAX_AIIDX
                strDefault = strDefault & strCsvSeparator & (i + 1).ToString & STR_SEPARATOR & gTrendSetting.AISet(i).strTitle
            Next
            For i = 0 To TREND_MAX_DOIDX
                strDefault = strDefault & strCsvSeparator & (i + 1).ToString & STR_SEPARATOR & gTrendSetting.DOSet(i).strTitle
            Next
            For i = 0 To TREND_MAX_AIIDX
                If gTrendSetting.AISet(i).blnCheck Then
                    strDefault = strDefault & strCsvSeparator & "1"
                Else
                    strDefault = strDefault & strCsvSeparator & "0"
                End If
            Next
            For i = 0 To TREND_MAX_DOIDX
                If gTrendSetting.DOSet(i).blnCheck Then
                    strDefault = strDefault & strCsvSeparator & "1"
                Else
                    strDefault = strDefault & strCsvSeparator & "0"
                End If
            Next

            objSW.WriteLine(strDefault)

            ' Rows are numbered from 1 in the order they are written.
            intNo = 0

            ' When wrapped, the oldest samples are at intDataIndex + 1 through 59,999 and go
            ' first, then 0 through intDataIndex. For example, with intDataIndex 99, indices 100
            ' to 59,999 become rows 1 to 59,900 and indices 0 to 99 become rows 59,901 to 60,000.
            ' Without a wrap only the second loop runs.
            If gTrendInfo.blnDataOverMax Then
                intIdxLast = gTrendInfo.intDataIndex
                For intIdxStart = intIdxLast + 1 To TREND_MAX_DATA
                    intNo = intNo + 1
                    strOneRow = GetOneRowTrendData(intIdxStart, intNo, strCsvSeparator)
                    objSW.WriteLine(strOneRow)
                Next
            End If
            For intIdxStart = 0 To intIdxLast
                intNo = intNo + 1
                strOneRow = GetOneRowTrendData(intIdxStart, intNo, strCsvSeparator)
                objSW.WriteLine(strOneRow)
            Next

            objSW.Close()
            TrendData_SaveFile = 1
        Catch ex As Exception
            'トレンドデータファイル書込み時エラー:保存エラー
            If gTrendInfo.blnTrend = False Then
                Dim msgText = "トレンドデータファイルを書込み時、エラーが発生しました。" & vbCrLf & ex.Message()
                Dim msgCap = "保存エラー"

                If gTransToTrend.intOsLanguage <> SystemDef.SystemDefWrap.cSystemDef.OS_LANGUAGE.OSLanguage_Japan Then
                    msgText = "Error occurred while writing trend data file."
                    msgCap = "Save error"
                End If
                MessageBox.Show(msgText, msgCap, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
            ' Closing releases the file handle even after a failure part way through.
            If objSW IsNot Nothing Then
                objSW.Close()
            End If
            TrendData_SaveFile = 0
        End Try
    End Function

    '---------------------------------------------------------------------------------------------------------------------
    ''' <summary>
    ''' Reads back a file that TrendData_SaveFile wrote: the settings, start and end time, PA/STP, the type
    ''' and D.P. per address, and the rows ("" no data, HHHHH over, LLLLL under, * error). The file's
    ''' separator and decimal symbol are used. Returns 1 on success, or 0 after showing an error.
    ''' </summary>
    Public Function TrendData_LoadFile(ByVal strFileName As String) As Integer
        Dim objSR As StreamReader = Nothing
        Dim ptn As String()
        Dim strLine As String
        Dim strCsvSeparator As String
        Dim strDecimalSymbol As String
        Dim strTypeTag As String()
        Dim i As Integer
        Dim intIdx As Integer
        ' The current buffer object and a copy of the settings record, put back in the catch. The
        ' copy shares AISet and DOSet with gTrendSetting until the Clone calls below.
        Dim objOldInfo As TREND_INFO = gTrendInfo
        Dim udtOldSetting As TREND_SETTINGS = gTrendSetting

        Try
            ' The reader is opened before anything is reset, so a missing or locked file throws
            ' while the globals are still untouched.
            objSR = New StreamReader(strFileName, Encoding.GetEncoding(932))
            ' InitilizeData puts a new, empty gTrendInfo in place; the old one survives in
            ' objOldInfo.
            InitilizeData()
            ' Cloning gives gTrendSetting its own slot arrays, so the writes below do not reach
            ' udtOldSetting and the catch can restore the old slots unchanged.
            gTrendSetting.AISet = CType(gTrendSetting.AISet.Clone(), TREND_GRAPH())
            gTrendSetting.DOSet = CType(gTrendSetting.DOSet.Clone(), TREND_GRAPH())
            'CSVの区切り、小数点の記号: 行の最後の1文字
            strLine = objSR.ReadLine()
            ' Last character of each of the first two lines, matching the "label:symbol" form
            ' TrendData_SaveFile writes.
            strCsvSeparator = strLine.Substring(strLine.Length - 1)
            strLine = objSR.ReadLine()
            strDecimalSymbol = strLine.Substring(strLine.Length - 1)
            '収集開始時刻とアドレス毎の型式、収集終了時刻
            ptn = Split(objSR.ReadLine(), strCsvSeparator)
            gTrendInfo.dteTrendStart = Date.ParseExact(ptn(1), FORMATSTRING_TIMEDATE, Nothing)
            ' The split start-time line is kept because its tags can be applied only after the
            ' slot addresses are read on the next lines.
            strTypeTag = ptn
            ptn = Split(objSR.ReadLine(), strCsvSeparator)
            gTrendInfo.dteTrendEnd = Date.ParseExact(ptn(1), FORMATSTRING_TIMEDATE, Nothing)
            '設定ＡＩ(アドレス、項目、軸)、設定ＤＯ(アドレス、項目、タイトル)
            ptn = Split(objSR.ReadLine(), strCsvSeparator)
            For i = 0 To TREND_MAX_AIIDX
                ' Slot i's address, item and axis sit at fields 3i+1 to 3i+3, so slot 2 uses
                ' fields 7, 8 and 9.
                gTrendSetting.AISet(i).intAdr = CInt(ptn(i * 3 + 1))
                gTrendSetting.AISet(i).intSelIdx = CInt(ptn(i * 3 + 2))
                gTrendSetting.AISet(i).intYAxis = CInt(ptn(i * 3 + 3))
            Next
            ptn = Split(objSR.ReadLine(), strCsvSeparator)
            For i = 0 To TREND_MAX_DOIDX
                gTrendSetting.DOSet(i).intAdr = CInt(ptn(i * 3 + 1))
                gTrendSetting.DOSet(i).intSelIdx = CInt(ptn(i * 3 + 2))
                gTrendSetting.DOSet(i).strTitle = ptn(i * 3 + 3)
            Next
            '周期、軸の上下限、色(AI 16、DO 7、背景AI、背景DO)
            ptn = Split(objSR.ReadLine(), strCsvSeparator)
            gTrendSetting.intCircle = CInt(ptn(1))
            ' The file's decimal symbol is replaced by the OS one before CDec parses with the
            ' current culture; the limits sit in fields 3, 5, 7 and 9.
            gTrendSetting.dblYLeftMin = CDec(Replace(ptn(3), strDecimalSymbol, gTransToTrend.strOsDecimalSymbol))
            gTrendSetting.dblYLeftMax = CDec(Replace(ptn(5), strDecimalSymbol, gTransToTrend.strOsDecimalSymbol))
            gTrendSetting.dblYRightMin = CDec(Replace(ptn(7), strDecimalSymbol, gTransToTrend.strOsDecimalSymbol))
            gTrendSetting.dblYRightMax = CDec(Replace(ptn(9), strDecimalSymbol, gTransToTrend.strOsDecimalSymbol))
            For i = 0 To TREND_MAX_AIIDX
                ' Colours come from fields 10 to 25 for AI, 26 to 32 for DO, and 33 and 34 for the
                ' backgrounds.
                gTrendSetting.AISet(i).objColor = ColorTranslator.FromOle(CInt(ptn(10 + i)))
            Next
            For i = 0 To TREND_MAX_DOIDX
                gTrendSetting.DOSet(i).objColor = ColorTranslator.FromOle(CInt(ptn(26 + i)))
            Next
            gTrendSetting.objAIBackColor = ColorTranslator.FromOle(CInt(ptn(33)))
            gTrendSetting.objDOBackColor = ColorTranslator.FromOle(CInt(ptn(34)))
            'AI Y軸のタイトル
            ptn = Split(objSR.ReadLine(), strCsvSeparator)
            gTrendSetting.strYLeftTitle = ptn(1)
            gTrendSetting.strYRightTitle = ptn(2)
            'モニタアドレス、PA、STP
            ptn = Split(objSR.ReadLine(), strCsvSeparator)
            gTrendSetting.intMonitorAdr = CInt(ptn(1))
            gTrendInfo.intMonitorPANo = CInt(ptn(3))
            gTrendInfo.intMonitorStepNo = CInt(ptn(5))
            '軸時間幅、軸表示開始時間(データ数は行を数える)
            ptn = Split(objSR.ReadLine(), strCsvSeparator)
            ' Field 1, the data count, is skipped; the row loop below counts rows itself.
            gTrendSetting.intXRangeIdx = CInt(ptn(3))
            gTrendSetting.dteXStartDate = Date.ParseExact(ptn(5), "yyyy/MM/dd", Nothing)
            gTrendSetting.intXStartHourIdx = CInt(ptn(6))
            gTrendSetting.intXStartMinIdx = CInt(ptn(7))
            '種類(AI 16、DO 7)、アドレス毎の小数点; 型式と小数点は同じアドレスの全スロットに入れる
            ptn = Split(objSR.ReadLine(), strCsvSeparator)
            For i = 0 To TREND_MAX_AIIDX
                ' AI types in fields 1 to 16, DO types in fields 17 to 23 (i + 17).
                gTrendSetting.AISet(i).intType = CInt(ptn(i + 1))
            Next
            For i = 0 To TREND_MAX_DOIDX
                gTrendSetting.DOSet(i).intType = CInt(ptn(i + TREND_MAX_AIIDX + 2))
            Next
            ' Tags are applied only now that every slot address is known: type tags start at field
            ' 3 of the start-time line, D.P. tags at field 24 of this line.
            SetSlotByAddress(strTypeTag, 3, False)
            SetSlotByAddress(ptn, TREND_MAX_AIIDX + TREND_MAX_DOIDX + 3, True)
            '見出し: "番号:タイトル" 23個、有効チェック 23個
            ptn = Split(objSR.ReadLine(), strCsvSeparator)
            For i = 0 To TREND_MAX_AIIDX
                ' An AI caption is the text after the first ":" in "n:caption", so "2:SV" gives
                ' "SV". Check flags sit at field 25 + i for AI and 41 + i for DO.
                gTrendSetting.AISet(i).strTitle = ptn(i + 2).Substring(ptn(i + 2).IndexOf(STR_SEPARATOR) + 1)
                gTrendSetting.AISet(i).blnCheck = (ptn(i + 25) = "1")
            Next
            For i = 0 To TREND_MAX_DOIDX
                gTrendSetting.DOSet(i).blnCheck = (ptn(i + 41) = "1")
            Next
            'データ行: 番号、日時、AI 16、DO 7
            intIdx = -1
            ' At most 60,000 rows are read, into indices 0 to 59,999, oldest first as the writer
            ' ordered them, so the loaded buffer starts unwrapped and blnDataOverMax stays False
            ' from InitilizeData.
            Do While objSR.Peek() <> -1 And intIdx < TREND_MAX_DATA
                ptn = Split(objSR.ReadLine(), strCsvSeparator)
                intIdx = intIdx + 1
                gTrendInfo.dteXData(intIdx) = Date.ParseExact(ptn(1), FORMATSTRING_TIMEDATE, Nothing)
                For i = 0 To TREND_MAX_AIIDX + TREND_MAX_DOIDX + 1
                    Dim decValue As Decimal
                    ' Each of the 23 value fields (2 to 24) is mapped back from its text marker;
                    ' an empty cell, including the one written for an unselected slot, becomes
                    ' TREND_NODATA. Any other text is parsed after swapping the decimal symbol.
                    Select Case ptn(i + 2)
                        Case "" : decValue = TREND_NODATA
                        Case TREND_OVER_STR : decValue = TREND_OVER
                        Case TREND_UNDER_STR : decValue = TREND_UNDER
                        Case TREND_ERROR_STR : decValue = TREND_ERROR
                        Case Else : decValue = CDec(Replace(ptn(i + 2), strDecimalSymbol, gTransToTrend.strOsDecimalSymbol))
                    End Select
                    ' Positions above 15 are DO slots: position 16 is DO slot 0.
                    If i > TREND_MAX_AIIDX Then
                        gTrendInfo.DOData(i - TREND_MAX_AIIDX - 1).decData(intIdx) = decValue
                    Else
                        gTrendInfo.AIData(i).decData(intIdx) = decValue
                    End If
                Next
            Loop
            ' intDataIndex becomes the last filled index, or -1 when the file holds no rows.
            gTrendInfo.intDataIndex = intIdx
            objSR.Close()
            TrendData_LoadFile = 1
        Catch ex As Exception
            'トレンドデータファイル読込み時エラー: 読込み前のデータと設定に戻す
            gTrendInfo = objOldInfo
            gTrendSetting = udtOldSetting
            Dim msgText As String = "トレンドデータファイルを読取り時、エラーが発生しました。" & vbCrLf & ex.Message()
            Dim msgCap As String = "読取りエラー"
            If gTransToTrend.intOsLanguage <> SystemDef.SystemDefWrap.cSystemDef.OS_LANGUAGE.OSLanguage_Japan Then
                msgText = "Error occurred while reading trend data file."
                msgCap = "Read Error"
            End If
            MessageBox.Show(msgText, msgCap, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            If objSR IsNot Nothing Then
                objSR.Close()
            End If
            TrendData_LoadFile = 0
        End Try
    End Function

    '---------------------------------------------------------------------------------------------------------------------
    ''' <summary>
    ''' Hands the value of each "chNN:value" tag from strTag(intFirst) on to every AI and DO slot whose
    ''' address is NN: as its D.P. (intchValDP) when blnDP, else as its type (strType).
    ''' </summary>
    Private Sub SetSlotByAddress(ByVal strTag As String(), ByVal intFirst As Integer, ByVal blnDP As Boolean)
        Dim i As Integer
        ' Runs from intFirst to the end of the array, so every field from there on must be a
        ' "chNN:value" tag.
        For intTag As Integer = intFirst To strTag.Length - 1
            Dim strOne As String = strTag(intTag)
            ' "ch05:1" gives address Substring(2, 4 - 2) = "05", that is 5, and value "1". A field
            ' without ":" makes IndexOf return -1 and Substring throw, which TrendData_LoadFile
            ' catches.
            Dim intAdr As Integer = CInt(strOne.Substring(2, strOne.IndexOf(STR_SEPARATOR) - 2))
            Dim strValue As String = strOne.Substring(strOne.IndexOf(STR_SEPARATOR) + 1)
            For i = 0 To TREND_MAX_AIIDX
                ' Every slot on the address receives the value, while the writer took it from the
                ' first such slot only, so after a load all slots on one device carry the same
                ' type and D.P.
                If gTrendSetting.AISet(i).intAdr = intAdr Then SetSlot(gTrendInfo.AIData(i), strValue, blnDP)
            Next
            For i = 0 To TREND_MAX_DOIDX
                If gTrendSetting.DOSet(i).intAdr = intAdr Then SetSlot(gTrendInfo.DOData(i), strValue, blnDP)
            Next
        Next
    End Sub

    ''' <summary>Sets the slot's D.P. (intchValDP) when blnDP, else its type (strType).</summary>
    Private Sub SetSlot(ByVal objData As TREND_DATA, ByVal strValue As String, ByVal blnDP As Boolean)
        ' CInt on a non-numeric D.P. throws back into the loader's catch.
        If blnDP Then objData.intchValDP = CInt(strValue) Else objData.strType = strValue
    End Sub

    '---------------------------------------------------------------------------------------------------------------------
    Public Function GetOneRowTrendData(ByVal intIdx As Integer, ByVal intNo As Integer, _
                                       ByVal strCsvSeparator As String) As String
        ' Builds one data row for sample index intIdx: number and date-time, then 16 AI and 7 DO
        ' cells in slot order. A slot with intSelIdx 0 writes an empty cell; otherwise a marker
        ' value becomes its text and any other value uses Decimal.ToString with the current
        ' culture.
        Dim i As Integer
        Dim strOneRow As String
        Dim strTemp As String
        Dim strPrefix As String = ""
        ' Pumps pending window messages once per row, so the window keeps responding while up to
        ' 60,000 rows are written; other UI event handlers can run between rows.
        System.Windows.Forms.Application.DoEvents()
        strOneRow = intNo.ToString & strCsvSeparator & Format(gTrendInfo.dteXData(intIdx), FORMATSTRING_TIMEDATE)
        For i = 0 To TREND_MAX_AIIDX
            ' Item 0 counts as unselected; its empty cell looks the same as TREND_NODATA, so both
            ' load back as TREND_NODATA.
            If gTrendSetting.AISet(i).intSelIdx > 0 Then
                If gTrendInfo.AIData(i).decData(intIdx) = TREND_NODATA Then
                    'データなし
                    strTemp = strPrefix
                ElseIf gTrendInfo.AIData(i).decData(intIdx) = TREND_OVER Then
                    'OVER
                    strTemp = TREND_OVER_STR
                ElseIf gTrendInfo.AIData(i).decData(intIdx) = TREND_UNDER Then
                    'UNDER
                    strTemp = TREND_UNDER_STR
                ElseIf gTrendInfo.AIData(i).decData(intIdx) = TREND_ERROR Then
                    'ERROR
                    strTemp = TREND_ERROR_STR
                Else
                    strTemp = gTrendInfo.AIData(i).decData(intIdx).ToString
                End If
                strOneRow = strOneRow & strCsvSeparator & strTemp
            Else
                strOneRow = strOneRow & strCsvSeparator & strPrefix
            End If
        Next
        For i = 0 To TREND_MAX_DOIDX
            ' The DO cells follow the same rules as the AI cells, in DO slot order after all 16 AI
            ' cells.
            If gTrendSetting.DOSet(i).intSelIdx > 0 Then
                If gTrendInfo.DOData(i).decData(intIdx) = TREND_NODATA Then
                    'データなし
                    strTemp = strPrefix
                ElseIf gTrendInfo.DOData(i).decData(intIdx) = TREND_OVER Then
                    'OVER
                    strTemp = TREND_OVER_STR
                ElseIf gTrendInfo.DOData(i).decData(intIdx) = TREND_UNDER Then
                    'UNDER
                    strTemp = TREND_UNDER_STR
                ElseIf gTrendInfo.DOData(i).decData(intIdx) = TREND_ERROR Then
                    'ERROR
                    strTemp = TREND_ERROR_STR
                Else
                    strTemp = gTrendInfo.DOData(i).decData(intIdx).ToString
                End If
                strOneRow = strOneRow & strCsvSeparator & strTemp
            Else
                strOneRow = strOneRow & strCsvSeparator & strPrefix
            End If
        Next
        GetOneRowTrendData = strOneRow
    End Function

End Module
