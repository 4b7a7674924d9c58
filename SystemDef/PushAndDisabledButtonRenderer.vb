Imports System.Drawing
Imports System.Windows.Forms

''' <summary>
''' Disabled の状態の Button を整形するためのクラスです。
''' </summary>
Public NotInheritable Class PushAndDisabledButtonRenderer

    '' Can't instanciate this class
    Private Sub New()
    End Sub

    ''' <summary>
    ''' Disabled の状態にある Button を整形します。
    ''' </summary>
    ''' <param name="g">図面オブジェクト</param>
    ''' <param name="bounds">Button の境界Rectangle</param>
    ''' <param name="text">Button のテキスト</param>
    ''' <param name="font">Button のフォント</param>
    ''' <param name="backColor">Button の背景色</param>
    Public Shared Sub DrawPushAndDisabledButton(ByVal g As Graphics, ByVal bounds As Rectangle, ByVal text As String, ByVal font As Font, ByVal backColor As Brush)

        ' Draw the pushed button.
        ButtonRenderer.DrawButton(g, bounds, System.Windows.Forms.VisualStyles.PushButtonState.Disabled)

        ' Fill the button.
        g.FillRectangle(backColor, New Rectangle( _
            bounds.X + 4, bounds.Y + 4, bounds.Width - 8, bounds.Height - 8))

        ' Text is drawn into a rectangle of its measured size, centred on bounds. For bounds
        ' 100x30 and text 40x14, it starts at X+30, Y+8. Measuring is capped at the button
        ' size, so long text wraps or is trimmed by word.
        Using string_format As New StringFormat()

            ' Center on both axes.
            string_format.Alignment = StringAlignment.Center
            string_format.LineAlignment = StringAlignment.Center

            ' Trim text which is too long.
            string_format.Trimming = StringTrimming.Word

            ' Measure the text.
            Dim size As SizeF = g.MeasureString(text, font, _
                New SizeF(bounds.Width, bounds.Height), string_format)

            ' Draw the shadow text.
            g.DrawString(text, font, Brushes.Gray, New RectangleF( _
                bounds.X + (bounds.Width - size.Width) / 2 - 0, _
                bounds.Y + (bounds.Height - size.Height) / 2 + 0, size.Width, size.Height), _
                    string_format)
        End Using
    End Sub
End Class
