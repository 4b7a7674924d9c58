' Stand-in for the real temperature controller device (not the device itself): a console
' program that answers the frames of Rs232cControl.uRs232cControl on the device end of the
' stand-in cable (stubs/cable.sh). Usage: ControllerStandIn.exe <device end of the pty pair>
Imports System.IO.Ports
Imports ParameterControl
Imports SystemDef.SystemDefWrap.cSystemDef

''' <summary>
''' 温調計のスタンドイン(実機の代わり)。
''' 電文: STX + アドレス(2桁) + 種別 + 識別子(3文字、プログラムのステップは7文字) + データ + [BCC] + ETX
''' 要求の種別 R=読込み W=書込み r=ブラインド読込み w=ブラインド書込み C=命令、
''' 応答の種別 A=肯定 N=否定(データ=エラーコード 01:未定義の識別子 02:BCC異常)
''' </summary>
Module mControllerStandIn
    ''' <summary>
    ''' Keeps a five-character value and a blind state for each identifier in two dictionaries,
    ''' filled by Seed from a fresh cLimitParam. It then loops: it reads up to ETX, keeps only the
    ''' text after the last STX, and passes that text to Answer, which checks the address and the
    ''' BCC and replies from the tables. Program step identifiers are created the first time they
    ''' are used. A write to COM, BPS, ADR or RES only raises mblnApplyCom, so the new line settings
    ''' and address take effect only after the acknowledgement has gone out at the old settings.
    ''' </summary>
    Private Const STX As Char = ChrW(2)
    Private Const ETX As Char = ChrW(3)

    ''' <summary>装置側のシリアルポート</summary>
    Private mobjPort As SerialPort
    ''' <summary>自局アドレス</summary>
    Private mintAddr As Integer
    ''' <summary>BCCの有無(COMの1文字目 N:無 それ以外:有、uMainControlの解釈と同じ)</summary>
    Private mblnBcc As Boolean
    ''' <summary>識別子ごとの値(5文字)</summary>
    Private mdicValue As Dictionary(Of String, String)
    ''' <summary>識別子ごとのブラインド状態(0:ブラインド 1:表示)</summary>
    Private mdicBlind As Dictionary(Of String, String)
    ''' <summary>書込み応答の送信後に通信設定を切り替えるか</summary>
    Private mblnApplyCom As Boolean
    ''' <summary>現在のPV</summary>
    Private mdblPv As Double
    ''' <summary>PVを最後に求めた時刻</summary>
    Private mdatPv As DateTime

    ''' <summary>装置側のポートを開き、要求に応答し続ける</summary>
    Sub Main(ByVal args() As String)
        mobjPort = New SerialPort(args(0))
        mobjPort.Open()
        mobjPort.DiscardInBuffer()
        Seed()
        ApplyCom()
        Console.WriteLine("ready")
        Do
            Dim strRaw As String = mobjPort.ReadTo(ETX)
            Dim strReply As String = Answer(strRaw.Substring(strRaw.LastIndexOf(STX) + 1))
            If strReply IsNot Nothing Then
                If mblnBcc Then strReply &= Bcc(strReply)
                mobjPort.Write(STX & strReply & ETX)
                If mblnApplyCom Then ApplyCom()
            End If
        Loop
    End Sub

    ''' <summary>値の表をcLimitParamの初期値とモニタ値で作り直す</summary>
    Private Sub Seed()
        Dim clsParam As New cLimitParam()
        Dim strGroups As String()() = {gstrCmdSet01, gstrCmdSet02, gstrCmdSet03, gstrCmdSet04, _
                                      Row05(0), Row05(1), Row05(2), Row05(3), _
                                      gstrCmdSet09, gstrCmdSet10, gstrCmdSet11, gstrCmdSet12, gstrCmdSet13}
        mdicValue = New Dictionary(Of String, String)
        mdicBlind = New Dictionary(Of String, String)
        For intSEt As Integer = 1 To 13
            ' グループ11(BKU,RES)はParamSendFormatがNothingを返すので"00000"
            Dim strValues As String() = clsParam.ParamSendFormat(intSEt)
            For intIdx As Integer = 0 To strGroups(intSEt - 1).Length - 1
                Dim strValue As String = "00000"
                If strValues IsNot Nothing Then strValue = strValues(intIdx)
                Add(strGroups(intSEt - 1)(intIdx), strValue)
            Next
        Next
        For Each strCmds As String() In New String()() {gstrCmdBlind, gstrCmdProg, _
                New String() {" CF", "PV1", "CSV", " SV", "OM1", "OM2", "OM3", "EM1", "EM2", "STP", "TIM", _
                              "ATR", "AP1", "AP2", "AP3", "AP4", "MMD", "WDS", "STR", "VER", "TTM"}}
            For Each strCmd As String In strCmds
                If Not mdicValue.ContainsKey(strCmd) Then Add(strCmd, "00000")
            Next
        Next
        mdicValue(" SV") = "00100"
        mdicValue(" PA") = "00001"
        mdicValue("STP") = "00001"
        mdicValue("VER") = "01.00"
        mdicValue("TTM") = "SIM01"
        mdblPv = 20
        mdatPv = DateTime.Now
    End Sub

    ''' <summary>グループ5～8(gstrCmdSet05の1行)の識別子</summary>
    Private Function Row05(ByVal intRow As Integer) As String()
        Dim strRow(gstrCmdSet05.GetLength(1) - 1) As String
        For intIdx As Integer = 0 To strRow.Length - 1
            strRow(intIdx) = gstrCmdSet05(intRow, intIdx)
        Next
        Return strRow
    End Function

    Private Sub Add(ByVal strCmd As String, ByVal strValue As String)
        mdicValue(strCmd) = strValue
        mdicBlind(strCmd) = CStr(BLND_OFF)
    End Sub

    ''' <summary>COM(例 " B8N2")・BPS(百bps単位)・ADRの値を通信設定に反映する</summary>
    Private Sub ApplyCom()
        Dim strCom As String = mdicValue("COM")
        mblnBcc = strCom.Substring(1, 1) <> "N"
        mobjPort.DataBits = CInt(strCom.Substring(2, 1))
        mobjPort.Parity = CType("NOE".IndexOf(strCom.Substring(3, 1)), Parity)
        mobjPort.StopBits = CType(CInt(strCom.Substring(4, 1)), StopBits)
        mobjPort.BaudRate = CInt(mdicValue("BPS")) * 100
        mintAddr = CInt(mdicValue("ADR"))
        mblnApplyCom = False
    End Sub

    ''' <summary>要求電文(STX,ETXを除く)への応答電文(BCCを除く)を返す。自局宛でなければNothing</summary>
    Private Function Answer(ByVal strFrame As String) As String
        Dim blnBccOk As Boolean = True
        If mblnBcc Then
            blnBccOk = strFrame.Length >= 2 AndAlso Bcc(strFrame.Substring(0, strFrame.Length - 2)) = strFrame.Substring(strFrame.Length - 2)
            strFrame = strFrame.Substring(0, Math.Max(0, strFrame.Length - 2))
        End If
        If strFrame.Length < 6 OrElse strFrame.Substring(0, 2) <> Format(mintAddr, "00") Then
            Return Nothing
        End If

        Dim strType As String = strFrame.Substring(2, 1)
        Dim strId As String = strFrame.Substring(3, 3)
        Dim intPat As Integer
        Dim intStp As Integer
        ' プログラムのステップは命令+パターン(01～16)+ステップ(01～99)
        If Array.IndexOf(gstrCmdStepProg, strId) >= 0 AndAlso strFrame.Length >= 10 Then
            strId = strFrame.Substring(3, 7)
            If Integer.TryParse(strId.Substring(3, 2), intPat) AndAlso Integer.TryParse(strId.Substring(5, 2), intStp) AndAlso _
               intPat >= 1 AndAlso intPat <= 16 AndAlso intStp >= 1 AndAlso intStp <= 99 AndAlso _
               Not mdicValue.ContainsKey(strId) Then
                Add(strId, "00000")
            End If
        End If
        Dim strData As String = strFrame.Substring(3 + strId.Length)
        Dim strAck As String = strFrame.Substring(0, 2) & "A" & strId
        Dim strNak As String = strFrame.Substring(0, 2) & "N" & strId

        If Not blnBccOk Then Return strNak & "02"
        If Not mdicValue.ContainsKey(strId) Then Return strNak & "01"
        Select Case strType
            Case "R"
                If strId = "PV1" Then UpdatePv()
                If strId = "CSV" Then strId = " SV"
                Return strAck & mdicValue(strId)
            Case "W"
                mdicValue(strId) = strData
                If strId = "RES" Then Seed()
                mblnApplyCom = strId = "COM" OrElse strId = "BPS" OrElse strId = "ADR" OrElse strId = "RES"
                ' オートチューニング: " AT"はAP1、APnはAPnの実行状態をATRに反映(0:停止)
                If strId = " AT" OrElse strId.StartsWith("AP") Then
                    Dim intAp As Integer = 0
                    If Val(strData) <> 0 AndAlso strId = " AT" Then intAp = 1
                    If Val(strData) <> 0 AndAlso strId <> " AT" Then intAp = CInt(Val(strId.Substring(2)))
                    mdicValue("ATR") = Format(intAp, "00000")
                End If
                Return strAck
            Case "r"
                Return strAck & mdicBlind(strId)
            Case "w"
                mdicBlind(strId) = strData
                Return strAck
            Case "C"
                Return strAck
        End Select
        Return strNak & "01"
    End Function

    ''' <summary>PVを経過時間に応じてSVへ近づける(1秒あたり差の1割)</summary>
    Private Sub UpdatePv()
        Dim dblSec As Double = (DateTime.Now - mdatPv).TotalSeconds
        mdatPv = DateTime.Now
        mdblPv += (Val(mdicValue(" SV")) - mdblPv) * Math.Min(1, dblSec / 10)
        mdicValue("PV1") = Format(Math.Round(mdblPv), "00000")
    End Sub

    ''' <summary>BCC: 全文字のXORを16進2桁で</summary>
    Private Function Bcc(ByVal strText As String) As String
        Dim intBcc As Integer = 0
        For Each chrOne As Char In strText
            intBcc = intBcc Xor AscW(chrOne)
        Next
        Return intBcc.ToString("X2")
    End Function
End Module
