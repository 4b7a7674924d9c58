Option Strict On
Option Explicit On

Namespace My

    ''' <summary>プログラムの設定(TempController.exe.configのapplicationSettings)</summary>
    <Global.System.Runtime.CompilerServices.CompilerGeneratedAttribute()>  _
    Partial Friend NotInheritable Class MySettings
        Inherits Global.System.Configuration.ApplicationSettingsBase

        Private Shared defaultInstance As MySettings = CType(Global.System.Configuration.ApplicationSettingsBase.Synchronized(New MySettings()),MySettings)

        Public Shared ReadOnly Property [Default]() As MySettings
            Get
                Return defaultInstance
            End Get
        End Property

        ''' <summary>COMポート番号</summary>
        <Global.System.Configuration.ApplicationScopedSettingAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("1")>  _
        Public ReadOnly Property PortNo() As Integer
            Get
                Return CType(Me("PortNo"),Integer)
            End Get
        End Property

        ''' <summary>ボーレート</summary>
        <Global.System.Configuration.ApplicationScopedSettingAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("9600")>  _
        Public ReadOnly Property Baudrate() As Integer
            Get
                Return CType(Me("Baudrate"),Integer)
            End Get
        End Property

        ''' <summary>パリティー(N/E/O)</summary>
        <Global.System.Configuration.ApplicationScopedSettingAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("N")>  _
        Public ReadOnly Property Parity() As String
            Get
                Return CType(Me("Parity"),String)
            End Get
        End Property

        ''' <summary>データ長</summary>
        <Global.System.Configuration.ApplicationScopedSettingAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("8")>  _
        Public ReadOnly Property DataLen() As Integer
            Get
                Return CType(Me("DataLen"),Integer)
            End Get
        End Property

        ''' <summary>ストップビット</summary>
        <Global.System.Configuration.ApplicationScopedSettingAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("2")>  _
        Public ReadOnly Property StopBit() As Integer
            Get
                Return CType(Me("StopBit"),Integer)
            End Get
        End Property

        ''' <summary>BCCチェック有無(1:有)</summary>
        <Global.System.Configuration.ApplicationScopedSettingAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("1")>  _
        Public ReadOnly Property Bcc() As Integer
            Get
                Return CType(Me("Bcc"),Integer)
            End Get
        End Property

        ''' <summary>機器アドレス</summary>
        <Global.System.Configuration.ApplicationScopedSettingAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("1")>  _
        Public ReadOnly Property Addr() As Integer
            Get
                Return CType(Me("Addr"),Integer)
            End Get
        End Property

        ''' <summary>最大リトライ回数</summary>
        <Global.System.Configuration.ApplicationScopedSettingAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("3")>  _
        Public ReadOnly Property MaxRetry() As Integer
            Get
                Return CType(Me("MaxRetry"),Integer)
            End Get
        End Property

        ''' <summary>ACKタイムアウト(ms)</summary>
        <Global.System.Configuration.ApplicationScopedSettingAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("1000")>  _
        Public ReadOnly Property TimeOut() As Integer
            Get
                Return CType(Me("TimeOut"),Integer)
            End Get
        End Property

        ''' <summary>型式：端子１出力の種類</summary>
        <Global.System.Configuration.ApplicationScopedSettingAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("0")>  _
        Public ReadOnly Property TypeOut1() As Integer
            Get
                Return CType(Me("TypeOut1"),Integer)
            End Get
        End Property

        ''' <summary>型式：出力２の種類</summary>
        <Global.System.Configuration.ApplicationScopedSettingAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("0")>  _
        Public ReadOnly Property TypeOut2() As Integer
            Get
                Return CType(Me("TypeOut2"),Integer)
            End Get
        End Property

        ''' <summary>型式：オプションA～Dの有無(1:有)</summary>
        <Global.System.Configuration.ApplicationScopedSettingAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("0,0,0,0")>  _
        Public ReadOnly Property TypeOption() As String
            Get
                Return CType(Me("TypeOption"),String)
            End Get
        End Property

        ''' <summary>トレンドの自動保存</summary>
        <Global.System.Configuration.ApplicationScopedSettingAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public ReadOnly Property TrendAutoSave() As Boolean
            Get
                Return CType(Me("TrendAutoSave"),Boolean)
            End Get
        End Property

        ''' <summary>トレンドの自動保存間隔(分)</summary>
        <Global.System.Configuration.ApplicationScopedSettingAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("30")>  _
        Public ReadOnly Property TrendAutoSaveInterval() As Integer
            Get
                Return CType(Me("TrendAutoSaveInterval"),Integer)
            End Get
        End Property
    End Class

    <Global.Microsoft.VisualBasic.HideModuleNameAttribute()>  _
    Friend Module MySettingsProperty

        Friend ReadOnly Property Settings() As Global.TempController.My.MySettings
            Get
                Return Global.TempController.My.MySettings.Default
            End Get
        End Property
    End Module
End Namespace
