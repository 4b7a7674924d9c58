Imports System.IO.Ports
Imports SystemDef.SystemDefWrap.cSystemDef

''' <summary>
''' シリアル回線で温調計と１要求ずつ送受信するコントロール
''' </summary>
''' <remarks>
''' 電文(ASCII): STX + アドレス(2桁) + 種別(1文字) + 識別子 + データ + [BCC] + ETX
''' 識別子は3文字(例 " DP")、プログラムのステップは命令+パターン2桁+ステップ2桁の7文字。
''' 要求の種別 R=読込み W=書込み r=ブラインド読込み w=ブラインド書込み C=命令。
''' 応答はアドレスと識別子を返し、種別 A=肯定(読込みはデータ付き) N=否定(データ=エラーコード2桁)。
''' BCC(ComSettings.intBcc=1の時)はアドレスからデータまでの全文字のXORを16進2桁で。
''' MonoではDataReceivedが発生しないため、受信はタイマーで読みに行く。
''' </remarks>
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

    ''' <summary>
    ''' Send wraps each request in STX and ETX. tmrReceive_Tick cuts a reply at the first ETX and at
    ''' the last STX before that ETX.
    ''' </summary>
    Private Const STX As Char = ChrW(2)
    Private Const ETX As Char = ChrW(3)

    Private mudtComSettings As COM_SETTINGS
    Private mintOsLanguage As OS_LANGUAGE
    ''' <summary>シリアルポート(閉じている時はNothing)</summary>
    Private mobjPort As SerialPort
    ''' <summary>受信ポーリング用タイマー</summary>
    Private WithEvents tmrReceive As New System.Windows.Forms.Timer
    ''' <summary>応答タイムアウト用タイマー</summary>
    Private WithEvents tmrTimeOut As New System.Windows.Forms.Timer
    ''' <summary>受信途中の文字列</summary>
    Private mstrRcvBuf As String = ""
    ''' <summary>応答待ちの要求の識別子(応答待ちでない時はNothing)</summary>
    Private mstrReqId As String
    ''' <summary>応答待ちの要求のアドレス(2桁)</summary>
    Private mstrReqAddr As String
    ''' <summary>応答待ちの要求の種別</summary>
    Private mstrReqType As String
    ''' <summary>応答待ちの要求がテスト要求か</summary>
    Private mblnReqTest As Boolean

    ''' <summary>ポートの開閉(Trueで現在のComSettingsで開く)。取得値は実際に開いているか</summary>
    Public Property CtrlEnabled(ByVal intIdx As Integer) As Boolean
        Get
            ' This reports the real state of the port, so it stays False after a failed open. The
            ' index argument is ignored.
            Return mobjPort IsNot Nothing AndAlso mobjPort.IsOpen
        End Get
        Set(ByVal Value As Boolean)
            ' Setting the current state does nothing. A second True does not reopen the port, and
            ' False on a closed port never touches mobjPort while it is Nothing.
            If Value = CtrlEnabled(intIdx) Then
                Exit Property
            End If
            If Value Then
                Try
                    ' パリティ文字 N/O/E の位置がParityの値(None=0,Odd=1,Even=2)
                    mobjPort = New SerialPort("COM" & mudtComSettings.intPortNo, mudtComSettings.intBaudrate, _
                                              CType("NOE".IndexOf(mudtComSettings.strParity), Parity), _
                                              mudtComSettings.intDataLen, CType(mudtComSettings.intStopBit, StopBits))
                    mobjPort.Open()
                    ' Replies are polled every 10 ms, and this timer runs only while the port is
                    ' open.
                    tmrReceive.Interval = 10
                    tmrReceive.Start()
                Catch ex As Exception
                    ' A port that could not be built or opened is dropped, so CtrlEnabled reads
                    ' False and Send refuses requests. A parity letter outside "NOE" gives IndexOf
                    ' -1, which SerialPort rejects, so it also ends up here.
                    mobjPort = Nothing
                    RaiseEvent OnInitErr(ex.Message)
                End Try
            Else
                ' 応答待ちの要求はそのまま(応答かタイムアウトで終わる)
                tmrReceive.Stop()
                mobjPort.Close()
                mobjPort = Nothing
            End If
        End Set
    End Property

    ''' <summary>
    ''' The structure is set only from code. Port parameters take effect at the next open, while
    ''' intBcc and intTimeOut are read at each send and reply.
    ''' </summary>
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

    ''' <summary>ComSettings.intAddrのstrCmdを読むテスト要求(応答はOnTestResponce)</summary>
    Public Function SendTestRequest(ByVal strCmd As String) As Integer
        ' A test request reads at the default address and sets blnTest, so Receive answers it with
        ' OnTestResponce instead of OnReadResponse or OnErrorResponse.
        Return Send(mudtComSettings.intAddr, "R", strCmd, "", True)
    End Function

    Public Function SendReadRequest(ByVal intAddr As Integer, ByVal strCmd As String) As Integer
        Return Send(intAddr, "R", strCmd, "")
    End Function

    ''' <summary>プログラムの1ステップを読む(識別子は命令+パターン2桁+ステップ2桁)</summary>
    Public Function SendReadRequest(ByVal intAddr As Integer, ByVal strCmd As String, ByVal intPat As Integer, ByVal intStp As Integer) As Integer
        ' For example, strCmd "ABC" with pattern 3 and step 12 gives the identifier "ABC0312", and
        ' Receive expects that same identifier echoed back.
        Return Send(intAddr, "R", strCmd & Format(intPat, "00") & Format(intStp, "00"), "")
    End Function

    Public Function SendReadBlindRequest(ByVal intAddr As Integer, ByVal strCmd As String) As Integer
        Return Send(intAddr, "r", strCmd, "")
    End Function

    Public Function SendWriteRequest(ByVal intAddr As Integer, ByVal strCmd As String, ByVal strData As String) As Integer
        Return Send(intAddr, "W", strCmd, strData)
    End Function

    Public Function SendWriteRequest(ByVal intAddr As Integer, ByVal strCmd As String, ByVal intPat As Integer, ByVal intStp As Integer, ByVal strData As String) As Integer
        Return Send(intAddr, "W", strCmd & Format(intPat, "00") & Format(intStp, "00"), strData)
    End Function

    ''' <summary>ブラインド状態(BLND_ON=0,BLND_OFF=1)を書き込む</summary>
    Public Function SendWriteBlindRequest(ByVal intAddr As Integer, ByVal strCmd As String, ByVal intBlind As Integer) As Integer
        ' ToString adds no padding, so the data part is a single character.
        Return Send(intAddr, "w", strCmd, intBlind.ToString())
    End Function

    Public Function SendCmdRequest(ByVal intAddr As Integer, ByVal strCmd As String) As Integer
        Return Send(intAddr, "C", strCmd, "")
    End Function

    ''' <summary>応答待ちを取り消す(以後その要求のイベントは発生しない)</summary>
    Public Sub RetryCancel()
        ' Stopping the timer and clearing mstrReqId together free Send for the next request. A
        ' reply that still arrives is thrown away by tmrReceive_Tick.
        tmrTimeOut.Stop()
        mstrReqId = Nothing
    End Sub

    ''' <summary>要求電文を送信し応答待ちにする</summary>
    ''' <returns>Success。ポートが閉じている・応答待ち中・送信失敗の時はError_</returns>
    Private Function Send(ByVal intAddr As Integer, ByVal strType As String, ByVal strId As String, ByVal strData As String, _
                          Optional ByVal blnTest As Boolean = False) As Integer
        ' Only one request may be outstanding. Further sends fail until a reply, a time-out or
        ' RetryCancel clears mstrReqId.
        If Not CtrlEnabled(0) OrElse mstrReqId IsNot Nothing Then
            Return Error_
        End If
        ' For example, address 1, type "W", identifier " DP" and data "0100" give "01W DP0100". An
        ' address above 99 gives more than two digits.
        Dim strFrame As String = Format(intAddr, "00") & strType & strId & strData
        If mudtComSettings.intBcc = 1 Then
            ' The BCC is appended as two upper-case hex digits. For example, the text "AB" gives
            ' &H41 Xor &H42 = 3, which is written as "03".
            strFrame &= Bcc(strFrame)
        End If
        Try
            ' Old input is discarded so that leftover bytes from an earlier exchange are not taken
            ' as this reply.
            mobjPort.DiscardInBuffer()
            mobjPort.Write(STX & strFrame & ETX)
        Catch ex As Exception
            Return Error_
        End Try
        ' Request state is recorded only after Write succeeds. A failed write therefore leaves the
        ' control idle, and the only sign of it is the Error_ return.
        mstrRcvBuf = ""
        mstrReqId = strId
        mstrReqAddr = Format(intAddr, "00")
        mstrReqType = strType
        mblnReqTest = blnTest
        ' Timer.Interval must be at least 1, so a zero or negative time-out becomes 1 ms.
        tmrTimeOut.Interval = Math.Max(1, mudtComSettings.intTimeOut)
        tmrTimeOut.Start()
        RaiseEvent OnSendComplete(strFrame)
        Return Success
    End Function

    ''' <summary>受信データを読み、ETXまで揃ったら応答として処理する</summary>
    Private Sub tmrReceive_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles tmrReceive.Tick
        Try
            ' A read failure skips this tick and leaves mstrRcvBuf unchanged.
            If mobjPort.BytesToRead > 0 Then
                mstrRcvBuf &= mobjPort.ReadExisting()
            End If
        Catch ex As Exception
            Exit Sub
        End Try
        ' Only the first ETX is used. Anything after it stays in the buffer, but Receive clears
        ' mstrReqId, so the next tick discards it.
        Dim intEnd As Integer = mstrRcvBuf.IndexOf(ETX)
        If mstrReqId Is Nothing Then
            ' 応答待ちでない時に届いたものは捨てる
            mstrRcvBuf = ""
        ElseIf intEnd >= 0 Then
            Dim strFrame As String = mstrRcvBuf.Substring(0, intEnd)
            mstrRcvBuf = mstrRcvBuf.Substring(intEnd + 1)
            ' Text before the last STX is dropped, which ignores noise ahead of the reply. With no
            ' STX, LastIndexOf returns -1 and the whole text is used.
            Receive(strFrame.Substring(strFrame.LastIndexOf(STX) + 1))
        End If
    End Sub

    ''' <summary>応答電文(STX,ETXを除く)を調べ、応答待ちの要求を1つのイベントで終える</summary>
    Private Sub Receive(ByVal strFrame As String)
        ' The identifier is saved first because RetryCancel clears mstrReqId. The other request
        ' fields stay set and are read below.
        Dim strId As String = mstrReqId
        Dim intCode As Integer
        RetryCancel()
        ' This is raised with the raw frame, BCC included, before any check, so a frame later
        ' judged malformed is still reported here.
        RaiseEvent OnReceivedComplete(strFrame)
        If mudtComSettings.intBcc = 1 Then
            ' The last two characters must equal the BCC of everything before them. A frame
            ' shorter than two characters also counts as a format error.
            If strFrame.Length < 2 OrElse Bcc(strFrame.Substring(0, strFrame.Length - 2)) <> strFrame.Substring(strFrame.Length - 2) Then
                RaiseEvent OnReceivedFormatError()
                Exit Sub
            End If
            strFrame = strFrame.Substring(0, strFrame.Length - 2)
        End If
        ' The data starts after the address (2 characters), the type (1) and the identifier. For
        ' example, "01A DP0125" with identifier " DP" gives "0125". Math.Min turns a short frame
        ' into an empty string instead of an exception.
        Dim strData As String = strFrame.Substring(Math.Min(strFrame.Length, 3 + strId.Length))

        ' The ordinal prefix must match the requested address and identifier exactly, so a reply
        ' for another address or command becomes a format error.
        If strFrame.StartsWith(mstrReqAddr & "A" & strId, StringComparison.Ordinal) Then
            If mblnReqTest Then
                RaiseEvent OnTestResponce(strData, True)
            ElseIf mstrReqType = "R" OrElse mstrReqType = "r" Then
                RaiseEvent OnReadResponse(strId, strData)
            Else
                RaiseEvent OnWriteResponse()
            End If
        ElseIf strFrame.StartsWith(mstrReqAddr & "N" & strId, StringComparison.Ordinal) AndAlso Integer.TryParse(strData, intCode) Then
            If mblnReqTest Then
                RaiseEvent OnTestResponce(strData, False)
            Else
                RaiseEvent OnErrorResponse(intCode, strId)
            End If
        Else
            RaiseEvent OnReceivedFormatError()
        End If
    End Sub

    ''' <summary>応答がintTimeOutミリ秒内に届かなかった</summary>
    Private Sub tmrTimeOut_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles tmrTimeOut.Tick
        ' This follows the same order as Receive: keep the identifier, clear the request, then
        ' report which command got no reply.
        Dim strId As String = mstrReqId
        RetryCancel()
        RaiseEvent OnResponseTimeOut(strId)
    End Sub

    ''' <summary>BCC: 全文字のXORを16進2桁で</summary>
    Private Shared Function Bcc(ByVal strText As String) As String
        Dim intBcc As Integer = 0
        For Each chrOne As Char In strText
            intBcc = intBcc Xor AscW(chrOne)
        Next
        ' X2 gives two upper-case hex digits, so 10 becomes "0A".
        Return intBcc.ToString("X2")
    End Function

    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            ' Closing goes through CtrlEnabled, which stops the receive timer and skips a port
            ' that is already closed.
            CtrlEnabled(0) = False
            tmrReceive.Dispose()
            tmrTimeOut.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

End Class
