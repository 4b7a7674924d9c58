Imports System.IO
Imports System.Text
Imports SystemDef.SystemDefWrap.cSystemDef
Imports ParameterControl

''' <summary>
''' 設定値の読込み・書込み・ファイル保存で共通に使うコマンド一覧とデータの組立て
''' </summary>
''' <remarks>
''' コマンド一覧はSEt01～SEt13の各コマンド(SEt05～SEt08はgstrCmdSet05の各行)の後に
''' SEt毎のブラインドコマンド"001"～"013"を並べたもの。uMainControl.SendCommandと
''' cLimitParam.SetParam(配列)はこの並びを共有する。
''' </remarks>
Public Module mParamData

    ''' <summary>指定されたSEtのコマンド</summary>
    ''' <param name="intSEtNo">SEt番号(1～13)</param>
    Public Function SEtCommand(ByVal intSEtNo As Integer) As String()
        Select Case intSEtNo
            Case 1
                Return gstrCmdSet01
            Case 2
                Return gstrCmdSet02
            Case 3
                Return gstrCmdSet03
            Case 4
                Return gstrCmdSet04
            Case 5 To 8
                ' SEt 5 to 8 share one two-dimensional table. Row intSEtNo - 5 is copied into a
                ' new one-dimensional array whose length is the table's second dimension. For
                ' example, SEt 7 reads row 2.
                Dim strCmd(gstrCmdSet05.GetLength(1) - 1) As String
                For i As Integer = 0 To strCmd.Length - 1
                    strCmd(i) = gstrCmdSet05(intSEtNo - 5, i)
                Next
                Return strCmd
            Case 9
                Return gstrCmdSet09
            Case 10
                Return gstrCmdSet10
            Case 11
                Return gstrCmdSet11
            Case 12
                Return gstrCmdSet12
            Case 13
                Return gstrCmdSet13
        End Select
        ' Numbers outside 1 to 13 fall through to here. SendCommand and SendData only pass 1 to
        ' 13.
        Return Nothing
    End Function

    ''' <summary>送信可能コマンド一覧</summary>
    Public Function SendCommand() As String()
        ' The index of each command in this array is the key for SendData, ExecState, BlindState
        ' and LoadParamFile, and it sets the row order of the saved file. Changing the order of
        ' SEt commands or blind commands here shifts every array aligned to it.
        Dim lstCmd As New List(Of String)
        For intSEtNo As Integer = 1 To 13
            lstCmd.AddRange(SEtCommand(intSEtNo))
        Next
        lstCmd.AddRange(gstrCmdBlind)
        Return lstCmd.ToArray()
    End Function

    ''' <summary>送信データ(コマンド一覧の並び)</summary>
    ''' <param name="clsLimitParam">設定値</param>
    Public Function SendData(ByVal clsLimitParam As cLimitParam) As String()
        Dim lstData As New List(Of String)
        For intSEtNo As Integer = 1 To 13
            Dim strData() As String = clsLimitParam.ParamSendFormat(intSEtNo)
            ' When ParamSendFormat gives Nothing, one "00000" is added per command of that SEt.
            ' This keeps every later entry at the same index as its command in SendCommand.
            If strData Is Nothing Then
                'SEt11(BKU,RES)は値を持たない
                For Each strCmd As String In SEtCommand(intSEtNo)
                    lstData.Add("00000")
                Next
            Else
                lstData.AddRange(strData)
            End If
        Next
        ' Each blind value is zero-padded to five digits, so 3 becomes "00003". These fill the
        ' blind command positions only if SEtBlind has one entry per gstrCmdBlind entry.
        For Each intBlind As Integer In clsLimitParam.SEtBlind
            lstData.Add(Format(intBlind, "00000"))
        Next
        Return lstData.ToArray()
    End Function

    ''' <summary>設定対象(1:対象)(コマンド一覧の並び)</summary>
    ''' <param name="clsLimitParam">設定値</param>
    Public Function ExecState(ByVal clsLimitParam As cLimitParam) As Integer()
        Dim lstExec As New List(Of Integer)
        For intSEtNo As Integer = 1 To 13
            lstExec.AddRange(clsLimitParam.SEtParamRW(intSEtNo))
        Next
        ' Every blind command is marked 1, so it is always a target, whatever SEtParamRW says for
        ' the SEt commands.
        For Each strCmd As String In gstrCmdBlind
            lstExec.Add(1)
        Next
        Return lstExec.ToArray()
    End Function

    ''' <summary>ブラインド状態(コマンド一覧の並び)</summary>
    ''' <param name="clsLimitParam">設定値</param>
    Public Function BlindState(ByVal clsLimitParam As cLimitParam) As Integer()
        Dim lstBlind As New List(Of Integer)
        For intSEtNo As Integer = 1 To 13
            lstBlind.AddRange(clsLimitParam.SEtParamBL(intSEtNo))
        Next
        ' The SEtBlind values land at the blind command positions after all SEt entries, mirroring
        ' SendData.
        lstBlind.AddRange(clsLimitParam.SEtBlind)
        Return lstBlind.ToArray()
    End Function

    ''' <summary>ステップの値をコマンドの並び(SSV,SWA,TS1～TS4,SML,STI)で返す</summary>
    Private Function StepValue(ByVal udtStep As StepInfo) As String()
        ' The element order must match gstrCmdStepProg in ProgramData and the indices read back in
        ' StepInfoOf.
        Return New String() {udtStep.strSetTemp, udtStep.strWait, udtStep.strTimer1, udtStep.strTimer2, _
                             udtStep.strTimer3, udtStep.strTimer4, udtStep.strML, udtStep.strSetTime}
    End Function

    ''' <summary>ステップの値をコマンドの並び(SSV,SWA,TS1～TS4,SML,STI)で設定する</summary>
    Private Function StepInfoOf(ByVal strValue() As String) As StepInfo
        ' This is the reverse of StepValue. Fewer than eight elements raise
        ' IndexOutOfRangeException, which LoadParamFile turns into Error_.
        Dim udtStep As StepInfo
        udtStep.strSetTemp = strValue(0)
        udtStep.strWait = strValue(1)
        udtStep.strTimer1 = strValue(2)
        udtStep.strTimer2 = strValue(3)
        udtStep.strTimer3 = strValue(4)
        udtStep.strTimer4 = strValue(5)
        udtStep.strML = strValue(6)
        udtStep.strSetTime = strValue(7)
        Return udtStep
    End Function

    ''' <summary>プログラムデータ(命令3桁+パターン番号2桁+ステップ番号2桁+データ5桁)</summary>
    ''' <param name="udtProgram">パターン×ステップのプログラム(無い時はNothing)</param>
    Public Function ProgramData(ByVal udtProgram(,) As StepInfo) As String()
        If udtProgram Is Nothing Then
            Return Nothing
        End If
        Dim lstData As New List(Of String)
        ' Patterns form the outer loop, steps the middle loop and commands the inner loop, and the
        ' numbers are written 1-based. Pattern index 0, step index 2, command 0 gives
        ' gstrCmdStepProg(0) & "01" & "03" & strSetTemp.
        For intPat As Integer = 0 To udtProgram.GetLength(0) - 1
            For intStp As Integer = 0 To udtProgram.GetLength(1) - 1
                Dim strValue() As String = StepValue(udtProgram(intPat, intStp))
                For intCmd As Integer = 0 To strValue.Length - 1
                    lstData.Add(gstrCmdStepProg(intCmd) & Format(intPat + 1, "00") & Format(intStp + 1, "00") & strValue(intCmd))
                Next
            Next
        Next
        Return lstData.ToArray()
    End Function

    ''' <summary>設定ファイルの保存</summary>
    ''' <remarks>
    ''' 1行目 VER,バージョン　2行目 TTM,型式　以降 コマンド,データ,ブラインド,設定対象 をコマンド一覧の並びで、
    ''' 最後に PRG,パターン番号,ステップ番号,SSV,SWA,TS1,TS2,TS3,TS4,SML,STI をステップ毎に書く。
    ''' </remarks>
    Public Sub SaveParamFile(ByVal strPath As String, ByVal clsLimitParam As cLimitParam, ByVal udtProgram(,) As StepInfo, _
                             ByVal strVersion As String, ByVal strType As String)
        ' All four arrays come from the same command order, so row i pairs command i with its
        ' data, blind state and target flag.
        Dim strCmd() As String = SendCommand()
        Dim strData() As String = SendData(clsLimitParam)
        Dim intBlind() As Integer = BlindState(clsLimitParam)
        Dim intExec() As Integer = ExecState(clsLimitParam)
        Dim sb As New StringBuilder
        sb.AppendLine("VER" & CSV_SEPARATOR & strVersion)
        sb.AppendLine("TTM" & CSV_SEPARATOR & strType)
        For i As Integer = 0 To strCmd.Length - 1
            sb.AppendLine(strCmd(i) & CSV_SEPARATOR & strData(i) & CSV_SEPARATOR & intBlind(i) & CSV_SEPARATOR & intExec(i))
        Next
        ' When there is no program, no PRG rows are written, and LoadParamFile then returns
        ' udtProgram as Nothing.
        If udtProgram IsNot Nothing Then
            For intPat As Integer = 0 To udtProgram.GetLength(0) - 1
                For intStp As Integer = 0 To udtProgram.GetLength(1) - 1
                    sb.AppendLine("PRG" & CSV_SEPARATOR & (intPat + 1) & CSV_SEPARATOR & (intStp + 1) & CSV_SEPARATOR & _
                                  String.Join(CSV_SEPARATOR, StepValue(udtProgram(intPat, intStp))))
                Next
            Next
        End If
        File.WriteAllText(strPath, sb.ToString(), Encoding.UTF8)
    End Sub

    ''' <summary>設定ファイルの読込み</summary>
    ''' <returns>Success:読込み完了 Error_:コマンドが揃っていない、列の足りない行か数値でない数値の列がある、またはプログラムにステップが欠けている</returns>
    Public Function LoadParamFile(ByVal strPath As String, ByRef strData() As String, ByRef intBlind() As Integer, _
                                  ByRef intExec() As Integer, ByRef udtProgram(,) As StepInfo, _
                                  ByRef strVersion As String, ByRef strType As String) As Integer
        ' The output arrays are re-created at the command list's size on every call. A command
        ' missing from the file leaves its slot as Nothing or 0.
        Dim strCmd() As String = SendCommand()
        Dim lstStep As New List(Of String())
        Dim intPatMax, intStpMax As Integer
        ReDim strData(strCmd.Length - 1)
        ReDim intBlind(strCmd.Length - 1)
        ReDim intExec(strCmd.Length - 1)
        Dim intFound As Integer = 0

        Try
            For Each strLine As String In File.ReadAllLines(strPath, Encoding.UTF8)
                ' A line with no separator splits into one item, so reading item 1 or later throws
                ' IndexOutOfRangeException. Lines whose first item is neither a keyword nor a
                ' command are ignored.
                Dim strItem() As String = strLine.Split(CSV_SEPARATOR.ToCharArray())
                Dim intIdx As Integer = Array.IndexOf(strCmd, strItem(0))
                If strItem(0) = "VER" Then
                    strVersion = strItem(1)
                ElseIf strItem(0) = "TTM" Then
                    strType = strItem(1)
                ElseIf strItem(0) = "PRG" Then
                    lstStep.Add(strItem)
                    ' CInt throws InvalidCastException on non-numeric text. The largest pattern
                    ' and step numbers seen decide the program array's size.
                    intPatMax = Math.Max(intPatMax, CInt(strItem(1)))
                    intStpMax = Math.Max(intStpMax, CInt(strItem(2)))
                ElseIf intIdx >= 0 Then
                    strData(intIdx) = strItem(1)
                    intBlind(intIdx) = CInt(strItem(2))
                    intExec(intIdx) = CInt(strItem(3))
                    ' A repeated command row overwrites the earlier values and is counted again.
                    intFound += 1
                End If
            Next

            udtProgram = Nothing
            If lstStep.Count > 0 Then
                ' For example, PRG rows reaching pattern 2 and step 5 give a 2 x 5 array. Pattern
                ' or step numbers below 1 index at -1 and throw IndexOutOfRangeException.
                ReDim udtProgram(intPatMax - 1, intStpMax - 1)
                For Each strItem As String() In lstStep
                    ' Columns after PRG, pattern and step are the step values. StepInfoOf needs
                    ' eight of them, and any extra columns are dropped.
                    Dim strValue(strItem.Length - 4) As String
                    Array.Copy(strItem, 3, strValue, 0, strValue.Length)
                    udtProgram(CInt(strItem(1)) - 1, CInt(strItem(2)) - 1) = StepInfoOf(strValue)
                Next
                ' A cell that no PRG row filled keeps its default, where strSetTemp is Nothing. A
                ' value read from a PRG row is at least an empty string, never Nothing.
                For Each udtStep As StepInfo In udtProgram
                    If udtStep.strSetTemp Is Nothing Then
                        'PRG行の無いステップがある
                        Return Error_
                    End If
                Next
            End If
        Catch ex As IndexOutOfRangeException
            '列の足りない行がある
            Return Error_
        Catch ex As InvalidCastException
            '数値の列に数値でない値がある
            Return Error_
        End Try

        ' Only the two exception types above are caught, and other failures such as reading the
        ' file propagate. This count check runs after parsing, so a file that parses but lacks
        ' command rows is still rejected.
        If intFound < strCmd.Length Then
            Return Error_
        End If
        Return Success
    End Function

End Module
