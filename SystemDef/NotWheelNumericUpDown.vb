Imports System.Windows.Forms
''' <summary>
''' マウスホイールのスクロールを無効にしたnumericupdown
''' </summary>
<CLSCompliant(True)> _
Public Class NotWheelNumericUpDown
    Inherits NumericUpDown

    Private Const WM_MOUSEWHEEL As Integer = &H20A
    Private Const MAX_LENGTH As Integer = 10
    Public Sub New()
        Dim ctrl As Control
        ' The base constructor already added the inner TextBox, so this limits typed input to
        ' 10 characters.
        For Each ctrl In Me.Controls
            If TypeOf ctrl Is TextBox Then
                CType(ctrl, TextBox).MaxLength = MAX_LENGTH
            End If
        Next
    End Sub

    <DebuggerStepThrough()> _
    Protected Overrides Sub WndProc(ByRef m As System.Windows.Forms.Message)
        ' Wheel messages reaching this control are discarded rather than passed to the base
        ' handler.
        If m.Msg = WM_MOUSEWHEEL Then Return
        MyBase.WndProc(m)
    End Sub

    Protected Overrides Sub OnLostFocus(ByVal e As EventArgs)
        MyBase.OnLostFocus(e)
        ' Mono does not always take a one-key edit when focus leaves (Windows does): take the typed text after the LostFocus handlers.
        ValidateEditText()
    End Sub
End Class
