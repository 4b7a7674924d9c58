' Holds every setting of a parameter set split into groups SEt01 to SEt13, as private fields
' behind properties, plus per-item selection and blind flags kept in CHECK_VALUE arrays. Thirteen
' handler objects, each given this instance, do command lookup: GetParam, GetParamSendFormat,
' SetParam and SetRWBL either route by group number or try the handlers in a fixed order until one
' reports 1. The constructor runs InitParam, which loads the defaults and sizes the arrays from
' enum counts. Only the ValINP and ValDP setters touch other fields: they rescale decimal values
' together and clamp the SLH/SLL pair.
Option Strict On
Option Explicit On 
Imports System.Math
Imports SystemDef.SystemDefWrap.cSystemDef

Public Class cLimitParam

    ''' <summary>
    ''' The handlers for groups 1 to 4 and 9 to 13 each receive this instance through Me. Field
    ''' initializers run in declaration order, so these objects are built before mintSllTable,
    ''' mintSlhTable and the sized arrays below exist and before the constructor calls InitParam.
    ''' While a handler is being constructed, the parameter fields therefore still hold type
    ''' defaults and the CHECK_VALUE arrays are Nothing.
    ''' </summary>
    Dim mclsSEt01 As New cSEt01Param(Me)
    Dim mclsSEt02 As New cSEt02Param(Me)
    Dim mclsSEt03 As New cSEt03Param(Me)
    Dim mclsSEt04 As New cSEt04Param(Me)
    ''' <summary>
    ''' Groups 5 to 8 share the cSEt05Param class, and the SEtxx_IDX member passed second is what
    ''' tells the four instances apart. The same enum sizes the Ex arrays in InitParam and supplies
    ''' the row of mudtSEtxx that SEtParamRW and SEtParamBL read for each of these groups.
    ''' </summary>
    Dim mclsSEt05 As New cSEt05Param(Me, SEtxx_IDX.SEt05)
    Dim mclsSEt06 As New cSEt05Param(Me, SEtxx_IDX.SEt06)
    Dim mclsSEt07 As New cSEt05Param(Me, SEtxx_IDX.SEt07)
    Dim mclsSEt08 As New cSEt05Param(Me, SEtxx_IDX.SEt08)
    Dim mclsSEt09 As New cSEt09Param(Me)
    Dim mclsSEt10 As New cSEt10Param(Me)
    Dim mclsSEt11 As New cSEt11Param(Me)
    Dim mclsSEt12 As New cSEt12Param(Me)
    Dim mclsSEt13 As New cSEt13Param(Me)


    ''' <summary>
    ''' Lower limit per input type, indexed by the ValINP value. It has 21 entries, so the valid
    ''' indexes are 0 to 20, which are the ranges IsInpType and IsInpEvt recognise. ValINP reads
    ''' this table with no range check of its own.
    ''' </summary>
    Dim mintSllTable() As Integer = {-200, -200, -200, -200, -50, -50, 0, -200, -200, -200, 0, 0, 0, -200, -200, _
                                        -19999, -19999, -19999, -19999, -19999, -19999}
    ''' <summary>
    ''' Upper limit per input type, indexed the same way as mintSllTable. Entries 15 to 20 all hold
    ''' 29999 and their lower entries all hold -19999, so those six input types clamp SLH and SLL
    ''' alike.
    ''' </summary>
    Dim mintSlhTable() As Integer = {1372, 1200, 400, 1000, 1768, 1768, 1800, 1300, 400, 900, 2300, 1880, 1390, 850, 510, _
                                     29999, 29999, 29999, 29999, 29999, 29999}

#Region "グローバル変数"
    '***********************************************************************
    'ＳＥｔ０１共通パラメータ
    '***********************************************************************
    Dim mdecValPAT As Decimal
    Dim mintIdxPS As Integer
    Dim mdecValSS As Decimal
    Dim mintIdxRE As Integer
    Dim mintIdxERN As Integer

    '***********************************************************************
    'ＳＥｔ０２共通パラメータ
    '***********************************************************************
    Dim mdecValTPV As Decimal
    Dim mdecValWZ1 As Decimal
    ''' <summary>
    ''' Two-slot arrays. InitParam clears them in place, and the whole-array properties copy into
    ''' them instead of replacing them, so within this class their length stays 2 and references
    ''' handed out by the getters stay valid even across a second InitParam call.
    ''' </summary>
    Dim mintIdxWT1(1) As Integer
    Dim mdecValWZ2 As Decimal
    Dim mintIdxWT2(1) As Integer
    Dim mdecValWZ3 As Decimal
    Dim mintIdxWT3(1) As Integer
    Dim mdecValWZ4 As Decimal
    Dim mintIdxWT4(1) As Integer
    Dim mintIdxON1(1) As Integer
    Dim mintIdxOF1(1) As Integer
    Dim mintIdxON2(1) As Integer
    Dim mintIdxOF2(1) As Integer
    Dim mintIdxON3(1) As Integer
    Dim mintIdxOF3(1) As Integer
    Dim mintIdxON4(1) As Integer
    Dim mintIdxOF4(1) As Integer
    ''' <summary>
    ''' Upper and lower setting limits for the current input type. InitParam gives them 1200 and 0.
    ''' ValINP clamps them into the table range of the new type, and both ValINP and ValDP rescale
    ''' them.
    ''' </summary>
    Dim mdecValSLH As Decimal
    Dim mdecValSLL As Decimal

    '***********************************************************************
    'ＳＥｔ０３ＡＢ
    '***********************************************************************
    Dim mintValCNT As Integer
    Dim mintValDIR As Integer
    Dim mdecValMV1 As Decimal
    Dim mintValTUN As Integer

    '***********************************************************************
    'ＳＥｔ０３Ｃ
    '***********************************************************************
    Dim mdecValATG As Decimal
    Dim mdecValATC As Decimal
    Dim mdecValAT1 As Decimal
    Dim mdecValAT2 As Decimal
    Dim mdecValAT3 As Decimal
    Dim mdecValAT As Decimal

    '***********************************************************************
    'ＳＥｔ０３Ｄ
    '***********************************************************************
    Dim mdecValP1 As Decimal
    Dim mintValI1 As Integer
    Dim mintValD1 As Integer
    Dim mdecValPM1 As Decimal
    Dim mdecValP2 As Decimal
    Dim mintValI2 As Integer
    Dim mintValD2 As Integer
    Dim mdecValPM2 As Decimal
    Dim mdecValP3 As Decimal
    Dim mintValI3 As Integer
    Dim mintValD3 As Integer
    Dim mdecValT1 As Decimal
    Dim mdecValARW As Decimal
    Dim mdecVal1PS As Decimal
    Dim mintValLP1 As Integer
    Dim mintValCMD As Integer

    '***********************************************************************
    'ＳＥｔ０３Ｅ
    '***********************************************************************
    Dim mdecValCC1 As Decimal
    Dim mdecValCP1 As Decimal
    Dim mdecValMV2 As Decimal
    Dim mdecValPC1 As Decimal
    Dim mdecValPC2 As Decimal
    Dim mdecValPC3 As Decimal
    Dim mdecValT2 As Decimal
    Dim mdecVal2PS As Decimal
    Dim mintValLP2 As Integer
    Dim mdecValCC2 As Decimal
    Dim mdecValCP2 As Decimal
    Dim mdecValPBB As Decimal
    Dim mdecValDB As Decimal

    '***********************************************************************
    'ＳＥｔ０４
    '***********************************************************************
    Dim mintValO1F As Integer
    ''' <summary>
    ''' Two slots per output. InitParam sets TR1 to {0, 3} and TR2 to {0, 4}, and the copying
    ''' setters below keep the length at two.
    ''' </summary>
    Dim mintValTR1(1) As Integer
    Dim mdecValTH1 As Decimal
    Dim mdecValTL1 As Decimal
    Dim mintValO2F As Integer
    Dim mintValTR2(1) As Integer
    Dim mdecValTH2 As Decimal
    Dim mdecValTL2 As Decimal

    '***********************************************************************
    'ＳＥｔ０５、６、７、８
    '***********************************************************************
    Dim mintEx1(,) As Integer                 '短縮名、動作
    ''' <summary>
    ''' Per-group values for groups 5 to 8, allocated in InitParam with one slot per SEtxx_IDX name.
    ''' mintEx1 and mintEx2 carry two columns per slot. ValDP converts ExH, ExL and ExC in every
    ''' slot, and ValINP multiplies them for slots 0 to 3. ExT and ExP are left alone by both
    ''' setters.
    ''' </summary>
    Dim mdecExH() As Decimal
    Dim mdecExL() As Decimal
    Dim mdecExC() As Decimal
    Dim mdecExT() As Decimal
    Dim mintEx2(,) As Integer                 '間隔、セット数
    Dim mintExP() As Integer

    '***********************************************************************
    'ＳＥｔ０９
    '***********************************************************************
    Dim mintValMLF As Integer
    Dim mdecValMH1 As Decimal
    Dim mdecValML1 As Decimal
    Dim mdecValMH2 As Decimal
    Dim mdecValML2 As Decimal
    Dim mdecValMH3 As Decimal
    Dim mdecValML3 As Decimal
    Dim mdecValMH4 As Decimal
    Dim mdecValML4 As Decimal
    Dim mdecValMH5 As Decimal
    Dim mdecValML5 As Decimal
    Dim mdecValMH6 As Decimal
    Dim mdecValML6 As Decimal
    Dim mdecValMH7 As Decimal
    Dim mdecValML7 As Decimal
    Dim mdecValMH8 As Decimal
    Dim mdecValML8 As Decimal
    Dim mdecValCM1 As Decimal

    '***********************************************************************
    'ＳＥｔ１０
    '***********************************************************************
    Dim mdecValOH1 As Decimal
    Dim mdecValOH2 As Decimal
    Dim mdecValOH3 As Decimal
    Dim mdecValOH4 As Decimal
    Dim mdecValOH5 As Decimal
    Dim mdecValOH6 As Decimal
    Dim mdecValOH7 As Decimal
    Dim mdecValOH8 As Decimal
    Dim mdecValOH9 As Decimal
    Dim mdecValOHA As Decimal
    Dim mdecValOHB As Decimal
    Dim mdecValAH1 As Decimal
    Dim mdecValAH2 As Decimal
    Dim mdecValAH3 As Decimal
    Dim mdecValAH4 As Decimal
    Dim mdecValAH5 As Decimal
    Dim mdecValAH6 As Decimal
    Dim mdecValAH7 As Decimal
    Dim mdecValAH8 As Decimal
    Dim mdecValAH9 As Decimal
    Dim mdecValAHA As Decimal
    Dim mdecValAHB As Decimal
    Dim mdecValAHC As Decimal
    Dim mdecValOU1 As Decimal
    Dim mdecValOTM As Decimal
    Dim mdecValOU2 As Decimal
    Dim mdecValOT2 As Decimal

    '***********************************************************************
    'ＳＥｔ１１
    'グローバル変数
    '***********************************************************************
    Dim mintValINP As Integer
    Dim mdecValFSH As Decimal
    Dim mdecValFSL As Decimal
    Dim mdecValPVG As Decimal
    Dim mdecValPVS As Decimal
    Dim mdecValPDF As Decimal
    Dim mdecValPDS As Decimal
    Dim mintValDP As Integer

    '***********************************************************************
    'ＳＥｔ１２
    'グローバル変数
    '***********************************************************************
    Dim mintValPRT As Integer
    ''' <summary>
    ''' Four entries that InitParam sets to "b", "8", "n" and "2". Unlike the other array
    ''' properties, the ValCOM setter replaces this reference, so after a whole-array assignment the
    ''' length is whatever the caller passed.
    ''' </summary>
    Dim mstrValCOM(3) As String
    Dim mstrValBPS As String
    Dim mintValADR As Integer
    Dim mintValAWT As Integer

    '***********************************************************************
    'ＳＥｔ１３
    'グローバル変数
    '***********************************************************************
    Dim mintValMOD As Integer
    Dim mintValSLV As Integer
    ''' <summary>
    ''' One entry per SEt13 enum name, sized once at declaration. InitParam only clears it, and
    ''' IdxLOC copies into it, so the length does not change.
    ''' </summary>
    Dim mintIdxLOC([Enum].GetNames(GetType(SEt13)).Length - 1) As Integer

#End Region

#Region "構造体定義"

#Region "パラメータ設定可否"
    ''' <summary>
    ''' Selection and blind flags, one CHECK_VALUE per name of the matching SEt enum. SEtParamRW
    ''' reads blnSelected from these arrays and SEtParamBL reads intBlind. They stay Nothing until
    ''' InitParam runs.
    ''' </summary>
    Dim mudtSEt01() As CHECK_VALUE
    Dim mudtSEt02() As CHECK_VALUE
    Dim mudtSEt03() As CHECK_VALUE
    Dim mudtSEt04() As CHECK_VALUE
    ''' <summary>
    ''' Rows are SEtxx_IDX slots for groups 5 to 8 and columns are SEtxx items, so the four groups
    ''' share one item layout.
    ''' </summary>
    Dim mudtSEtxx(,) As CHECK_VALUE
    Dim mudtSEt09() As CHECK_VALUE
    Dim mudtSEt10() As CHECK_VALUE
    Dim mudtSEt11() As CHECK_VALUE
    Dim mudtSEt12() As CHECK_VALUE
    Dim mudtSEt13() As CHECK_VALUE
#End Region

#End Region

#Region "初期化"
    ''' <summary>
    ''' Field initializers, the handler objects among them, run before this body. InitParam then
    ''' fills every default, so a new instance is fully populated before the caller receives it.
    ''' </summary>
    Public Sub New()
        InitParam()
    End Sub

    ''' <summary>
    ''' Resets every parameter to its default and can be called again later. Fixed-size arrays are
    ''' cleared in place, but the Ex, CHECK_VALUE and blind arrays are created anew by ReDim. After
    ''' a second call, array references handed out earlier by those getters no longer point at the
    ''' live data.
    ''' </summary>
    Public Sub InitParam()
        Dim intIdx As Integer
        Dim intIdx2 As Integer
        Dim intUB As Integer
        Dim intUB2 As Integer

        '************** ＳＥｔ０１ **************
        mdecValPAT = 1
        mintIdxPS = 0
        mdecValSS = 0
        mintIdxRE = 0
        mintIdxERN = 0

        '************** ＳＥｔ０２ **************
        mdecValTPV = 0
        mdecValWZ1 = 0
        Array.Clear(mintIdxWT1, 0, mintIdxWT1.Length)
        mdecValWZ2 = 0
        Array.Clear(mintIdxWT2, 0, mintIdxWT2.Length)
        mdecValWZ3 = 0
        Array.Clear(mintIdxWT3, 0, mintIdxWT3.Length)
        mdecValWZ4 = 0
        Array.Clear(mintIdxWT4, 0, mintIdxWT4.Length)
        Array.Clear(mintIdxON1, 0, mintIdxON1.Length)
        Array.Clear(mintIdxOF1, 0, mintIdxOF1.Length)
        Array.Clear(mintIdxON2, 0, mintIdxON2.Length)
        Array.Clear(mintIdxOF2, 0, mintIdxOF2.Length)
        Array.Clear(mintIdxON3, 0, mintIdxON3.Length)
        Array.Clear(mintIdxOF3, 0, mintIdxOF3.Length)
        Array.Clear(mintIdxON4, 0, mintIdxON4.Length)
        Array.Clear(mintIdxOF4, 0, mintIdxOF4.Length)
        ' These defaults are not clamped against the limit tables, because the SLH/SLL range check
        ' runs only inside the ValINP setter. After InitParam, SLH is 1200 while mintSlhTable(0)
        ' is 1372.
        mdecValSLH = 1200
        mdecValSLL = 0

        '************** ＳＥｔ０３ＡＢ **************
        mintValCNT = 1
        mintValDIR = 0
        mdecValMV1 = 0
        mintValTUN = 1

        '************** ＳＥｔ０３Ｃ **************
        mdecValATG = 1
        mdecValATC = 2
        mdecValAT1 = 0
        mdecValAT2 = 0
        mdecValAT3 = 10
        mdecValAT = 0

        '************** ＳＥｔ０３Ｄ **************
        mdecValP1 = 3
        mintValI1 = 0
        mintValD1 = 0
        mdecValPM1 = 0
        mdecValP2 = 3
        mintValI2 = 0
        mintValD2 = 0
        mdecValPM2 = 10
        mdecValP3 = 3
        mintValI3 = 0
        mintValD3 = 0
        mdecValT1 = 1
        mdecValARW = 110
        mdecVal1PS = 0
        mintValLP1 = 0
        mintValCMD = 0

        '************** ＳＥｔ０３Ｅ **************
        mdecValCC1 = 1
        mdecValCP1 = 0
        mdecValMV2 = 0
        mdecValPC1 = 1
        mdecValPC2 = 1
        mdecValPC3 = 1
        mdecValT2 = 1
        mdecVal2PS = 0
        mintValLP2 = 0
        mdecValCC2 = 1
        mdecValCP2 = 0
        mdecValPBB = 0
        mdecValDB = 0

        '************** ＳＥｔ０４ **************
        mintValO1F = 0
        mintValTR1(0) = 0
        mintValTR1(1) = 3
        mdecValTH1 = 1200
        mdecValTL1 = 0
        mintValO2F = 1
        mintValTR2(0) = 0
        mintValTR2(1) = 4
        mdecValTH2 = 1200
        mdecValTL2 = 0

        '************** ＳＥｔ０５、６、７、８ *
        intUB = [Enum].GetNames(GetType(SEtxx_IDX)).Length - 1
        ' ReDim without Preserve allocates zero-filled arrays, which is how every Ex value gets
        ' its default of 0. Any values stored there earlier are discarded.
        ReDim mintEx1(intUB, 1)
        ReDim mdecExH(intUB)
        ReDim mdecExL(intUB)
        ReDim mdecExC(intUB)
        ReDim mdecExT(intUB)
        ReDim mintEx2(intUB, 1)
        ReDim mintExP(intUB)

        '************** ＳＥｔ０９ **************
        mintValMLF = 0
        mdecValMH1 = 100
        mdecValML1 = 0
        mdecValMH2 = 100
        mdecValML2 = 0
        mdecValMH3 = 100
        mdecValML3 = 0
        mdecValMH4 = 100
        mdecValML4 = 0
        mdecValMH5 = 100
        mdecValML5 = 0
        mdecValMH6 = 100
        mdecValML6 = 0
        mdecValMH7 = 100
        mdecValML7 = 0
        mdecValMH8 = 100
        mdecValML8 = 0
        mdecValCM1 = 0

        '************** ＳＥｔ１０ **************
        mdecValOH1 = 100
        mdecValOH2 = 100
        mdecValOH3 = 100
        mdecValOH4 = 100
        mdecValOH5 = 100
        mdecValOH6 = 100
        mdecValOH7 = 100
        mdecValOH8 = 100
        mdecValOH9 = 100
        mdecValOHA = 100
        mdecValOHB = 100
        mdecValAH1 = 30
        mdecValAH2 = 30
        mdecValAH3 = 30
        mdecValAH4 = 30
        mdecValAH5 = 30
        mdecValAH6 = 30
        mdecValAH7 = 30
        mdecValAH8 = 30
        mdecValAH9 = 30
        mdecValAHA = 30
        mdecValAHB = 30
        mdecValAHC = 0.2D
        mdecValOU1 = 0
        mdecValOTM = 0
        mdecValOU2 = 0
        mdecValOT2 = 0

        '************** ＳＥｔ１１ **************
        mintValINP = 0
        mdecValFSH = 10000
        mdecValFSL = -10000
        mdecValPVG = 1
        mdecValPVS = 0
        mdecValPDF = 0
        mdecValPDS = 0
        mintValDP = 0

        '************** ＳＥｔ１２ **************
        mintValPRT = 0
        ' Defaults for the four ValCOM entries. BPS is held as the text "9.6", not as a number.
        mstrValCOM(0) = "b"
        mstrValCOM(1) = "8"
        mstrValCOM(2) = "n"
        mstrValCOM(3) = "2"
        mstrValBPS = "9.6"
        mintValADR = 1
        mintValAWT = 0

        '************** ＳＥｔ１３ **************
        mintValMOD = 1
        mintValSLV = 0
        ' mintIdxLOC is cleared in place here because it is sized at its declaration, not by a
        ' ReDim.
        Array.Clear(mintIdxLOC, 0, mintIdxLOC.Length)

        '************** パラメータ設定可否 **************
        intUB = [Enum].GetNames(GetType(SEt01)).Length - 1
        ReDim mudtSEt01(intUB)
        For intIdx = 0 To intUB
            mudtSEt01(intIdx) = CHECK_VALUE.Init()
        Next

        intUB = [Enum].GetNames(GetType(SEt02)).Length - 1
        ReDim mudtSEt02(intUB)
        For intIdx = 0 To intUB
            mudtSEt02(intIdx) = CHECK_VALUE.Init()
        Next

        intUB = [Enum].GetNames(GetType(SEt03)).Length - 1
        ReDim mudtSEt03(intUB)
        For intIdx = 0 To intUB
            mudtSEt03(intIdx) = CHECK_VALUE.Init()
        Next

        intUB = [Enum].GetNames(GetType(SEt04)).Length - 1
        ReDim mudtSEt04(intUB)
        For intIdx = 0 To intUB
            mudtSEt04(intIdx) = CHECK_VALUE.Init()
        Next

        ' intUB counts the SEtxx items (columns) and intUB2 counts the SEtxx_IDX slots (rows). The
        ' nested loop fills every cell of mudtSEtxx.
        intUB = [Enum].GetNames(GetType(SEtxx)).Length - 1
        intUB2 = [Enum].GetNames(GetType(SEtxx_IDX)).Length - 1
        ReDim mudtSEtxx(intUB2, intUB)
        For intIdx = 0 To intUB2
            For intIdx2 = 0 To intUB
                mudtSEtxx(intIdx, intIdx2) = CHECK_VALUE.Init()
            Next
        Next

        intUB = [Enum].GetNames(GetType(SEt09)).Length - 1
        ReDim mudtSEt09(intUB)
        For intIdx = 0 To intUB
            mudtSEt09(intIdx) = CHECK_VALUE.Init()
        Next

        intUB = [Enum].GetNames(GetType(SEt10)).Length - 1
        ReDim mudtSEt10(intUB)
        For intIdx = 0 To intUB
            mudtSEt10(intIdx) = CHECK_VALUE.Init()
        Next

        intUB = [Enum].GetNames(GetType(SEt11)).Length - 1
        ReDim mudtSEt11(intUB)
        For intIdx = 0 To intUB
            mudtSEt11(intIdx) = CHECK_VALUE.Init()
        Next

        intUB = [Enum].GetNames(GetType(SEt12)).Length - 1
        ReDim mudtSEt12(intUB)
        For intIdx = 0 To intUB
            mudtSEt12(intIdx) = CHECK_VALUE.Init()
        Next

        intUB = [Enum].GetNames(GetType(SEt13)).Length - 1
        ReDim mudtSEt13(intUB)
        For intIdx = 0 To intUB
            mudtSEt13(intIdx) = CHECK_VALUE.Init()
        Next

        '************** ブラインド **************
        intUB = [Enum].GetNames(GetType(BLIND)).Length - 1
        ' One blind flag per BLIND name, and the loop below sets each one to 1.
        ReDim mintSEtBlind(intUB)
        Array.Clear(mintSEtBlind, 0, mintSEtBlind.Length)
        For intIdx = 0 To intUB
            mintSEtBlind(intIdx) = 1
        Next

    End Sub
#End Region

#Region "共通"
    ''' <summary>
    ''' Returns the table array itself, so a caller that writes into it changes the limits ValINP
    ''' clamps against.
    ''' </summary>
    Public ReadOnly Property SllTable() As Integer()
        Get
            Return mintSllTable
        End Get
    End Property
    Public ReadOnly Property SlhTable() As Integer()
        Get
            Return mintSlhTable
        End Get
    End Property

    ''' <summary>
    ''' Input class of the stored ValINP, as computed by IsInpType with no argument.
    ''' </summary>
    Public ReadOnly Property Unit() As Integer
        Get
            Return IsInpType()
        End Get
    End Property

#Region "パラメータ設定可否"
    ''' <summary>
    ''' The getter returns the live array, so element changes reach this object directly. The setter
    ''' copies Value into the existing array by position. A longer Value throws ArgumentException, a
    ''' shorter one leaves the tail untouched, and Nothing throws ArgumentNullException. Every array
    ''' property below that uses Array.Copy follows these same rules.
    ''' </summary>
    Public Property SEt01ParamRWBL() As CHECK_VALUE()
        Get
            Return mudtSEt01
        End Get
        Set(ByVal Value As CHECK_VALUE())
            Array.Copy(Value, mudtSEt01, Value.Length)
        End Set
    End Property
    ''' <summary>
    ''' Indexed access to one element. An index outside the enum-sized array throws
    ''' IndexOutOfRangeException.
    ''' </summary>
    Public Property SEt01ParamRWBL(ByVal intIdx As Integer) As CHECK_VALUE
        Get
            Return mudtSEt01(intIdx)
        End Get
        Set(ByVal Value As CHECK_VALUE)
            mudtSEt01(intIdx) = Value
        End Set
    End Property

    Public Property SEt02ParamRWBL() As CHECK_VALUE()
        Get
            Return mudtSEt02
        End Get
        Set(ByVal Value As CHECK_VALUE())
            Array.Copy(Value, mudtSEt02, Value.Length)
        End Set
    End Property
    Public Property SEt02ParamRWBL(ByVal intIdx As Integer) As CHECK_VALUE
        Get
            Return mudtSEt02(intIdx)
        End Get
        Set(ByVal Value As CHECK_VALUE)
            mudtSEt02(intIdx) = Value
        End Set
    End Property

    Public Property SEt03ParamRWBL() As CHECK_VALUE()
        Get
            Return mudtSEt03
        End Get
        Set(ByVal Value As CHECK_VALUE())
            Array.Copy(Value, mudtSEt03, Value.Length)
        End Set
    End Property
    Public Property SEt03ParamRWBL(ByVal intIdx As Integer) As CHECK_VALUE
        Get
            Return mudtSEt03(intIdx)
        End Get
        Set(ByVal Value As CHECK_VALUE)
            mudtSEt03(intIdx) = Value
        End Set
    End Property

    Public Property SEt04ParamRWBL() As CHECK_VALUE()
        Get
            Return mudtSEt04
        End Get
        Set(ByVal Value As CHECK_VALUE())
            Array.Copy(Value, mudtSEt04, Value.Length)
        End Set
    End Property
    Public Property SEt04ParamRWBL(ByVal intIdx As Integer) As CHECK_VALUE
        Get
            Return mudtSEt04(intIdx)
        End Get
        Set(ByVal Value As CHECK_VALUE)
            mudtSEt04(intIdx) = Value
        End Set
    End Property

    ''' <summary>
    ''' Array.Copy treats both two-dimensional arrays as one row-major run. Value must therefore
    ''' have the same rank, and its shape must match mudtSEtxx for each item to land in the intended
    ''' cell.
    ''' </summary>
    Public Property SEt05ParamRWBL() As CHECK_VALUE(,)
        Get
            Return mudtSEtxx
        End Get
        Set(ByVal Value As CHECK_VALUE(,))
            Array.Copy(Value, mudtSEtxx, Value.Length)
        End Set
    End Property
    ''' <summary>
    ''' intSEt is a row index taken from SEtxx_IDX and intIdx is a SEtxx item index.
    ''' </summary>
    Public Property SEt05ParamRWBL(ByVal intSEt As Integer, ByVal intIdx As Integer) As CHECK_VALUE
        Get
            Return mudtSEtxx(intSEt, intIdx)
        End Get
        Set(ByVal Value As CHECK_VALUE)
            mudtSEtxx(intSEt, intIdx) = Value
        End Set
    End Property

    Public Property SEt09ParamRWBL() As CHECK_VALUE()
        Get
            Return mudtSEt09
        End Get
        Set(ByVal Value As CHECK_VALUE())
            Array.Copy(Value, mudtSEt09, Value.Length)
        End Set
    End Property
    Public Property SEt09ParamRWBL(ByVal intIdx As Integer) As CHECK_VALUE
        Get
            Return mudtSEt09(intIdx)
        End Get
        Set(ByVal Value As CHECK_VALUE)
            mudtSEt09(intIdx) = Value
        End Set
    End Property

    Public Property SEt10ParamRWBL() As CHECK_VALUE()
        Get
            Return mudtSEt10
        End Get
        Set(ByVal Value As CHECK_VALUE())
            Array.Copy(Value, mudtSEt10, Value.Length)
        End Set
    End Property
    Public Property SEt10ParamRWBL(ByVal intIdx As Integer) As CHECK_VALUE
        Get
            Return mudtSEt10(intIdx)
        End Get
        Set(ByVal Value As CHECK_VALUE)
            mudtSEt10(intIdx) = Value
        End Set
    End Property

    Public Property SEt11ParamRWBL() As CHECK_VALUE()
        Get
            Return mudtSEt11
        End Get
        Set(ByVal Value As CHECK_VALUE())
            Array.Copy(Value, mudtSEt11, Value.Length)
        End Set
    End Property
    Public Property SEt11ParamRWBL(ByVal intIdx As Integer) As CHECK_VALUE
        Get
            Return mudtSEt11(intIdx)
        End Get
        Set(ByVal Value As CHECK_VALUE)
            mudtSEt11(intIdx) = Value
        End Set
    End Property

    Public Property SEt12ParamRWBL() As CHECK_VALUE()
        Get
            Return mudtSEt12
        End Get
        Set(ByVal Value As CHECK_VALUE())
            Array.Copy(Value, mudtSEt12, Value.Length)
        End Set
    End Property
    Public Property SEt12ParamRWBL(ByVal intIdx As Integer) As CHECK_VALUE
        Get
            Return mudtSEt12(intIdx)
        End Get
        Set(ByVal Value As CHECK_VALUE)
            mudtSEt12(intIdx) = Value
        End Set
    End Property

    Public Property SEt13ParamRWBL() As CHECK_VALUE()
        Get
            Return mudtSEt13
        End Get
        Set(ByVal Value As CHECK_VALUE())
            Array.Copy(Value, mudtSEt13, Value.Length)
        End Set
    End Property
    Public Property SEt13ParamRWBL(ByVal intIdx As Integer) As CHECK_VALUE
        Get
            Return mudtSEt13(intIdx)
        End Get
        Set(ByVal Value As CHECK_VALUE)
            mudtSEt13(intIdx) = Value
        End Set
    End Property

    ''' <summary>
    ''' Flattens one group's selection flags into 1 for blnSelected = True and 0 otherwise, in array
    ''' order. intSEt is the group number 1 to 13. For groups 5 to 8, the row of mudtSEtxx is chosen
    ''' through SEtxx_IDX, and the result has one entry per SEtxx item. Any other number returns
    ''' Nothing, so callers must check the result before indexing it.
    ''' </summary>
    Public ReadOnly Property SEtParamRW(ByVal intSEt As Integer) As Integer()
        Get
            Dim intIdx As Integer
            Dim intUB As Integer
            Dim intCheck() As Integer
            Dim udtCV01 As CHECK_VALUE
            Dim udtCV02 As CHECK_VALUE
            Dim udtCV03 As CHECK_VALUE
            Dim udtCV04 As CHECK_VALUE
            Dim udtCV09 As CHECK_VALUE
            Dim udtCV10 As CHECK_VALUE
            Dim udtCV11 As CHECK_VALUE
            Dim udtCV12 As CHECK_VALUE
            Dim udtCV13 As CHECK_VALUE

            ' intIdx starts at 0 as a local Integer. Each For Each case advances it once per
            ' element, so entry n of the result matches element n of the source array.
            Select Case intSEt
                Case 1
                    intUB = mudtSEt01.Length - 1
                    ReDim intCheck(intUB)
                    For Each udtCV01 In mudtSEt01
                        intCheck(intIdx) = CInt(IIf(udtCV01.blnSelected = True, 1, 0))
                        intIdx += 1
                    Next

                Case 2
                    intUB = mudtSEt02.Length - 1
                    ReDim intCheck(intUB)
                    For Each udtCV02 In mudtSEt02
                        intCheck(intIdx) = CInt(IIf(udtCV02.blnSelected = True, 1, 0))
                        intIdx += 1
                    Next

                Case 3
                    intUB = mudtSEt03.Length - 1
                    ReDim intCheck(intUB)
                    For Each udtCV03 In mudtSEt03
                        intCheck(intIdx) = CInt(IIf(udtCV03.blnSelected = True, 1, 0))
                        intIdx += 1
                    Next

                Case 4
                    intUB = mudtSEt04.Length - 1
                    ReDim intCheck(intUB)
                    For Each udtCV04 In mudtSEt04
                        intCheck(intIdx) = CInt(IIf(udtCV04.blnSelected = True, 1, 0))
                        intIdx += 1
                    Next

                ' GetLength(1) is the column count of mudtSEtxx, the number of SEtxx items shared
                ' by groups 5 to 8. Here the For loop drives intIdx itself.
                Case 5
                    intUB = mudtSEtxx.GetLength(1) - 1
                    ReDim intCheck(intUB)
                    For intIdx = 0 To intUB
                        intCheck(intIdx) = CInt(IIf(mudtSEtxx(SEtxx_IDX.SEt05, intIdx).blnSelected = True, 1, 0))
                    Next

                Case 6
                    intUB = mudtSEtxx.GetLength(1) - 1
                    ReDim intCheck(intUB)
                    For intIdx = 0 To intUB
                        intCheck(intIdx) = CInt(IIf(mudtSEtxx(SEtxx_IDX.SEt06, intIdx).blnSelected = True, 1, 0))
                    Next

                Case 7
                    intUB = mudtSEtxx.GetLength(1) - 1
                    ReDim intCheck(intUB)
                    For intIdx = 0 To intUB
                        intCheck(intIdx) = CInt(IIf(mudtSEtxx(SEtxx_IDX.SEt07, intIdx).blnSelected = True, 1, 0))
                    Next

                Case 8
                    intUB = mudtSEtxx.GetLength(1) - 1
                    ReDim intCheck(intUB)
                    For intIdx = 0 To intUB
                        intCheck(intIdx) = CInt(IIf(mudtSEtxx(SEtxx_IDX.SEt08, intIdx).blnSelected = True, 1, 0))
                    Next

                Case 9
                    intUB = mudtSEt09.Length - 1
                    ReDim intCheck(intUB)
                    For Each udtCV09 In mudtSEt09
                        intCheck(intIdx) = CInt(IIf(udtCV09.blnSelected = True, 1, 0))
                        intIdx += 1
                    Next

                Case 10
                    intUB = mudtSEt10.Length - 1
                    ReDim intCheck(intUB)
                    For Each udtCV10 In mudtSEt10
                        intCheck(intIdx) = CInt(IIf(udtCV10.blnSelected = True, 1, 0))
                        intIdx += 1
                    Next

                Case 11
                    intUB = mudtSEt11.Length - 1
                    ReDim intCheck(intUB)
                    For Each udtCV11 In mudtSEt11
                        intCheck(intIdx) = CInt(IIf(udtCV11.blnSelected = True, 1, 0))
                        intIdx += 1
                    Next

                Case 12
                    intUB = mudtSEt12.Length - 1
                    ReDim intCheck(intUB)
                    For Each udtCV12 In mudtSEt12
                        intCheck(intIdx) = CInt(IIf(udtCV12.blnSelected = True, 1, 0))
                        intIdx += 1
                    Next

                Case 13
                    intUB = mudtSEt13.Length - 1
                    ReDim intCheck(intUB)
                    For Each udtCV13 In mudtSEt13
                        intCheck(intIdx) = CInt(IIf(udtCV13.blnSelected = True, 1, 0))
                        intIdx += 1
                    Next

                Case Else
                    intCheck = Nothing

            End Select

            Return intCheck

        End Get
    End Property


    ''' <summary>
    ''' Uses the same routing as SEtParamRW but copies each item's intBlind value as it is, instead
    ''' of converting a Boolean. Group numbers outside 1 to 13 give Nothing.
    ''' </summary>
    Public ReadOnly Property SEtParamBL(ByVal intSEt As Integer) As Integer()
        Get
            Dim intIdx As Integer
            Dim intUB As Integer
            Dim intCheck() As Integer
            Dim udtCV01 As CHECK_VALUE
            Dim udtCV02 As CHECK_VALUE
            Dim udtCV03 As CHECK_VALUE
            Dim udtCV04 As CHECK_VALUE
            Dim udtCV09 As CHECK_VALUE
            Dim udtCV10 As CHECK_VALUE
            Dim udtCV11 As CHECK_VALUE
            Dim udtCV12 As CHECK_VALUE
            Dim udtCV13 As CHECK_VALUE

            Select Case intSEt
                Case 1
                    intUB = mudtSEt01.Length - 1
                    ReDim intCheck(intUB)
                    For Each udtCV01 In mudtSEt01
                        intCheck(intIdx) = udtCV01.intBlind
                        intIdx += 1
                    Next

                Case 2
                    intUB = mudtSEt02.Length - 1
                    ReDim intCheck(intUB)
                    For Each udtCV02 In mudtSEt02
                        intCheck(intIdx) = udtCV02.intBlind
                        intIdx += 1
                    Next

                Case 3
                    intUB = mudtSEt03.Length - 1
                    ReDim intCheck(intUB)
                    For Each udtCV03 In mudtSEt03
                        intCheck(intIdx) = udtCV03.intBlind
                        intIdx += 1
                    Next

                Case 4
                    intUB = mudtSEt04.Length - 1
                    ReDim intCheck(intUB)
                    For Each udtCV04 In mudtSEt04
                        intCheck(intIdx) = udtCV04.intBlind
                        intIdx += 1
                    Next

                Case 5
                    intUB = mudtSEtxx.GetLength(1) - 1
                    ReDim intCheck(intUB)
                    For intIdx = 0 To intUB
                        intCheck(intIdx) = mudtSEtxx(SEtxx_IDX.SEt05, intIdx).intBlind
                    Next

                Case 6
                    intUB = mudtSEtxx.GetLength(1) - 1
                    ReDim intCheck(intUB)
                    For intIdx = 0 To intUB
                        intCheck(intIdx) = mudtSEtxx(SEtxx_IDX.SEt06, intIdx).intBlind
                    Next

                Case 7
                    intUB = mudtSEtxx.GetLength(1) - 1
                    ReDim intCheck(intUB)
                    For intIdx = 0 To intUB
                        intCheck(intIdx) = mudtSEtxx(SEtxx_IDX.SEt07, intIdx).intBlind
                    Next

                Case 8
                    intUB = mudtSEtxx.GetLength(1) - 1
                    ReDim intCheck(intUB)
                    For intIdx = 0 To intUB
                        intCheck(intIdx) = mudtSEtxx(SEtxx_IDX.SEt08, intIdx).intBlind
                    Next

                Case 9
                    intUB = mudtSEt09.Length - 1
                    ReDim intCheck(intUB)
                    For Each udtCV09 In mudtSEt09
                        intCheck(intIdx) = udtCV09.intBlind
                        intIdx += 1
                    Next

                Case 10
                    intUB = mudtSEt10.Length - 1
                    ReDim intCheck(intUB)
                    For Each udtCV10 In mudtSEt10
                        intCheck(intIdx) = udtCV10.intBlind
                        intIdx += 1
                    Next

                Case 11
                    intUB = mudtSEt11.Length - 1
                    ReDim intCheck(intUB)
                    For Each udtCV11 In mudtSEt11
                        intCheck(intIdx) = udtCV11.intBlind
                        intIdx += 1
                    Next

                Case 12
                    intUB = mudtSEt12.Length - 1
                    ReDim intCheck(intUB)
                    For Each udtCV12 In mudtSEt12
                        intCheck(intIdx) = udtCV12.intBlind
                        intIdx += 1
                    Next

                Case 13
                    intUB = mudtSEt13.Length - 1
                    ReDim intCheck(intUB)
                    For Each udtCV13 In mudtSEt13
                        intCheck(intIdx) = udtCV13.intBlind
                        intIdx += 1
                    Next

                Case Else
                    intCheck = Nothing

            End Select

            Return intCheck

        End Get
    End Property


#End Region

    ''' <summary>
    ''' Blind flags, one per BLIND name, created by InitParam. The whole-array setter copies into
    ''' the array, so its length stays the enum count.
    ''' </summary>
    Dim mintSEtBlind() As Integer
    Public Property SEtBlind() As Integer()
        Get
            Return mintSEtBlind
        End Get
        Set(ByVal Value() As Integer)
            Array.Copy(Value, mintSEtBlind, Value.Length)
        End Set
    End Property
    ''' <summary>
    ''' Reads or writes one blind flag. The index must be below the BLIND name count.
    ''' </summary>
    Public Property SEtBlind(ByVal intIdx As Integer) As Integer
        Get
            Return mintSEtBlind(intIdx)
        End Get
        Set(ByVal Value As Integer)
            mintSEtBlind(intIdx) = Value
        End Set
    End Property
#End Region

#Region "設定"

#Region "ＳＥｔ０１"
    ''' <summary>
    ''' The inequality test only skips a redundant store. Like every plain setter in these regions,
    ''' it does no range check and triggers no rescaling, so callers must keep values within limits
    ''' themselves.
    ''' </summary>
    Public Property ValPAT() As Decimal
        Get
            Return mdecValPAT
        End Get
        Set(ByVal Value As Decimal)
            If mdecValPAT <> Value Then
                mdecValPAT = Value
            End If
        End Set
    End Property
    ''' <summary>
    ''' Index-style values such as IdxPS are stored as given, and nothing in this class checks them
    ''' against a list of choices.
    ''' </summary>
    Public Property IdxPS() As Integer
        Get
            Return mintIdxPS
        End Get
        Set(ByVal Value As Integer)
            If mintIdxPS <> Value Then
                mintIdxPS = Value
            End If
        End Set
    End Property
    Public Property ValSS() As Decimal
        Get
            Return mdecValSS
        End Get
        Set(ByVal Value As Decimal)
            If mdecValSS <> Value Then
                mdecValSS = Value
            End If
        End Set
    End Property
    Public Property IdxRE() As Integer
        Get
            Return mintIdxRE
        End Get
        Set(ByVal Value As Integer)
            If mintIdxRE <> Value Then
                mintIdxRE = Value
            End If
        End Set
    End Property
    Public Property IdxERN() As Integer
        Get
            Return mintIdxERN
        End Get
        Set(ByVal Value As Integer)
            If mintIdxERN <> Value Then
                mintIdxERN = Value
            End If
        End Set
    End Property
#End Region

#Region "ＳＥｔ０２"
    ''' <summary>
    ''' ValDP converts TPV, but the factor ValINP applies does not multiply it.
    ''' </summary>
    Public Property ValTPV() As Decimal
        Get
            Return mdecValTPV
        End Get
        Set(ByVal Value As Decimal)
            If mdecValTPV <> Value Then
                mdecValTPV = Value
            End If
        End Set
    End Property
    Public Property ValWZ1() As Decimal
        Get
            Return mdecValWZ1
        End Get
        Set(ByVal Value As Decimal)
            If mdecValWZ1 <> Value Then
                mdecValWZ1 = Value
            End If
        End Set
    End Property
    ''' <summary>
    ''' Uses the same live-array getter and copying setter as the CHECK_VALUE properties, so Value
    ''' may hold at most two elements.
    ''' </summary>
    Public Property IdxWT1() As Integer()
        Get
            Return mintIdxWT1
        End Get
        Set(ByVal Value() As Integer)
            Array.Copy(Value, mintIdxWT1, Value.Length)
        End Set
    End Property
    Public Property IdxWT1(ByVal intIdx As Integer) As Integer
        Get
            Return mintIdxWT1(intIdx)
        End Get
        Set(ByVal Value As Integer)
            mintIdxWT1(intIdx) = Value
        End Set
    End Property
    Public Property ValWZ2() As Decimal
        Get
            Return mdecValWZ2
        End Get
        Set(ByVal Value As Decimal)
            If mdecValWZ2 <> Value Then
                mdecValWZ2 = Value
            End If
        End Set
    End Property
    Public Property IdxWT2() As Integer()
        Get
            Return mintIdxWT2
        End Get
        Set(ByVal Value() As Integer)
            Array.Copy(Value, mintIdxWT2, Value.Length)
        End Set
    End Property
    Public Property IdxWT2(ByVal intIdx As Integer) As Integer
        Get
            Return mintIdxWT2(intIdx)
        End Get
        Set(ByVal Value As Integer)
            mintIdxWT2(intIdx) = Value
        End Set
    End Property
    Public Property ValWZ3() As Decimal
        Get
            Return mdecValWZ3
        End Get
        Set(ByVal Value As Decimal)
            If mdecValWZ3 <> Value Then
                mdecValWZ3 = Value
            End If
        End Set
    End Property
    Public Property IdxWT3() As Integer()
        Get
            Return mintIdxWT3
        End Get
        Set(ByVal Value() As Integer)
            Array.Copy(Value, mintIdxWT3, Value.Length)
        End Set
    End Property
    Public Property IdxWT3(ByVal intIdx As Integer) As Integer
        Get
            Return mintIdxWT3(intIdx)
        End Get
        Set(ByVal Value As Integer)
            mintIdxWT3(intIdx) = Value
        End Set
    End Property
    Public Property ValWZ4() As Decimal
        Get
            Return mdecValWZ4
        End Get
        Set(ByVal Value As Decimal)
            If mdecValWZ4 <> Value Then
                mdecValWZ4 = Value
            End If
        End Set
    End Property
    Public Property IdxWT4() As Integer()
        Get
            Return mintIdxWT4
        End Get
        Set(ByVal Value() As Integer)
            Array.Copy(Value, mintIdxWT4, Value.Length)
        End Set
    End Property
    Public Property IdxWT4(ByVal intIdx As Integer) As Integer
        Get
            Return mintIdxWT4(intIdx)
        End Get
        Set(ByVal Value As Integer)
            mintIdxWT4(intIdx) = Value
        End Set
    End Property
    ''' <summary>
    ''' The ON and OFF index pairs follow the two-slot pattern of IdxWT1. Neither ValINP nor ValDP
    ''' changes them.
    ''' </summary>
    Public Property IdxON1() As Integer()
        Get
            Return mintIdxON1
        End Get
        Set(ByVal Value() As Integer)
            Array.Copy(Value, mintIdxON1, Value.Length)
        End Set
    End Property
    Public Property IdxON1(ByVal intIdx As Integer) As Integer
        Get
            Return mintIdxON1(intIdx)
        End Get
        Set(ByVal Value As Integer)
            mintIdxON1(intIdx) = Value
        End Set
    End Property
    Public Property IdxOF1() As Integer()
        Get
            Return mintIdxOF1
        End Get
        Set(ByVal Value() As Integer)
            Array.Copy(Value, mintIdxOF1, Value.Length)
        End Set
    End Property
    Public Property IdxOF1(ByVal intIdx As Integer) As Integer
        Get
            Return mintIdxOF1(intIdx)
        End Get
        Set(ByVal Value As Integer)
            mintIdxOF1(intIdx) = Value
        End Set
    End Property
    Public Property IdxON2() As Integer()
        Get
            Return mintIdxON2
        End Get
        Set(ByVal Value() As Integer)
            Array.Copy(Value, mintIdxON2, Value.Length)
        End Set
    End Property
    Public Property IdxON2(ByVal intIdx As Integer) As Integer
        Get
            Return mintIdxON2(intIdx)
        End Get
        Set(ByVal Value As Integer)
            mintIdxON2(intIdx) = Value
        End Set
    End Property
    Public Property IdxOF2() As Integer()
        Get
            Return mintIdxOF2
        End Get
        Set(ByVal Value() As Integer)
            Array.Copy(Value, mintIdxOF2, Value.Length)
        End Set
    End Property
    Public Property IdxOF2(ByVal intIdx As Integer) As Integer
        Get
            Return mintIdxOF2(intIdx)
        End Get
        Set(ByVal Value As Integer)
            mintIdxOF2(intIdx) = Value
        End Set
    End Property
    Public Property IdxON3() As Integer()
        Get
            Return mintIdxON3
        End Get
        Set(ByVal Value() As Integer)
            Array.Copy(Value, mintIdxON3, Value.Length)
        End Set
    End Property
    Public Property IdxON3(ByVal intIdx As Integer) As Integer
        Get
            Return mintIdxON3(intIdx)
        End Get
        Set(ByVal Value As Integer)
            mintIdxON3(intIdx) = Value
        End Set
    End Property
    Public Property IdxOF3() As Integer()
        Get
            Return mintIdxOF3
        End Get
        Set(ByVal Value() As Integer)
            Array.Copy(Value, mintIdxOF3, Value.Length)
        End Set
    End Property
    Public Property IdxOF3(ByVal intIdx As Integer) As Integer
        Get
            Return mintIdxOF3(intIdx)
        End Get
        Set(ByVal Value As Integer)
            mintIdxOF3(intIdx) = Value
        End Set
    End Property
    Public Property IdxON4() As Integer()
        Get
            Return mintIdxON4
        End Get
        Set(ByVal Value() As Integer)
            Array.Copy(Value, mintIdxON4, Value.Length)
        End Set
    End Property
    Public Property IdxON4(ByVal intIdx As Integer) As Integer
        Get
            Return mintIdxON4(intIdx)
        End Get
        Set(ByVal Value As Integer)
            mintIdxON4(intIdx) = Value
        End Set
    End Property
    Public Property IdxOF4() As Integer()
        Get
            Return mintIdxOF4
        End Get
        Set(ByVal Value() As Integer)
            Array.Copy(Value, mintIdxOF4, Value.Length)
        End Set
    End Property
    Public Property IdxOF4(ByVal intIdx As Integer) As Integer
        Get
            Return mintIdxOF4(intIdx)
        End Get
        Set(ByVal Value As Integer)
            mintIdxOF4(intIdx) = Value
        End Set
    End Property
    ''' <summary>
    ''' Stored without comparing it to mdecValSLL or to the limit tables. Only a ValINP change
    ''' applies the clamp, while ValDP and ValINP both rescale this value.
    ''' </summary>
    Public Property ValSLH() As Decimal
        Get
            Return mdecValSLH
        End Get
        Set(ByVal Value As Decimal)
            mdecValSLH = Value
        End Set
    End Property
    ''' <summary>
    ''' Plain store. Nothing here keeps SLL at or below SLH; only the last clamp step in ValINP does
    ''' that.
    ''' </summary>
    Public Property ValSLL() As Decimal
        Get
            Return mdecValSLL
        End Get
        Set(ByVal Value As Decimal)
            mdecValSLL = Value
        End Set
    End Property

#End Region

#Region "ＳＥｔ０３ＡＢ"
    Public Property ValCNT() As Integer
        Get
            Return mintValCNT
        End Get
        Set(ByVal Value As Integer)
            mintValCNT = Value
        End Set
    End Property
    Public Property ValDIR() As Integer
        Get
            Return mintValDIR
        End Get
        Set(ByVal Value As Integer)
            If mintValDIR <> Value Then
                mintValDIR = Value
            End If
        End Set
    End Property
    Public Property ValMV1() As Decimal
        Get
            Return mdecValMV1
        End Get
        Set(ByVal Value As Decimal)
            If mdecValMV1 <> Value Then
                mdecValMV1 = Value
            End If
        End Set
    End Property
    Public Property ValTUN() As Integer
        Get
            Return mintValTUN
        End Get
        Set(ByVal Value As Integer)
            If mintValTUN <> Value Then
                mintValTUN = Value
            End If
        End Set
    End Property

#End Region

#Region "ＳＥｔ０３Ｃ"
    ''' <summary>
    ''' ATG is left out of both rescaling setters while ATC, AT1, AT2 and AT3 beside it are
    ''' converted. A new decimal count therefore changes some group 3C values and not others.
    ''' </summary>
    Public Property ValATG() As Decimal
        Get
            Return mdecValATG
        End Get
        Set(ByVal Value As Decimal)
            If mdecValATG <> Value Then
                mdecValATG = Value
            End If
        End Set
    End Property
    Public Property ValATC() As Decimal
        Get
            Return mdecValATC
        End Get
        Set(ByVal Value As Decimal)
            If mdecValATC <> Value Then
                mdecValATC = Value
            End If
        End Set
    End Property
    Public Property ValAT1() As Decimal
        Get
            Return mdecValAT1
        End Get
        Set(ByVal Value As Decimal)
            If mdecValAT1 <> Value Then
                mdecValAT1 = Value
            End If
        End Set
    End Property
    Public Property ValAT2() As Decimal
        Get
            Return mdecValAT2
        End Get
        Set(ByVal Value As Decimal)
            If mdecValAT2 <> Value Then
                mdecValAT2 = Value
            End If
        End Set
    End Property
    Public Property ValAT3() As Decimal
        Get
            Return mdecValAT3
        End Get
        Set(ByVal Value As Decimal)
            If mdecValAT3 <> Value Then
                mdecValAT3 = Value
            End If
        End Set
    End Property
    Public Property ValAT() As Decimal
        Get
            Return mdecValAT
        End Get
        Set(ByVal Value As Decimal)
            If mdecValAT <> Value Then
                mdecValAT = Value
            End If
        End Set
    End Property
#End Region

#Region "ＳＥｔ０３Ｄ"
    Public Property ValP1() As Decimal
        Get
            Return mdecValP1
        End Get
        Set(ByVal Value As Decimal)
            If mdecValP1 <> Value Then
                mdecValP1 = Value
            End If
        End Set
    End Property
    Public Property ValI1() As Integer
        Get
            Return mintValI1
        End Get
        Set(ByVal Value As Integer)
            If mintValI1 <> Value Then
                mintValI1 = Value
            End If
        End Set
    End Property
    Public Property ValD1() As Integer
        Get
            Return mintValD1
        End Get
        Set(ByVal Value As Integer)
            If mintValD1 <> Value Then
                mintValD1 = Value
            End If
        End Set
    End Property
    Public Property ValPM1() As Decimal
        Get
            Return mdecValPM1
        End Get
        Set(ByVal Value As Decimal)
            If mdecValPM1 <> Value Then
                mdecValPM1 = Value
            End If
        End Set
    End Property
    Public Property ValP2() As Decimal
        Get
            Return mdecValP2
        End Get
        Set(ByVal Value As Decimal)
            If mdecValP2 <> Value Then
                mdecValP2 = Value
            End If
        End Set
    End Property
    Public Property ValI2() As Integer
        Get
            Return mintValI2
        End Get
        Set(ByVal Value As Integer)
            If mintValI2 <> Value Then
                mintValI2 = Value
            End If
        End Set
    End Property
    Public Property ValD2() As Integer
        Get
            Return mintValD2
        End Get
        Set(ByVal Value As Integer)
            If mintValD2 <> Value Then
                mintValD2 = Value
            End If
        End Set
    End Property
    Public Property ValPM2() As Decimal
        Get
            Return mdecValPM2
        End Get
        Set(ByVal Value As Decimal)
            If mdecValPM2 <> Value Then
                mdecValPM2 = Value
            End If
        End Set
    End Property
    Public Property ValP3() As Decimal
        Get
            Return mdecValP3
        End Get
        Set(ByVal Value As Decimal)
            If mdecValP3 <> Value Then
                mdecValP3 = Value
            End If
        End Set
    End Property
    Public Property ValI3() As Integer
        Get
            Return mintValI3
        End Get
        Set(ByVal Value As Integer)
            If mintValI3 <> Value Then
                mintValI3 = Value
            End If
        End Set
    End Property
    Public Property ValD3() As Integer
        Get
            Return mintValD3
        End Get
        Set(ByVal Value As Integer)
            If mintValD3 <> Value Then
                mintValD3 = Value
            End If
        End Set
    End Property
    Public Property ValT1() As Decimal
        Get
            Return mdecValT1
        End Get
        Set(ByVal Value As Decimal)
            If mdecValT1 <> Value Then
                mdecValT1 = Value
            End If
        End Set
    End Property
    Public Property ValARW() As Decimal
        Get
            Return mdecValARW
        End Get
        Set(ByVal Value As Decimal)
            If mdecValARW <> Value Then
                mdecValARW = Value
            End If
        End Set
    End Property
    Public Property Val1PS() As Decimal
        Get
            Return mdecVal1PS
        End Get
        Set(ByVal Value As Decimal)
            If mdecVal1PS <> Value Then
                mdecVal1PS = Value
            End If
        End Set
    End Property
    Public Property ValLP1() As Integer
        Get
            Return mintValLP1
        End Get
        Set(ByVal Value As Integer)
            If mintValLP1 <> Value Then
                mintValLP1 = Value
            End If
        End Set
    End Property
    Public Property ValCMD() As Integer
        Get
            Return mintValCMD
        End Get
        Set(ByVal Value As Integer)
            If mintValCMD <> Value Then
                mintValCMD = Value
            End If
        End Set
    End Property
#End Region

#Region "ＳＥｔ０３Ｅ"
    Public Property ValCC1() As Decimal
        Get
            Return mdecValCC1
        End Get
        Set(ByVal Value As Decimal)
            If mdecValCC1 <> Value Then
                mdecValCC1 = Value
            End If
        End Set
    End Property
    Public Property ValCP1() As Decimal
        Get
            Return mdecValCP1
        End Get
        Set(ByVal Value As Decimal)
            If mdecValCP1 <> Value Then
                mdecValCP1 = Value
            End If
        End Set
    End Property
    Public Property ValMV2() As Decimal
        Get
            Return mdecValMV2
        End Get
        Set(ByVal Value As Decimal)
            If mdecValMV2 <> Value Then
                mdecValMV2 = Value
            End If
        End Set
    End Property
    Public Property ValPC1() As Decimal
        Get
            Return mdecValPC1
        End Get
        Set(ByVal Value As Decimal)
            If mdecValPC1 <> Value Then
                mdecValPC1 = Value
            End If
        End Set
    End Property
    Public Property ValPC2() As Decimal
        Get
            Return mdecValPC2
        End Get
        Set(ByVal Value As Decimal)
            If mdecValPC2 <> Value Then
                mdecValPC2 = Value
            End If
        End Set
    End Property
    Public Property ValPC3() As Decimal
        Get
            Return mdecValPC3
        End Get
        Set(ByVal Value As Decimal)
            If mdecValPC3 <> Value Then
                mdecValPC3 = Value
            End If
        End Set
    End Property
    Public Property ValT2() As Decimal
        Get
            Return mdecValT2
        End Get
        Set(ByVal Value As Decimal)
            If mdecValT2 <> Value Then
                mdecValT2 = Value
            End If
        End Set
    End Property
    Public Property Val2PS() As Decimal
        Get
            Return mdecVal2PS
        End Get
        Set(ByVal Value As Decimal)
            If mdecVal2PS <> Value Then
                mdecVal2PS = Value
            End If
        End Set
    End Property
    Public Property ValLP2() As Integer
        Get
            Return mintValLP2
        End Get
        Set(ByVal Value As Integer)
            If mintValLP2 <> Value Then
                mintValLP2 = Value
            End If
        End Set
    End Property
    Public Property ValCC2() As Decimal
        Get
            Return mdecValCC2
        End Get
        Set(ByVal Value As Decimal)
            If mdecValCC2 <> Value Then
                mdecValCC2 = Value
            End If
        End Set
    End Property
    Public Property ValCP2() As Decimal
        Get
            Return mdecValCP2
        End Get
        Set(ByVal Value As Decimal)
            If mdecValCP2 <> Value Then
                mdecValCP2 = Value
            End If
        End Set
    End Property
    Public Property ValPBB() As Decimal
        Get
            Return mdecValPBB
        End Get
        Set(ByVal Value As Decimal)
            If mdecValPBB <> Value Then
                mdecValPBB = Value
            End If
        End Set
    End Property
    Public Property ValDB() As Decimal
        Get
            Return mdecValDB
        End Get
        Set(ByVal Value As Decimal)
            If mdecValDB <> Value Then
                mdecValDB = Value
            End If
        End Set
    End Property
#End Region

#Region "ＳＥｔ０４"
    ''' <summary>
    ''' Group 4 flags and TR pairs keep their value across type changes. Only TH1, TL1, TH2 and TL2
    ''' are rescaled.
    ''' </summary>
    Public Property ValO1F() As Integer
        Get
            Return mintValO1F
        End Get
        Set(ByVal Value As Integer)
            If mintValO1F <> Value Then
                mintValO1F = Value
            End If
        End Set
    End Property
    ''' <summary>
    ''' Two-element array with defaults {0, 3}. The whole-array setter copies at most two values.
    ''' </summary>
    Public Property ValTR1() As Integer()
        Get
            Return mintValTR1
        End Get
        Set(ByVal Value() As Integer)
            Array.Copy(Value, mintValTR1, Value.Length)
        End Set
    End Property
    ''' <summary>
    ''' The index must be 0 or 1.
    ''' </summary>
    Public Property ValTR1(ByVal intIdx As Integer) As Integer
        Get
            Return mintValTR1(intIdx)
        End Get
        Set(ByVal Value As Integer)
            mintValTR1(intIdx) = Value
        End Set
    End Property
    Public Property ValTH1() As Decimal
        Get
            Return mdecValTH1
        End Get
        Set(ByVal Value As Decimal)
            If mdecValTH1 <> Value Then
                mdecValTH1 = Value
            End If
        End Set
    End Property
    Public Property ValTL1() As Decimal
        Get
            Return mdecValTL1
        End Get
        Set(ByVal Value As Decimal)
            If mdecValTL1 <> Value Then
                mdecValTL1 = Value
            End If
        End Set
    End Property
    Public Property ValO2F() As Integer
        Get
            Return mintValO2F
        End Get
        Set(ByVal Value As Integer)
            If mintValO2F <> Value Then
                mintValO2F = Value
            End If
        End Set
    End Property
    Public Property ValTR2() As Integer()
        Get
            Return mintValTR2
        End Get
        Set(ByVal Value() As Integer)
            Array.Copy(Value, mintValTR2, Value.Length)
        End Set
    End Property
    Public Property ValTR2(ByVal intIdx As Integer) As Integer
        Get
            Return mintValTR2(intIdx)
        End Get
        Set(ByVal Value As Integer)
            mintValTR2(intIdx) = Value
        End Set
    End Property
    Public Property ValTH2() As Decimal
        Get
            Return mdecValTH2
        End Get
        Set(ByVal Value As Decimal)
            If mdecValTH2 <> Value Then
                mdecValTH2 = Value
            End If
        End Set
    End Property
    Public Property ValTL2() As Decimal
        Get
            Return mdecValTL2
        End Get
        Set(ByVal Value As Decimal)
            If mdecValTL2 <> Value Then
                mdecValTL2 = Value
            End If
        End Set
    End Property
#End Region

#Region "ＳＥｔ０５、６、７、８"
    ''' <summary>
    ''' The row index is a SEtxx_IDX slot and the column is 0 or 1. The whole-array setter copies in
    ''' row-major order and needs an array of the same rank as mintEx1.
    ''' </summary>
    Public Property ValEx1() As Integer(,)
        Get
            Return mintEx1
        End Get
        Set(ByVal Value As Integer(,))
            Array.Copy(Value, mintEx1, Value.Length)
        End Set
    End Property
    Public Property ValEx1(ByVal intSEtIdx As Integer, ByVal intParamIdx As Integer) As Integer
        Get
            Return mintEx1(intSEtIdx, intParamIdx)
        End Get
        Set(ByVal Value As Integer)
            mintEx1(intSEtIdx, intParamIdx) = Value
        End Set
    End Property
    ''' <summary>
    ''' Scalar per slot, and intSEtIdx must lie within the SEtxx_IDX count. ValDP converts this
    ''' value through CalcDP, and ValINP multiplies it by its factor for slots 0 to 3.
    ''' </summary>
    Public Property ValExH(ByVal intSEtIdx As Integer) As Decimal
        Get
            Return mdecExH(intSEtIdx)
        End Get
        Set(ByVal decValue As Decimal)
            mdecExH(intSEtIdx) = decValue
        End Set
    End Property
    Public Property ValExL(ByVal intSEtIdx As Integer) As Decimal
        Get
            Return mdecExL(intSEtIdx)
        End Get
        Set(ByVal decValue As Decimal)
            mdecExL(intSEtIdx) = decValue
        End Set
    End Property
    Public Property ValExC(ByVal intSEtIdx As Integer) As Decimal
        Get
            Return mdecExC(intSEtIdx)
        End Get
        Set(ByVal decValue As Decimal)
            mdecExC(intSEtIdx) = decValue
        End Set
    End Property
    Public Property ValExT(ByVal intSEtIdx As Integer) As Decimal
        Get
            Return mdecExT(intSEtIdx)
        End Get
        Set(ByVal decValue As Decimal)
            mdecExT(intSEtIdx) = decValue
        End Set
    End Property
    Public Property ValEx2() As Integer(,)
        Get
            Return mintEx2
        End Get
        Set(ByVal Value As Integer(,))
            Array.Copy(Value, mintEx2, Value.Length)
        End Set
    End Property
    Public Property ValEx2(ByVal intSEtIdx As Integer, ByVal intParamIdx As Integer) As Integer
        Get
            Return mintEx2(intSEtIdx, intParamIdx)
        End Get
        Set(ByVal Value As Integer)
            mintEx2(intSEtIdx, intParamIdx) = Value
        End Set
    End Property
    ''' <summary>
    ''' ExP is never rescaled by ValINP or ValDP.
    ''' </summary>
    Public Property ValExP(ByVal intSEtIdx As Integer) As Integer
        Get
            Return mintExP(intSEtIdx)
        End Get
        Set(ByVal intValue As Integer)
            mintExP(intSEtIdx) = intValue
        End Set
    End Property
#End Region

#Region "ＳＥｔ０９"
    ''' <summary>
    ''' Group 9 setters store without a guard or check. ValINP and ValDP touch no group 9 value, so
    ''' these keep their digits when the decimal count changes.
    ''' </summary>
    Public Property ValMLF() As Integer
        Get
            Return mintValMLF
        End Get
        Set(ByVal Value As Integer)
            mintValMLF = Value
        End Set
    End Property
    Public Property ValMH1() As Decimal
        Get
            Return mdecValMH1
        End Get
        Set(ByVal Value As Decimal)
            mdecValMH1 = Value
        End Set
    End Property
    Public Property ValML1() As Decimal
        Get
            Return mdecValML1
        End Get
        Set(ByVal Value As Decimal)
            mdecValML1 = Value
        End Set
    End Property
    Public Property ValMH2() As Decimal
        Get
            Return mdecValMH2
        End Get
        Set(ByVal Value As Decimal)
            mdecValMH2 = Value
        End Set
    End Property
    Public Property ValML2() As Decimal
        Get
            Return mdecValML2
        End Get
        Set(ByVal Value As Decimal)
            mdecValML2 = Value
        End Set
    End Property
    Public Property ValMH3() As Decimal
        Get
            Return mdecValMH3
        End Get
        Set(ByVal Value As Decimal)
            mdecValMH3 = Value
        End Set
    End Property
    Public Property ValML3() As Decimal
        Get
            Return mdecValML3
        End Get
        Set(ByVal Value As Decimal)
            mdecValML3 = Value
        End Set
    End Property
    Public Property ValMH4() As Decimal
        Get
            Return mdecValMH4
        End Get
        Set(ByVal Value As Decimal)
            mdecValMH4 = Value
        End Set
    End Property
    Public Property ValML4() As Decimal
        Get
            Return mdecValML4
        End Get
        Set(ByVal Value As Decimal)
            mdecValML4 = Value
        End Set
    End Property
    Public Property ValMH5() As Decimal
        Get
            Return mdecValMH5
        End Get
        Set(ByVal Value As Decimal)
            mdecValMH5 = Value
        End Set
    End Property
    Public Property ValML5() As Decimal
        Get
            Return mdecValML5
        End Get
        Set(ByVal Value As Decimal)
            mdecValML5 = Value
        End Set
    End Property
    Public Property ValMH6() As Decimal
        Get
            Return mdecValMH6
        End Get
        Set(ByVal Value As Decimal)
            mdecValMH6 = Value
        End Set
    End Property
    Public Property ValML6() As Decimal
        Get
            Return mdecValML6
        End Get
        Set(ByVal Value As Decimal)
            mdecValML6 = Value
        End Set
    End Property
    Public Property ValMH7() As Decimal
        Get
            Return mdecValMH7
        End Get
        Set(ByVal Value As Decimal)
            mdecValMH7 = Value
        End Set
    End Property
    Public Property ValML7() As Decimal
        Get
            Return mdecValML7
        End Get
        Set(ByVal Value As Decimal)
            mdecValML7 = Value
        End Set
    End Property
    Public Property ValMH8() As Decimal
        Get
            Return mdecValMH8
        End Get
        Set(ByVal Value As Decimal)
            mdecValMH8 = Value
        End Set
    End Property
    Public Property ValML8() As Decimal
        Get
            Return mdecValML8
        End Get
        Set(ByVal Value As Decimal)
            mdecValML8 = Value
        End Set
    End Property
    Public Property ValCM1() As Decimal
        Get
            Return mdecValCM1
        End Get
        Set(ByVal Value As Decimal)
            mdecValCM1 = Value
        End Set
    End Property
#End Region

#Region "ＳＥｔ１０"
    ''' <summary>
    ''' Group 10 values are plain stores, and neither ValINP nor ValDP rescales them.
    ''' </summary>
    Public Property ValOH1() As Decimal
        Get
            Return mdecValOH1
        End Get
        Set(ByVal Value As Decimal)
            mdecValOH1 = Value
        End Set
    End Property
    Public Property ValOH2() As Decimal
        Get
            Return mdecValOH2
        End Get
        Set(ByVal Value As Decimal)
            mdecValOH2 = Value
        End Set
    End Property
    Public Property ValOH3() As Decimal
        Get
            Return mdecValOH3
        End Get
        Set(ByVal Value As Decimal)
            mdecValOH3 = Value
        End Set
    End Property
    Public Property ValOH4() As Decimal
        Get
            Return mdecValOH4
        End Get
        Set(ByVal Value As Decimal)
            mdecValOH4 = Value
        End Set
    End Property
    Public Property ValOH5() As Decimal
        Get
            Return mdecValOH5
        End Get
        Set(ByVal Value As Decimal)
            mdecValOH5 = Value
        End Set
    End Property
    Public Property ValOH6() As Decimal
        Get
            Return mdecValOH6
        End Get
        Set(ByVal Value As Decimal)
            mdecValOH6 = Value
        End Set
    End Property
    Public Property ValOH7() As Decimal
        Get
            Return mdecValOH7
        End Get
        Set(ByVal Value As Decimal)
            mdecValOH7 = Value
        End Set
    End Property
    Public Property ValOH8() As Decimal
        Get
            Return mdecValOH8
        End Get
        Set(ByVal Value As Decimal)
            mdecValOH8 = Value
        End Set
    End Property
    Public Property ValOH9() As Decimal
        Get
            Return mdecValOH9
        End Get
        Set(ByVal Value As Decimal)
            mdecValOH9 = Value
        End Set
    End Property
    Public Property ValOHA() As Decimal
        Get
            Return mdecValOHA
        End Get
        Set(ByVal Value As Decimal)
            mdecValOHA = Value
        End Set
    End Property
    Public Property ValOHB() As Decimal
        Get
            Return mdecValOHB
        End Get
        Set(ByVal Value As Decimal)
            mdecValOHB = Value
        End Set
    End Property
    Public Property ValAH1() As Decimal
        Get
            Return mdecValAH1
        End Get
        Set(ByVal Value As Decimal)
            mdecValAH1 = Value
        End Set
    End Property
    Public Property ValAH2() As Decimal
        Get
            Return mdecValAH2
        End Get
        Set(ByVal Value As Decimal)
            mdecValAH2 = Value
        End Set
    End Property
    Public Property ValAH3() As Decimal
        Get
            Return mdecValAH3
        End Get
        Set(ByVal Value As Decimal)
            mdecValAH3 = Value
        End Set
    End Property
    Public Property ValAH4() As Decimal
        Get
            Return mdecValAH4
        End Get
        Set(ByVal Value As Decimal)
            mdecValAH4 = Value
        End Set
    End Property
    Public Property ValAH5() As Decimal
        Get
            Return mdecValAH5
        End Get
        Set(ByVal Value As Decimal)
            mdecValAH5 = Value
        End Set
    End Property
    Public Property ValAH6() As Decimal
        Get
            Return mdecValAH6
        End Get
        Set(ByVal Value As Decimal)
            mdecValAH6 = Value
        End Set
    End Property
    Public Property ValAH7() As Decimal
        Get
            Return mdecValAH7
        End Get
        Set(ByVal Value As Decimal)
            mdecValAH7 = Value
        End Set
    End Property
    Public Property ValAH8() As Decimal
        Get
            Return mdecValAH8
        End Get
        Set(ByVal Value As Decimal)
            mdecValAH8 = Value
        End Set
    End Property
    Public Property ValAH9() As Decimal
        Get
            Return mdecValAH9
        End Get
        Set(ByVal Value As Decimal)
            mdecValAH9 = Value
        End Set
    End Property
    Public Property ValAHA() As Decimal
        Get
            Return mdecValAHA
        End Get
        Set(ByVal Value As Decimal)
            mdecValAHA = Value
        End Set
    End Property
    Public Property ValAHB() As Decimal
        Get
            Return mdecValAHB
        End Get
        Set(ByVal Value As Decimal)
            mdecValAHB = Value
        End Set
    End Property
    Public Property ValAHC() As Decimal
        Get
            Return mdecValAHC
        End Get
        Set(ByVal Value As Decimal)
            mdecValAHC = Value
        End Set
    End Property
    Public Property ValOU1() As Decimal
        Get
            Return mdecValOU1
        End Get
        Set(ByVal Value As Decimal)
            mdecValOU1 = Value
        End Set
    End Property
    Public Property ValOTM() As Decimal
        Get
            Return mdecValOTM
        End Get
        Set(ByVal Value As Decimal)
            mdecValOTM = Value
        End Set
    End Property
    Public Property ValOU2() As Decimal
        Get
            Return mdecValOU2
        End Get
        Set(ByVal Value As Decimal)
            mdecValOU2 = Value
        End Set
    End Property
    Public Property ValOT2() As Decimal
        Get
            Return mdecValOT2
        End Get
        Set(ByVal Value As Decimal)
            mdecValOT2 = Value
        End Set
    End Property
#End Region

#Region "ＳＥｔ１１"
    ''' <summary>
    ''' Changing the input type is the one setter that reworks other groups. It picks a factor from
    ''' the old and new input classes and the decimal count, multiplies the listed fields by it,
    ''' clamps SLH and SLL into the new type's table range, and stores the new type last. Value must
    ''' be 0 to 20 because both tables are indexed with it. Any other value throws at the clamp,
    ''' after the fields are already scaled, and leaves mintValINP unchanged.
    ''' </summary>
    Public Property ValINP() As Integer
        Get
            Return mintValINP
        End Get
        Set(ByVal Value As Integer)

            ' Assigning the current type again does nothing, so a repeated assignment neither
            ' rescales nor reclamps.
            If mintValINP <> Value Then

                Dim intIdx As Integer
                ' The default factor of 1 leaves values unchanged in every case the Select below
                ' does not alter, including a decimal count of 0 and changes within one input
                ' class.
                Dim decCoeff As Decimal = 1

                '****************************************
                '設定点表示単位の補正
                '****************************************
                Select Case mintValDP
                    ' With one decimal place, only a change from the VA class to the TEMP class
                    ' alters values. The factor 0.1 then turns a stored 250 into 25.0.
                    Case 1
                        If IsInpType(mintValINP) = InpTyp.TEMP And IsInpType(Value) = InpTyp.VA Then
                            '温度入力⇒工業値入力 
                            decCoeff = 1
                        ElseIf IsInpType(mintValINP) = InpTyp.VA And IsInpType(Value) = InpTyp.TEMP Then
                            '工業値入力⇒温度入力 
                            decCoeff = CDec(0.1)
                        End If

                    ' With two or more places, only a change from the VA class to the TEMP class
                    ' does anything. A change from TEMP to VA leaves the factor at 1.
                    Case Is > 1
                        If IsInpType(mintValINP) = InpTyp.VA And IsInpType(Value) = InpTyp.TEMP Then
                            '工業値入力⇒温度入力 小数点位置を強制的に１桁に設定する 
                            ValDP = 1
                            ' This runs after ValDP = 1, which converted the fields while
                            ' mintValINP still held the old VA-class input, so CalcDP took its
                            ' scaling branch. For example, 12.34 at two places becomes 12.34 × 100
                            ' × 0.1 = 123.4, and this factor brings it back to 12.34. Fields that
                            ' ValDP converts but this setter does not multiply keep the shifted
                            ' value: SS, TPV, FSH, FSL and PVS. FSH 10000 at two places becomes
                            ' 100000.
                            decCoeff = CDec(0.1)
                        End If

                End Select

                '************** ＳＥｔ０２ **************
                mdecValWZ1 *= decCoeff
                mdecValWZ2 *= decCoeff
                mdecValWZ3 *= decCoeff
                mdecValWZ4 *= decCoeff
                ' SLL and SLH are multiplied before the clamp below, so the clamp compares already
                ' scaled values against the raw table numbers.
                mdecValSLL *= decCoeff
                mdecValSLH *= decCoeff

                '************** ＳＥｔ０３Ｃ **************
                mdecValATC *= decCoeff
                mdecValAT1 *= decCoeff
                mdecValAT2 *= decCoeff
                mdecValAT3 *= decCoeff

                '************** ＳＥｔ０３Ｄ **************
                mdecValPM1 *= decCoeff
                mdecValPM2 *= decCoeff
                mdecVal1PS *= decCoeff
                mdecVal2PS *= decCoeff

                '************** ＳＥｔ０３Ｅ **************
                mdecValCC1 *= decCoeff
                mdecValCC2 *= decCoeff
                mdecValCP1 *= decCoeff
                mdecValCP2 *= decCoeff
                mdecValDB *= decCoeff

                '************** ＳＥｔ０４ **************
                mdecValTH1 *= decCoeff
                mdecValTH2 *= decCoeff
                mdecValTL1 *= decCoeff
                mdecValTL2 *= decCoeff

                '************** ＳＥｔ０５、６、７、８ *
                For intIdx = 0 To 3
                    ' This loop covers slots 0 to 3, and ExT is not multiplied.
                    mdecExH(intIdx) *= decCoeff
                    mdecExL(intIdx) *= decCoeff
                    mdecExC(intIdx) *= decCoeff
                Next

                '****************************************
                'ＳＥｔ０３ＣのＳＬH設定点が入力仕様の
                '最大値を超えた場合、入力仕様最大値に補正
                'その他パラメータも下記順固定で計算
                '****************************************
                If mdecValSLH > mintSlhTable(Value) Then
                    ' The clamp runs in a fixed order. SLH is lowered to the table maximum, SLL is
                    ' lowered to it, SLL is raised to the table minimum, SLH is raised to it, and
                    ' finally SLH is raised to SLL if it is lower. For new input 2, with limits
                    ' -200 and 400, SLH 1200 and SLL 900 both end at 400.
                    mdecValSLH = mintSlhTable(Value)
                End If
                If mdecValSLL > mintSlhTable(Value) Then
                    mdecValSLL = mintSlhTable(Value)
                End If
                If mdecValSLL < mintSllTable(Value) Then
                    mdecValSLL = mintSllTable(Value)
                End If
                If mdecValSLH < mintSllTable(Value) Then
                    mdecValSLH = mintSllTable(Value)
                End If

                ' Because both values already lie inside the table range, raising SLH to SLL
                ' cannot push it past the maximum. The pair ends with SLL ≤ SLH.
                If mdecValSLH < mdecValSLL Then
                    mdecValSLH = mdecValSLL
                End If

                ' The new type is stored last so that IsInpType(mintValINP) above, and any nested
                ' ValDP call, work with the old type.
                mintValINP = Value

            End If
        End Set
    End Property
    ''' <summary>
    ''' The group 11 values other than INP and DP are plain stores. ValDP converts FSH, FSL and PVS,
    ''' while PVG, PDF and PDS keep their value.
    ''' </summary>
    Public Property ValFSH() As Decimal
        Get
            Return mdecValFSH
        End Get
        Set(ByVal Value As Decimal)
            mdecValFSH = Value
        End Set
    End Property
    Public Property ValFSL() As Decimal
        Get
            Return mdecValFSL
        End Get
        Set(ByVal Value As Decimal)
            mdecValFSL = Value
        End Set
    End Property
    Public Property ValPVG() As Decimal
        Get
            Return mdecValPVG
        End Get
        Set(ByVal Value As Decimal)
            mdecValPVG = Value
        End Set
    End Property
    Public Property ValPVS() As Decimal
        Get
            Return mdecValPVS
        End Get
        Set(ByVal Value As Decimal)
            mdecValPVS = Value
        End Set
    End Property
    Public Property ValPDF() As Decimal
        Get
            Return mdecValPDF
        End Get
        Set(ByVal Value As Decimal)
            mdecValPDF = Value
        End Set
    End Property
    Public Property ValPDS() As Decimal
        Get
            Return mdecValPDS
        End Get
        Set(ByVal Value As Decimal)
            mdecValPDS = Value
        End Set
    End Property
    ''' <summary>
    ''' Changing the decimal count passes each listed field through CalcDP and then stores the new
    ''' count. CalcDP reads mintValDP as the old count, so the assignment must stay at the end. If
    ''' it ran earlier, the old and new counts would be equal and the scaling branch would multiply
    ''' by 1. Assigning the same count again is skipped, so values are never converted twice.
    ''' </summary>
    Public Property ValDP() As Integer
        Get
            Return mintValDP
        End Get
        Set(ByVal Value As Integer)
            If mintValDP <> Value Then

                '************** ＳＥｔ０１ **************
                mdecValSS = CalcDP(mdecValSS, Value)

                '************** ＳＥｔ０２ **************
                mdecValTPV = CalcDP(mdecValTPV, Value)
                mdecValWZ1 = CalcDP(mdecValWZ1, Value)
                mdecValWZ2 = CalcDP(mdecValWZ2, Value)
                mdecValWZ3 = CalcDP(mdecValWZ3, Value)
                mdecValWZ4 = CalcDP(mdecValWZ4, Value)
                mdecValSLH = CalcDP(mdecValSLH, Value)
                mdecValSLL = CalcDP(mdecValSLL, Value)

                '************** ＳＥｔ０３Ｃ **************
                mdecValATC = CalcDP(mdecValATC, Value)
                mdecValAT1 = CalcDP(mdecValAT1, Value)
                mdecValAT2 = CalcDP(mdecValAT2, Value)
                mdecValAT3 = CalcDP(mdecValAT3, Value)

                '************** ＳＥｔ０３Ｄ **************
                mdecValPM1 = CalcDP(mdecValPM1, Value)
                mdecValPM2 = CalcDP(mdecValPM2, Value)
                mdecVal1PS = CalcDP(mdecVal1PS, Value)

                '************** ＳＥｔ０３Ｅ **************
                mdecValCC1 = CalcDP(mdecValCC1, Value)
                mdecValCP1 = CalcDP(mdecValCP1, Value)
                mdecVal2PS = CalcDP(mdecVal2PS, Value)
                mdecValCC2 = CalcDP(mdecValCC2, Value)
                mdecValCP2 = CalcDP(mdecValCP2, Value)
                mdecValDB = CalcDP(mdecValDB, Value)

                '************** ＳＥｔ０４ **************
                mdecValTH1 = CalcDP(mdecValTH1, Value)
                mdecValTL1 = CalcDP(mdecValTL1, Value)
                mdecValTH2 = CalcDP(mdecValTH2, Value)
                mdecValTL2 = CalcDP(mdecValTL2, Value)

                '************** ＳＥｔ０５、６、７、８ *
                For intParamIdx As Integer = 0 To ([Enum].GetNames(GetType(SEtxx_IDX)).Length - 1)
                    ' Unlike the multiplication in ValINP, this loop covers every SEtxx_IDX slot.
                    mdecExH(intParamIdx) = CalcDP(mdecExH(intParamIdx), Value)
                    mdecExL(intParamIdx) = CalcDP(mdecExL(intParamIdx), Value)
                    mdecExC(intParamIdx) = CalcDP(mdecExC(intParamIdx), Value)
                Next

                '************** ＳＥｔ１１ **************
                mdecValFSH = CalcDP(mdecValFSH, Value)
                mdecValFSL = CalcDP(mdecValFSL, Value)
                mdecValPVS = CalcDP(mdecValPVS, Value)

                mintValDP = Value

            End If
        End Set
    End Property

    ''' <summary>
    ''' Converts one stored value from the current count mintValDP to intNewDp. The branch depends
    ''' on the class of the stored mintValINP. For classes other than InpTyp.TEMP, the digits stay
    ''' and the point moves. For example, 12.3 going from one place to two gives 12.3 × 10 × 0.01 =
    ''' 1.23, and going back from two to one gives 12.3.
    ''' </summary>
    Private Function CalcDP(ByVal decSource As Decimal, ByVal intNewDp As Integer) As Decimal
        '工業値入力の場合は小数点位置に合わせて値を換算する
        If IsInpType() <> InpTyp.TEMP Then
            ' Math.Pow takes and returns Double, so the arithmetic runs in Double and CDec brings
            ' the product back to Decimal.
            Return CDec(Convert.ToDouble(decSource) * Math.Pow(10, mintValDP) * Math.Pow(10, -intNewDp))
        Else
            ' In the TEMP class, MathFix receives neither decimal count, so the value is not
            ' shifted by the new number of places.
            Return MathFix(decSource)
        End If
    End Function
#End Region

#Region "ＳＥｔ１２"
    ''' <summary>
    ''' Group 12 values are stored as given, with no check.
    ''' </summary>
    Public Property ValPRT() As Integer
        Get
            Return mintValPRT
        End Get
        Set(ByVal Value As Integer)
            mintValPRT = Value
        End Set
    End Property
    ''' <summary>
    ''' The getter returns the live array. The setter keeps the caller's array itself, so later
    ''' changes the caller makes to it show up here, and its length is not forced to four.
    ''' </summary>
    Public Property ValCOM() As String()
        Get
            Return mstrValCOM
        End Get
        Set(ByVal Value() As String)
            mstrValCOM = Value
        End Set
    End Property
    Public Property ValCOM(ByVal intIdx As Integer) As String
        Get
            Return mstrValCOM(intIdx)
        End Get
        Set(ByVal Value As String)
            mstrValCOM(intIdx) = Value
        End Set
    End Property
    ''' <summary>
    ''' Kept as text, with no conversion or validation here.
    ''' </summary>
    Public Property ValBPS() As String
        Get
            Return mstrValBPS
        End Get
        Set(ByVal Value As String)
            mstrValBPS = Value
        End Set
    End Property
    Public Property ValADR() As Integer
        Get
            Return mintValADR
        End Get
        Set(ByVal Value As Integer)
            mintValADR = Value
        End Set
    End Property
    Public Property ValAWT() As Integer
        Get
            Return mintValAWT
        End Get
        Set(ByVal Value As Integer)
            mintValAWT = Value
        End Set
    End Property
#End Region

#Region "ＳＥｔ１３"

    ''' <summary>
    ''' Group 13 scalars are plain stores.
    ''' </summary>
    Public Property ValMOD() As Integer
        Get
            Return mintValMOD
        End Get
        Set(ByVal Value As Integer)
            mintValMOD = Value
        End Set
    End Property
    Public Property ValSLV() As Integer
        Get
            Return mintValSLV
        End Get
        Set(ByVal Value As Integer)
            mintValSLV = Value
        End Set
    End Property
    ''' <summary>
    ''' Copies into the SEt13-sized array and follows the same length rules as the other copying
    ''' setters.
    ''' </summary>
    Public Property IdxLOC() As Integer()
        Get
            Return mintIdxLOC
        End Get
        Set(ByVal Value As Integer())
            Array.Copy(Value, mintIdxLOC, Value.Length)
        End Set
    End Property
    Public Property IdxLOC(ByVal intIdx As Integer) As Integer
        Get
            Return mintIdxLOC(intIdx)
        End Get
        Set(ByVal Value As Integer)
            mintIdxLOC(intIdx) = Value
        End Set
    End Property

#End Region

#End Region


#Region "パラメータ設定"

    ''' <summary>SetParam・SetRWBLの戻り値</summary>
    Public Enum ParamReturn
        ''' <summary>正常</summary>
        RET_NORMAL = 1
    End Enum

#Region "ハッシュテーブルからパラメータ情報構造体を取得"

    '*******************************************************************************
    '　機能　　 : 指定されたＳＥｔの設定項目の情報をハッシュテーブルで返す
    '　返り値　 : ハッシュテーブル :ハッシュにはITEM_INFO型が格納されます
    '                               設定項目が無い場合Nothingを返します
    '　機能説明 : 
    '　備考     : 
    '　引数     : intSEtNo = SEt番号
    '*******************************************************************************
    Public Function GetParam(ByVal intSEtNo As Integer) As Hashtable

        ' Hands back the table from the handler for the group number. The Hashtable created here
        ' is replaced in every branch, and numbers outside 1 to 13 get Nothing, so callers must
        ' test for Nothing.
        Dim hashItemTbl As New Hashtable

        Select Case (intSEtNo)
            Case 1
                hashItemTbl = mclsSEt01.GetParam()
            Case 2
                hashItemTbl = mclsSEt02.GetParam()
            Case 3
                hashItemTbl = mclsSEt03.GetParam()
            Case 4
                hashItemTbl = mclsSEt04.GetParam()
            Case 5
                hashItemTbl = mclsSEt05.GetParam()
            Case 6
                hashItemTbl = mclsSEt06.GetParam()
            Case 7
                hashItemTbl = mclsSEt07.GetParam()
            Case 8
                hashItemTbl = mclsSEt08.GetParam()
            Case 9
                hashItemTbl = mclsSEt09.GetParam()
            Case 10
                hashItemTbl = mclsSEt10.GetParam()
            Case 11
                hashItemTbl = mclsSEt11.GetParam()
            Case 12
                hashItemTbl = mclsSEt12.GetParam()
            Case 13
                hashItemTbl = mclsSEt13.GetParam()
            Case Else
                hashItemTbl = Nothing
        End Select
        Return hashItemTbl

    End Function
#End Region

#Region "GetParamでハッシュテーブルから情報も構造体を取得"

    '*******************************************************************************
    '　機能　　 : 指定されたＳＥｔ・コマンドの設定項目の情報を返す
    '　返り値　 : ITEM_INFO :設定項目の情報
    '                         設定項目が無い場合初期値を返します
    '　機能説明 : 
    '　備考     : 
    '　引数     : strCommand = コマンド
    '             intSEtNo  = SEt番号
    '*******************************************************************************
    Public Function GetParam(ByVal intSEtNo As Integer, ByVal strCommand As String) As ITEM_INFO
        ' Starts from ITEM_INFO.Init(), but every path below overwrites it. For a known group,
        ' Hashtable.Item returns Nothing when strCommand is not a key, and that Nothing goes
        ' through CType to ITEM_INFO. For an unknown group, Nothing is assigned directly.
        Dim udtItemInfo As ITEM_INFO = ITEM_INFO.Init()
        Dim hashItemTbl As Hashtable

        hashItemTbl = GetParam(intSEtNo)
        If hashItemTbl IsNot Nothing Then
            udtItemInfo = CType(hashItemTbl.Item(strCommand), ITEM_INFO)
        Else
            udtItemInfo = Nothing
        End If

        Return udtItemInfo

    End Function

#End Region

#Region "DRに送信する計器のフォーマット取得"

    ''' <summary>
    ''' Read-only wrapper over GetParamSendFormat.
    ''' </summary>
    Public ReadOnly Property ParamSendFormat(ByVal intSEtNo As Integer) As String()
        Get
            Return GetParamSendFormat(intSEtNo)
        End Get
    End Property

    '*******************************************************************************
    '　機能　　 : 指定されたＳＥｔの設定項目名を取得する
    '　返り値　 : strItemInfo :指定されたSEtのIoT_ItemName.csvと同じ並びの文字列
    '　機能説明 : 
    '　備考     : 
    '　引数     : intSEtNo = SEt番号
    '*******************************************************************************
    Private Function GetParamSendFormat(ByVal intSEtNo As Integer) As String()

        ' Group 11 has no case here, so 11 falls to Case Else and yields Nothing, as do numbers
        ' outside 1 to 13.
        Select Case (intSEtNo)
            Case 1
                GetParamSendFormat = mclsSEt01.GetParamSendFormat()
            Case 2
                GetParamSendFormat = mclsSEt02.GetParamSendFormat()
            Case 3
                GetParamSendFormat = mclsSEt03.GetParamSendFormat()
            Case 4
                GetParamSendFormat = mclsSEt04.GetParamSendFormat()
            Case 5
                GetParamSendFormat = mclsSEt05.GetParamSendFormat()
            Case 6
                GetParamSendFormat = mclsSEt06.GetParamSendFormat()
            Case 7
                GetParamSendFormat = mclsSEt07.GetParamSendFormat()
            Case 8
                GetParamSendFormat = mclsSEt08.GetParamSendFormat()
            Case 9
                GetParamSendFormat = mclsSEt09.GetParamSendFormat()
            Case 10
                GetParamSendFormat = mclsSEt10.GetParamSendFormat()
            Case 12
                GetParamSendFormat = mclsSEt12.GetParamSendFormat()
            Case 13
                GetParamSendFormat = mclsSEt13.GetParamSendFormat()
            Case Else
                GetParamSendFormat = Nothing
        End Select

    End Function

#End Region

#Region "コマンド指定パラメータ設定(Decimal)"

    ''' <summary>
    ''' Offers one command and value to the group handlers in a fixed order: 1, 2, 4, 5, 6, 7, 8, 9,
    ''' 10, 12. It stops at the first handler that returns 1, and groups 3, 11 and 13 are not asked.
    ''' If two handlers accept the same command, only the earlier one is updated. The result is 0
    ''' when none accepts it.
    ''' </summary>
    Public Function SetParam(ByVal strCommand As String, ByVal decValue As Decimal) As Integer

        '*******************************************************************************
        '  機能     : 指定されたコマンドのパラメータを更新する(引数Decimal)                
        '  入力     : strCommand = コマンド,decValue = データ                              
        '  戻り値   : 1:ok,0=err                                                     
        '*******************************************************************************

        If mclsSEt01.SetParam(strCommand, decValue) = 1 Then
            Return 1
        ElseIf mclsSEt02.SetParam(strCommand, decValue) = 1 Then
            Return 1
        ElseIf mclsSEt04.SetParam(strCommand, decValue) = 1 Then
            Return 1
        ElseIf mclsSEt05.SetParam(strCommand, decValue) = 1 Then
            Return 1
        ElseIf mclsSEt06.SetParam(strCommand, decValue) = 1 Then
            Return 1
        ElseIf mclsSEt07.SetParam(strCommand, decValue) = 1 Then
            Return 1
        ElseIf mclsSEt08.SetParam(strCommand, decValue) = 1 Then
            Return 1
        ElseIf mclsSEt09.SetParam(strCommand, decValue) = 1 Then
            Return 1
        ElseIf mclsSEt10.SetParam(strCommand, decValue) = 1 Then
            Return 1
        ElseIf mclsSEt12.SetParam(strCommand, decValue) = 1 Then
            Return 1
        Else
            Return 0
        End If

    End Function
#End Region

#Region "コマンド指定パラメータ設定(インデックス)"

    ''' <summary>
    ''' Runs the same first-match search for combo selections, this time over groups 1 to 10, 12 and
    ''' 13; group 11 is not asked. intComboIndex and intSelectedIndex are passed to each handler
    ''' unchanged.
    ''' </summary>
    Public Function SetParam(ByVal strCommand As String, ByVal intComboIndex As Integer, _
                                     ByVal intSelectedIndex As Integer) As Integer

        '*******************************************************************************
        '  機能     : 指定されたコマンドのパラメータを更新する(引数Integer)                
        '  入力     : strCommand = コマンド,intComboIndex = コンボの番号,intSelectedIndex=データ  
        '  戻り値   : 1:ok,0=err                                                     
        '*******************************************************************************
        If mclsSEt01.SetParam(strCommand, intComboIndex, intSelectedIndex) = 1 Then
            Return 1
        ElseIf mclsSEt02.SetParam(strCommand, intComboIndex, intSelectedIndex) = 1 Then
            Return 1
        ElseIf mclsSEt03.SetParam(strCommand, intComboIndex, intSelectedIndex) = 1 Then
            Return 1
        ElseIf mclsSEt04.SetParam(strCommand, intComboIndex, intSelectedIndex) = 1 Then
            Return 1
        ElseIf mclsSEt05.SetParam(strCommand, intComboIndex, intSelectedIndex) = 1 Then
            Return 1
        ElseIf mclsSEt06.SetParam(strCommand, intComboIndex, intSelectedIndex) = 1 Then
            Return 1
        ElseIf mclsSEt07.SetParam(strCommand, intComboIndex, intSelectedIndex) = 1 Then
            Return 1
        ElseIf mclsSEt08.SetParam(strCommand, intComboIndex, intSelectedIndex) = 1 Then
            Return 1
        ElseIf mclsSEt09.SetParam(strCommand, intComboIndex, intSelectedIndex) = 1 Then
            Return 1
        ElseIf mclsSEt10.SetParam(strCommand, intComboIndex, intSelectedIndex) = 1 Then
            Return 1
        ElseIf mclsSEt12.SetParam(strCommand, intComboIndex, intSelectedIndex) = 1 Then
            Return 1
        ElseIf mclsSEt13.SetParam(strCommand, intComboIndex, intSelectedIndex) = 1 Then
            Return 1
        Else
            Return 0
        End If

    End Function
#End Region

#Region "コマンド指定パラメータ設定(インデックス)"

    ''' <summary>
    ''' String selections go only to the group 12 handler, and its result decides whether 1 or 0 is
    ''' returned.
    ''' </summary>
    Public Function SetParam(ByVal strCommand As String, ByVal intComboIndex As Integer, _
                                     ByVal strSelectedIndex As String) As Integer

        '*******************************************************************************
        '  機能     : 指定されたコマンドのパラメータを更新する(引数String)                
        '  入力     : strCommand = コマンド,intComboIndex = コンボの番号,strSelectedIndex=データ  
        '  戻り値   : 1:ok,0=err                                                     
        '*******************************************************************************

        If mclsSEt12.SetParam(strCommand, intComboIndex, strSelectedIndex) = 1 Then
            Return 1
        Else
            Return 0
        End If

    End Function
#End Region

#Region "コマンド指定パラメータ設定(String) ホストコマンド用"

    ''' <summary>
    ''' Unlike the single-command overloads, every handler receives the full arrays in turn,
    ''' group 10 (INP and DP) first so that the other groups scale their values with the new
    ''' decimal count, then groups 1 to 13, and success needs all of them to return 1. The first handler that
    ''' returns 0 or throws ends the call with 0. Handlers that already ran keep whatever they
    ''' changed, and the later handlers never see the data.
    ''' </summary>
    Public Function SetParam(ByVal strCommand() As String, ByVal strData() As String, ByVal intBlind() As Integer, ByVal intExec() As Integer, Optional ByVal intLoadFile As Integer = 0) As Integer

        '*******************************************************************************
        '  機能     : 指定されたコマンドのパラメータを更新する(引数String)(ホストコマンド用)
        '  入力     : strCommand() = コマンドの配列,strData = データの配列,intBlind ブラインド  
        '  戻り値   : 1 = OK  0 = NG
        '*******************************************************************************
        Try
            ' After this first call, the order continues with groups 1 to 9 and then 11 to 13;
            ' mclsSEt10 is not called a second time. Every handler receives the same arrays and
            ' intLoadFile.
            If mclsSEt10.SetParam(strCommand, strData, intBlind, intExec, intLoadFile) = 0 Then
                Return 0
            End If

            If mclsSEt01.SetParam(strCommand, strData, intBlind, intExec, intLoadFile) = 0 Then
                Return 0
            End If

            If mclsSEt02.SetParam(strCommand, strData, intBlind, intExec, intLoadFile) = 0 Then
                Return 0
            End If

            If mclsSEt03.SetParam(strCommand, strData, intBlind, intExec, intLoadFile) = 0 Then
                Return 0
            End If

            If mclsSEt04.SetParam(strCommand, strData, intBlind, intExec, intLoadFile) = 0 Then
                Return 0
            End If

            If mclsSEt05.SetParam(strCommand, strData, intBlind, intExec, intLoadFile) = 0 Then
                Return 0
            End If

            If mclsSEt06.SetParam(strCommand, strData, intBlind, intExec, intLoadFile) = 0 Then
                Return 0
            End If

            If mclsSEt07.SetParam(strCommand, strData, intBlind, intExec, intLoadFile) = 0 Then
                Return 0
            End If

            If mclsSEt08.SetParam(strCommand, strData, intBlind, intExec, intLoadFile) = 0 Then
                Return 0
            End If

            If mclsSEt09.SetParam(strCommand, strData, intBlind, intExec, intLoadFile) = 0 Then
                Return 0
            End If

            If mclsSEt11.SetParam(strCommand, strData, intBlind, intExec, intLoadFile) = 0 Then
                Return 0
            End If

            If mclsSEt12.SetParam(strCommand, strData, intBlind, intExec, intLoadFile) = 0 Then
                Return 0
            End If

            If mclsSEt13.SetParam(strCommand, strData, intBlind, intExec, intLoadFile) = 0 Then
                Return 0
            End If

        Catch ex As System.Exception
            ' Any exception from a handler ends the call here with 0, so the result alone cannot
            ' distinguish a refusal from a thrown error.
            Return 0
        End Try

        Return 1

    End Function

#End Region

#Region "コマンド指定パラメータの設定可否を更新"

    ''' <summary>
    ''' Offers the flag change to all thirteen handlers in order 1 to 13. It returns 1 at the first
    ''' handler that accepts strCommand, so later handlers are not reached, and 0 if none accepts.
    ''' </summary>
    Public Function SetRWBL(ByVal strCommand As String, ByVal udtCheckValue As CHECK_VALUE) As Integer

        '*******************************************************************************
        '  機能     : 指定されたコマンドのパラメータの設定可否を更新する                
        '  入力     : strCommand = コマンド,udtCheckValue = 設定可否                              
        '  戻り値   : 1:ok,0=err                                                     
        '*******************************************************************************

        If mclsSEt01.SetRWBL(strCommand, udtCheckValue) = 1 Then
            Return 1
        ElseIf mclsSEt02.SetRWBL(strCommand, udtCheckValue) = 1 Then
            Return 1
        ElseIf mclsSEt03.SetRWBL(strCommand, udtCheckValue) = 1 Then
            Return 1
        ElseIf mclsSEt04.SetRWBL(strCommand, udtCheckValue) = 1 Then
            Return 1
        ElseIf mclsSEt05.SetRWBL(strCommand, udtCheckValue) = 1 Then
            Return 1
        ElseIf mclsSEt06.SetRWBL(strCommand, udtCheckValue) = 1 Then
            Return 1
        ElseIf mclsSEt07.SetRWBL(strCommand, udtCheckValue) = 1 Then
            Return 1
        ElseIf mclsSEt08.SetRWBL(strCommand, udtCheckValue) = 1 Then
            Return 1
        ElseIf mclsSEt09.SetRWBL(strCommand, udtCheckValue) = 1 Then
            Return 1
        ElseIf mclsSEt10.SetRWBL(strCommand, udtCheckValue) = 1 Then
            Return 1
        ElseIf mclsSEt11.SetRWBL(strCommand, udtCheckValue) = 1 Then
            Return 1
        ElseIf mclsSEt12.SetRWBL(strCommand, udtCheckValue) = 1 Then
            Return 1
        ElseIf mclsSEt13.SetRWBL(strCommand, udtCheckValue) = 1 Then
            Return 1
        Else
            Return 0
        End If

    End Function
#End Region

#Region "入力単位チェック"

    ''' <summary>
    ''' Classifies an input number: 0 to 14 give 0, and any other value gives 1. A negative
    ''' argument, including the default -1, stands for the stored mintValINP. The check can
    ''' therefore run on the stored type or on a candidate type before it is stored, which ValINP
    ''' does with both its old and new values.
    ''' </summary>
    Public Function IsInpType(Optional ByVal intINP As Integer = -1) As Integer
        'PVコンバート関連パラメータ設定画面で
        '入力に関するチェックと表示に関する制御を行うため、PUB関数ではない

        If intINP < 0 Then
            intINP = mintValINP
        End If

        Select Case intINP

            Case 0 To 14
                Return 0

            Case 15 To 20
                Return 1

            Case Else
                Return 1
        End Select

    End Function

    ''' <summary>
    ''' Maps an input number to one of the codes listed below. For example, 5 gives 1, 8 gives 0, 17
    ''' gives 2 and 21 gives -1. As in IsInpType, a negative argument stands for the stored
    ''' mintValINP.
    ''' </summary>
    Public Function IsInpEvt(Optional ByVal intINP As Integer = -1) As Integer
        '0：少数点及び入力単位設定
        '1：少数点のみ設定
        '2：変更しない
        '-1：両方とも変更しない

        If intINP < 0 Then
            intINP = mintValINP
        End If

        Select Case intINP

            Case 0 To 3
                Return 0

            Case 4 To 6
                Return 1

            Case 7 To 9
                Return 0

            Case 10, 11
                Return 1

            Case 12 To 14
                Return 0

            Case 15 To 20
                Return 2

            Case Else
                Return -1

        End Select

    End Function

#End Region

#End Region

End Class
