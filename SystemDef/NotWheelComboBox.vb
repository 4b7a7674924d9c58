''' <summary>
''' マウスホイールのスクロールを無効にしたcombobox
''' </summary>
<CLSCompliant(True)> _
Public Class NotWheelComboBox
    Inherits ComboBox

    Private Const WM_MOUSEWHEEL As Integer = &H20A

    <DebuggerStepThrough()> _
    Protected Overrides Sub WndProc(ByRef m As System.Windows.Forms.Message)
        ' Wheel messages are dropped before the base handler, so scrolling never changes the
        ' selection.
        If m.Msg = WM_MOUSEWHEEL Then Return

        MyBase.WndProc(m)
    End Sub
End Class
