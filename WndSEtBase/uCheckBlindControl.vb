Imports SystemDef.SystemDefWrap

''' <summary>
''' SEtグループ全体のブラインドチェックボックス。
''' チェック状態が変わる度に(利用者の操作でもコードからの設定でも)OnBlindStatusChangedを発生させる。
''' </summary>
Public Class uCheckBlindControl

    Private mshtKeyLoc As Short
    Private mintOsLanguage As cSystemDef.OS_LANGUAGE
    Private mstrSetNo As String = String.Empty

    ''' <summary>ブラインド状態が変わった時に発生する</summary>
    ''' <param name="intState">ConvInteger(IsBlindChecked): BLND_ON(0)=チェック, BLND_OFF(1)=チェック無し</param>
    Public Event OnBlindStatusChanged(ByVal intState As Integer)

    ''' <summary>ブラインドチェックボックスの選択状態</summary>
    Public Property IsBlindChecked() As Boolean
        Get
            Return chkBlind.Checked
        End Get
        Set(ByVal Value As Boolean)
            chkBlind.Checked = Value
        End Set
    End Property

    ''' <summary>キーロック: 0以外でチェックボックスを操作不可にする</summary>
    Public Property KeyLoc() As Short
        Get
            Return mshtKeyLoc
        End Get
        Set(ByVal Value As Short)
            mshtKeyLoc = Value
            ' Only Enabled changes; code can still set IsBlindChecked while locked, and that still
            ' raises OnBlindStatusChanged.
            chkBlind.Enabled = (Value = 0)
        End Set
    End Property

    ''' <summary>表示言語</summary>
    Public Property OsLangeage() As cSystemDef.OS_LANGUAGE
        Get
            Return mintOsLanguage
        End Get
        Set(ByVal Value As cSystemDef.OS_LANGUAGE)
            mintOsLanguage = Value
            ' Either setter rebuilds the caption, so OsLangeage and SetNo can be set in any order.
            SetCaption()
        End Set
    End Property

    ''' <summary>SEt番号(2桁の文字列 例:"03")</summary>
    Public Property SetNo() As String
        Get
            Return mstrSetNo
        End Get
        Set(ByVal Value As String)
            mstrSetNo = Value
            SetCaption()
        End Set
    End Property

    ''' <summary>表示言語とSEt番号から表題を設定する</summary>
    Private Sub SetCaption()
        ' Any language other than LANG_JAPANESE gets the English text; for example, SetNo "03" in
        ' Japanese gives "SEt03 ブラインド".
        If mintOsLanguage = cSystemDef.OS_LANGUAGE.LANG_JAPANESE Then
            chkBlind.Text = "SEt" & mstrSetNo & " ブラインド"
        Else
            chkBlind.Text = "SEt" & mstrSetNo & " Blind"
        End If
    End Sub

    Private Sub chkBlind_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkBlind.CheckedChanged
        ' A WinForms CheckBox raises CheckedChanged only when the value actually changes, so
        ' assigning the current state raises no event.
        RaiseEvent OnBlindStatusChanged(cSystemDef.ConvInteger(chkBlind.Checked))
    End Sub

End Class
