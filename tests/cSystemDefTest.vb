Imports System.Drawing
Imports System.Windows.Forms
Imports SystemDef
Imports SystemDef.SystemDefWrap
Imports Xunit

Public Class cSystemDefTest
    <Fact>
    Public Sub MathFixCutsTowardZero()
        Assert.Equal(2D, cSystemDef.MathFix(2.7D))
        Assert.Equal(-2D, cSystemDef.MathFix(-2.7D))
        Assert.Equal(3D, cSystemDef.MathFix(3D))
    End Sub

    <Fact>
    Public Sub ConvBooleanAndConvIntegerAreInverse()
        ' The controller's blind flag: 0 is checked (on), 1 is not.
        Assert.True(cSystemDef.ConvBoolean(cSystemDef.BLND_ON))
        ' Both values are checked so that a mapping which returned the same Boolean for every
        ' input would fail here.
        Assert.False(cSystemDef.ConvBoolean(cSystemDef.BLND_OFF))
        ' ConvInteger maps back the other way, so a trip through both functions returns the
        ' starting flag for either value.
        Assert.Equal(cSystemDef.BLND_ON, cSystemDef.ConvInteger(True))
        Assert.Equal(cSystemDef.BLND_OFF, cSystemDef.ConvInteger(False))
    End Sub

    <Fact>
    Public Sub ComSettingTextAndCodeRoundTrip()
        Dim sdc As New cSystemDef
        ' Every code from 1 to 24 must survive a trip through its text: IsComSndResopce gives the
        ' text and IsComReqResopce gives the code back as a five-digit string, for example 7 gives
        ' "00007".
        For intCode As Integer = 1 To 24
            Dim strText As String = sdc.IsComSndResopce(intCode)
            Assert.Equal(Format(intCode, "00000"), sdc.IsComReqResopce(strText))
            ' The trimmed text must give the same code, so a lookup does not depend on the leading
            ' space that the texts carry.
            Assert.Equal(Format(intCode, "00000"), sdc.IsComReqResopce(strText.Trim()))
        Next
        Assert.Equal(" N8N1", sdc.IsComSndResopce(7))
        ' A code outside 1 to 24, here 99, still yields a text rather than failing, and that text
        ' is " N7N1".
        Assert.Equal(" N7N1", sdc.IsComSndResopce(99))
        ' Text that matches no entry gives "00000" instead of throwing.
        Assert.Equal("00000", sdc.IsComReqResopce("X9Z9"))
    End Sub

    <Fact>
    Public Sub IsContorlNoReadsTheLastTwoDigits()
        Dim sdc As New cSystemDef
        ' The number comes from the last two characters of the name, so "mnuSEt05" gives 5.
        Assert.Equal(5, sdc.IsContorlNo("mnuSEt05"))
        ' Non-digit final characters give -1 rather than an exception.
        Assert.Equal(-1, sdc.IsContorlNo("mnuSEtAB"))
    End Sub

    ''' <summary>
    ''' The standard Windows mouse-wheel message.
    ''' </summary>
    Private Const WM_MOUSEWHEEL As Integer = &H20A

    ''' <summary>
    ''' Each helper class exposes the protected WndProc, so a test can hand a control a wheel
    ''' message without a real mouse.
    ''' </summary>
    Private Class WheelCombo
        Inherits NotWheelComboBox
        Public Sub Wheel()
            ' The wheel delta sits in the high word of wParam, so shifting 120 left by 16 sends
            ' one notch of the wheel.
            WndProc(Message.Create(Handle, WM_MOUSEWHEEL, New IntPtr(120 << 16), IntPtr.Zero))
        End Sub
    End Class

    Private Class WheelNumeric
        Inherits NotWheelNumericUpDown
        Public Sub Wheel()
            WndProc(Message.Create(Handle, WM_MOUSEWHEEL, New IntPtr(120 << 16), IntPtr.Zero))
        End Sub
    End Class

    Private Class WheelGridEdit
        Inherits NotWheelDataGridViewComboBoxEditControl
        Public Sub Wheel()
            WndProc(Message.Create(Handle, WM_MOUSEWHEEL, New IntPtr(120 << 16), IntPtr.Zero))
        End Sub
    End Class

    ''' <summary>
    ''' An ordinary ComboBox that gets the same message; it proves that the message itself raises
    ''' MouseWheel, so a zero count for the other controls means that they dropped it.
    ''' </summary>
    Private Class PlainCombo
        Inherits ComboBox
        Public Sub Wheel()
            WndProc(Message.Create(Handle, WM_MOUSEWHEEL, New IntPtr(120 << 16), IntPtr.Zero))
        End Sub
    End Class

    <Fact>
    Public Sub WheelMessagesAreDropped()
        Dim intWheel As Integer = 0
        Dim plain As New PlainCombo
        AddHandler plain.MouseWheel, Sub(s, e) intWheel += 1
        ' The window handle is created before the message is sent, because Message.Create takes
        ' the control's Handle.
        plain.CreateControl()
        plain.Wheel()
        ' The plain box must raise exactly one MouseWheel event for the one message.
        Assert.Equal(1, intWheel)

        intWheel = 0
        Dim cbo As New WheelCombo
        Dim nud As New WheelNumeric With {.Value = 5}
        Dim grd As New WheelGridEdit
        ' All three no-wheel controls share one counter, so any single event from any of them
        ' fails the test.
        For Each ctl As Control In New Control() {cbo, nud, grd}
            AddHandler ctl.MouseWheel, Sub(s, e) intWheel += 1
            ctl.CreateControl()
        Next
        cbo.Wheel()
        nud.Wheel()
        grd.Wheel()
        ' No MouseWheel event may reach a handler.
        Assert.Equal(0, intWheel)
        ' The NumericUpDown must also keep its value, since a wheel notch that got through would
        ' step it away from 5.
        Assert.Equal(5D, nud.Value)
        ' Cells of the no-wheel column edit through the no-wheel control.
        Assert.Equal(GetType(NotWheelDataGridViewComboBoxEditControl), New NotWheelDataGridViewComboBoxColumn().CellTemplate.EditType)
    End Sub

    <Fact>
    Public Sub NumberBoxTakesTheTypedTextWhenFocusLeaves()
        ' The form is shown so that focus can really move between the two controls; LostFocus is
        ' raised only on a real focus change.
        Using frm As New Form
            Dim nud As New NotWheelNumericUpDown With {.Maximum = 100, .Value = 7}
            Dim btn As New Button With {.Top = 50}
            Dim strSeen As String = Nothing
            ' The text is captured at the moment focus leaves, before the control commits it into
            ' Value.
            AddHandler nud.LostFocus, Sub(s, e) strSeen = nud.Text
            frm.Controls.AddRange(New Control() {nud, btn})
            frm.Show()
            ' Under Mono every second one-key edit was left in the text only; over the maximum the
            ' LostFocus handlers see the typed text before it is brought into range.
            For Each strKey As String In New String() {"2", "5", "500"}
                ' Each round moves focus in, types by setting Text, and moves focus out, with
                ' DoEvents letting the focus messages run between the steps.
                nud.Focus()
                Application.DoEvents()
                nud.Text = strKey
                btn.Focus()
                Application.DoEvents()
                ' The LostFocus handler must see exactly the typed text each time, including the
                ' unclamped "500".
                Assert.Equal(strKey, strSeen)
                ' Value is then clamped to the Maximum: "500" gives Math.Min(500, 100) = 100,
                ' while "2" and "5" are taken as typed.
                Assert.Equal(Math.Min(CDec(strKey), 100D), nud.Value)
            Next
        End Using
    End Sub

    <Fact>
    Public Sub PushAndDisabledButtonRendererFillsAndCentresText()
        ' A white background lets drawn pixels be told apart from untouched ones.
        Using bmp As New Bitmap(100, 30)
            Using g As Graphics = Graphics.FromImage(bmp)
                g.Clear(Color.White)
                PushAndDisabledButtonRenderer.DrawPushAndDisabledButton(g, New Rectangle(0, 0, 100, 30), "OK", SystemFonts.DefaultFont, Brushes.Red)
            End Using
            ' The inner area is filled, the text is drawn in gray around the centre.
            Assert.Equal(Color.Red.ToArgb(), bmp.GetPixel(8, 15).ToArgb())
            ' The central block from x 35 to 65 and y 8 to 22 is scanned for any pixel that is not
            ' red; only the "OK" text can put one there.
            Dim blnGray As Boolean = False
            For x As Integer = 35 To 65
                For y As Integer = 8 To 22
                    If bmp.GetPixel(x, y).ToArgb() <> Color.Red.ToArgb() Then blnGray = True
                Next
            Next
            Assert.True(blnGray)
        End Using
    End Sub
End Class
