Imports SystemDef.SystemDefWrap.cSystemDef

''' <summary>
''' シリアル回線で温調計と１要求ずつ送受信するコントロール
''' </summary>
Public Class uRs232cControl
    Inherits System.Windows.Forms.UserControl

#Region "イベント"
    ''' <summary>NAK受信</summary>
    Public Event OnErrorResponse(ByVal intErrCode As Integer, ByVal strErrCmd As String)
    ''' <summary>COMポート初期化エラー</summary>
    Public Event OnInitErr(ByVal strErrMsg As String)
    ''' <summary>READ要求の応答</summary>
    Public Event OnReadResponse(ByVal strCommand As String, ByVal strData As String)
    ''' <summary>送信完了</summary>
    Public Event OnSendComplete(ByVal strData As String)
    ''' <summary>受信完了</summary>
    Public Event OnReceivedComplete(ByVal strData As String)
    ''' <summary>受信フォーマット異常</summary>
    Public Event OnReceivedFormatError()
    ''' <summary>応答タイムアウト</summary>
    Public Event OnResponseTimeOut(ByVal strSndCmd As String)
    ''' <summary>WRITE要求の応答(ACK)</summary>
    Public Event OnWriteResponse()
    ''' <summary>テスト要求の応答</summary>
    Public Event OnTestResponce(ByVal strData As String, ByVal blnFlg As Boolean)
#End Region

    Private mudtComSettings As COM_SETTINGS
    Private mintOsLanguage As OS_LANGUAGE

    Public Property CtrlEnabled(ByVal intIdx As Integer) As Boolean
        Get
            Return False
        End Get
        Set(ByVal Value As Boolean)
        End Set
    End Property

    <System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden), System.ComponentModel.Browsable(False)> _
    Public Property ComSettings() As COM_SETTINGS
        Get
            Return mudtComSettings
        End Get
        Set(ByVal Value As COM_SETTINGS)
            mudtComSettings = Value
        End Set
    End Property

    Public Property OsLanguage() As OS_LANGUAGE
        Get
            Return mintOsLanguage
        End Get
        Set(ByVal Value As OS_LANGUAGE)
            mintOsLanguage = Value
        End Set
    End Property

    Public Function SendTestRequest(ByVal strCmd As String) As Integer
        Return Error_
    End Function

    Public Function SendReadRequest(ByVal intAddr As Integer, ByVal strCmd As String) As Integer
        Return Error_
    End Function

    Public Function SendReadRequest(ByVal intAddr As Integer, ByVal strCmd As String, ByVal intPat As Integer, ByVal intStp As Integer) As Integer
        Return Error_
    End Function

    Public Function SendReadBlindRequest(ByVal intAddr As Integer, ByVal strCmd As String) As Integer
        Return Error_
    End Function

    Public Function SendWriteRequest(ByVal intAddr As Integer, ByVal strCmd As String, ByVal strData As String) As Integer
        Return Error_
    End Function

    Public Function SendWriteRequest(ByVal intAddr As Integer, ByVal strCmd As String, ByVal intPat As Integer, ByVal intStp As Integer, ByVal strData As String) As Integer
        Return Error_
    End Function

    Public Function SendWriteBlindRequest(ByVal intAddr As Integer, ByVal strCmd As String, ByVal intBlind As Integer) As Integer
        Return Error_
    End Function

    Public Function SendCmdRequest(ByVal intAddr As Integer, ByVal strCmd As String) As Integer
        Return Error_
    End Function

    Public Sub RetryCancel()
    End Sub

End Class
