Option Explicit On
Option Strict On

Imports SystemDef.SystemDefWrap

''' <summary>
''' トレンドモニター中のエラーを表示するモードレスの画面。新しいエラーは前の文を置き換える。
''' 閉じるとFormClosedが発生する。
''' </summary>
Public Class fWndErrorMsg
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Single text box that shows the current error. It is read-only, so the text can be selected
    ''' and copied but not edited.
    ''' </summary>
    Private ReadOnly mtxtMessage As New TextBox

    Public Sub New()
        Text = "エラー"
        ' Any OS language other than Japanese switches the caption to English. The message text is
        ' shown exactly as given.
        If mTrendMemo.gTransToTrend.intOsLanguage <> cSystemDef.OS_LANGUAGE.Japanese Then Text = "Error"
        ClientSize = New Size(360, 120)
        mtxtMessage.Multiline = True
        mtxtMessage.ReadOnly = True
        mtxtMessage.Dock = DockStyle.Fill
        Controls.Add(mtxtMessage)
    End Sub

    ''' <summary>表示するエラー文(前の文を置き換える)</summary>
    Public WriteOnly Property ErrorMessage() As String
        Set(ByVal value As String)
            mtxtMessage.Text = value
        End Set
    End Property
End Class
