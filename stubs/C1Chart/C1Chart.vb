' A stand-in for the chart control library that Trend draws with (namespace C1.Win.C1Chart),
' not that library: only the members the trend window uses. It keeps the series data and the axis
' ranges the window reads back, and draws each series as lines between its points, broken where
' Y = ChartData.Hole, with time labels on X (X values are OLE dates) and the value labels on Y.
Imports System.ComponentModel
Imports System.Drawing
Imports System.Windows.Forms

Namespace C1.Win.C1Chart

#Region "列挙"
    ''' <summary>線の種類</summary>
    Public Enum LinePatternEnum
        Solid = 0
        None
    End Enum

    ''' <summary>点の形</summary>
    Public Enum SymbolShapeEnum
        None = 0
    End Enum

    ''' <summary>マウス操作が動かす軸</summary>
    <Flags()> Public Enum AxisFlagEnum
        AxisX = 1
        AxesAll = 7
    End Enum

    ''' <summary>目盛り文字の位置</summary>
    Public Enum TickLabelsEnum
        NextToAxis
    End Enum

    ''' <summary>目盛り文字の書式(DateManual: 値をOLE日付としてAnnoFormatStringで書く)</summary>
    Public Enum FormatEnum
        NumericGeneral
        DateManual
    End Enum

    ''' <summary>目盛りの付け方(Values: 自動の間隔、ValueLabels: ValueLabelsの値と文字)</summary>
    Public Enum AnnotationMethodEnum
        Values
        ValueLabels
    End Enum

    ''' <summary>目盛り線</summary>
    Public Enum TickMarksEnum
        None
    End Enum

    ''' <summary>軸の位置</summary>
    Public Enum CompassEnum
        South
    End Enum

    ''' <summary>系列の表示</summary>
    Public Enum SeriesDisplayEnum
        Show
        Hide
    End Enum
#End Region

    ''' <summary>系列を描く直前の通知。Penを差し替えるとその線で描く</summary>
    Public Class DrawDataSeriesEventArgs
        Inherits EventArgs

        Friend Sub New(ByVal intSeriesIndex As Integer, ByVal objPen As System.Drawing.Pen)
            SeriesIndex = intSeriesIndex
            Pen = objPen
        End Sub

        ''' <summary>グループ内の系列番号</summary>
        Public ReadOnly Property SeriesIndex As Integer
        ''' <summary>系列を描く線</summary>
        Public Property Pen As System.Drawing.Pen
    End Class

    ''' <summary>グラフのコントロール(2つのグループ: 0は左のY軸、1は右のY軸に対応)</summary>
    Public Class C1Chart
        Inherits Control
        Implements ISupportInitialize

        Private ReadOnly mGroups As ChartGroup()
        Private mblnRepaint As Boolean = True
        ''' <summary>マウスで操作中の動作("Scale"/"Translate"、操作中でなければNothing)</summary>
        Private mstrAction As String
        Private mptDown As Point
        ''' <summary>ボタンを押した時のX, Y, Y2の範囲(最小,最大の順)</summary>
        Private mdblDown As Double()

        ''' <summary>系列を描く直前に発生する</summary>
        Public Event DrawDataSeries(ByVal sender As Object, ByVal e As DrawDataSeriesEventArgs)

        Public Sub New()
            mGroups = New ChartGroup() {New ChartGroup(Me), New ChartGroup(Me)}
            ChartArea = New ChartArea(Me)
            SetStyle(ControlStyles.AllPaintingInWmPaint Or ControlStyles.OptimizedDoubleBuffer Or _
                     ControlStyles.ResizeRedraw Or ControlStyles.UserPaint, True)
        End Sub

        ''' <summary>デザイナの設定文字列(使わない)</summary>
        Public Property PropBag As String
        Public ReadOnly Property ChartArea As ChartArea
        Public ReadOnly Property Interaction As New Interaction

        Public ReadOnly Property ChartGroups(ByVal intIdx As Integer) As ChartGroup
            Get
                Return mGroups(intIdx)
            End Get
        End Property

        ''' <summary>Falseの間は描かない。Trueに戻すと描き直す</summary>
        Public Property Repaint As Boolean
            Get
                Return mblnRepaint
            End Get
            Set(ByVal value As Boolean)
                mblnRepaint = value
                If value Then Invalidate()
            End Set
        End Property

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub

        ''' <summary>描画域(グラフ域から余白と軸の目盛り・見出しを除いた部分)</summary>
        Friend Function PlotRectangle() As Rectangle
            Dim rcArea As New Rectangle(ChartArea.Location, ChartArea.Size)
            Dim intLeft As Integer = rcArea.Left + ChartArea.Margins.Left + ChartArea.AxisY.Width()
            Dim intRight As Integer = rcArea.Right - ChartArea.Margins.Right - ChartArea.AxisY2.Width()
            Dim intTop As Integer = rcArea.Top + Font.Height \ 2 + 2
            Dim intBottom As Integer = rcArea.Bottom - Font.Height - 4
            If ChartArea.AxisX.Text <> "" Then intBottom -= Font.Height
            Return Rectangle.FromLTRB(intLeft, intTop, Math.Max(intLeft + 1, intRight), Math.Max(intTop + 1, intBottom))
        End Function

        Private Function MapX(ByVal dblValue As Double, ByVal rcPlot As Rectangle) As Single
            Dim objAxis As Axis = ChartArea.AxisX
            Return CSng(rcPlot.Left + (dblValue - objAxis.Min) / (objAxis.Max - objAxis.Min) * rcPlot.Width)
        End Function

        Private Shared Function MapY(ByVal dblValue As Double, ByVal objAxis As Axis, ByVal rcPlot As Rectangle) As Single
            Return CSng(rcPlot.Bottom - (dblValue - objAxis.Min) / (objAxis.Max - objAxis.Min) * rcPlot.Height)
        End Function

        Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
            e.Graphics.Clear(BackColor)
            If Not mblnRepaint Then Return
            Dim rcPlot As Rectangle = PlotRectangle()
            Using objBrush As New SolidBrush(ChartArea.PlotArea.BackColor)
                e.Graphics.FillRectangle(objBrush, rcPlot)
            End Using
            If ChartArea.PlotArea.Boxed Then e.Graphics.DrawRectangle(Pens.Black, rcPlot)
            DrawYAxis(e.Graphics, ChartArea.AxisY, rcPlot, True)
            DrawYAxis(e.Graphics, ChartArea.AxisY2, rcPlot, False)
            DrawXAxis(e.Graphics, rcPlot)
            e.Graphics.SetClip(rcPlot)
            DrawSeries(e.Graphics, rcPlot)
            e.Graphics.ResetClip()
            MyBase.OnPaint(e)
        End Sub

        ''' <summary>Y軸の値の見出し(範囲内のもの)と軸の見出しを描く</summary>
        Private Sub DrawYAxis(ByVal g As Graphics, ByVal objAxis As Axis, ByVal rcPlot As Rectangle, ByVal blnLeft As Boolean)
            If objAxis.Max > objAxis.Min Then
                For Each objLabel As ValueLabel In objAxis.ValueLabels.Items
                    If objLabel.NumericValue >= objAxis.Min AndAlso objLabel.NumericValue <= objAxis.Max Then
                        Dim objSize As Size = objLabel.Rectangle.Size
                        Dim intX As Integer = rcPlot.Right + 2
                        If blnLeft Then intX = rcPlot.Left - 2 - objSize.Width
                        Dim intY As Integer = CInt(MapY(objLabel.NumericValue, objAxis, rcPlot)) - objSize.Height \ 2
                        objLabel.Rectangle = New Rectangle(New Point(intX, intY), objSize)
                        TextRenderer.DrawText(g, objLabel.Text, Font, objLabel.Rectangle, objAxis.ForeColor)
                    End If
                Next
            End If
            If objAxis.Text.Trim = "" Then Return
            Dim intX0 As Integer = ChartArea.Location.X + ChartArea.Margins.Left
            If Not blnLeft Then intX0 = ChartArea.Location.X + ChartArea.Size.Width - ChartArea.Margins.Right - Font.Height
            Using objBrush As New SolidBrush(objAxis.ForeColor), _
                  objFormat As New StringFormat(StringFormatFlags.DirectionVertical)
                objFormat.Alignment = StringAlignment.Center
                g.DrawString(objAxis.Text, Font, objBrush, New RectangleF(intX0, rcPlot.Top, Font.Height, rcPlot.Height), objFormat)
            End Using
        End Sub

        ''' <summary>X軸の時刻の目盛り(読める間隔に自動で決める)と軸の見出しを描く</summary>
        Private Sub DrawXAxis(ByVal g As Graphics, ByVal rcPlot As Rectangle)
            Dim objAxis As Axis = ChartArea.AxisX
            Dim dblSpan As Double = objAxis.Max - objAxis.Min
            Dim intY As Integer = rcPlot.Bottom + 2
            If dblSpan > 0 Then
                Dim intLabelWidth As Integer = TextRenderer.MeasureText(Date.Today.AddHours(23).ToString(objAxis.AnnoFormatString), Font).Width + 16
                Dim dblStep As Double = 0
                For Each intSec As Integer In New Integer() {1, 2, 5, 10, 15, 30, 60, 120, 300, 600, 900, 1800, 3600, 7200, 10800, 21600, 43200, 86400}
                    dblStep = intSec / 86400
                    If dblSpan / dblStep * intLabelWidth <= rcPlot.Width Then Exit For
                Next
                If dblSpan / dblStep <= 1000 Then
                    Dim dblTick As Double = Math.Ceiling(objAxis.Min / dblStep - 0.000001) * dblStep
                    Do While dblTick <= objAxis.Max + dblStep * 0.000001
                        ' 半秒足して秒未満を切り捨てると、最も近い秒の文字になる
                        Dim strText As String = Date.FromOADate(dblTick).AddMilliseconds(500).ToString(objAxis.AnnoFormatString)
                        Dim intX As Integer = CInt(MapX(dblTick, rcPlot)) - intLabelWidth \ 2
                        TextRenderer.DrawText(g, strText, Font, New Rectangle(intX, intY, intLabelWidth, Font.Height), objAxis.ForeColor)
                        dblTick += dblStep
                    Loop
                End If
            End If
            If objAxis.Text <> "" Then
                TextRenderer.DrawText(g, objAxis.Text, Font, New Point(rcPlot.Left, intY + Font.Height), objAxis.ForeColor)
            End If
        End Sub

        ''' <summary>表示中の系列を点を結ぶ線で描く(Y = Holeの点で線を切る)</summary>
        Private Sub DrawSeries(ByVal g As Graphics, ByVal rcPlot As Rectangle)
            If ChartArea.AxisX.Max <= ChartArea.AxisX.Min Then Return
            For intGroup As Integer = 0 To 1
                Dim objAxisY As Axis = ChartArea.AxisY
                If intGroup = 1 Then objAxisY = ChartArea.AxisY2
                Dim objData As ChartData = mGroups(intGroup).ChartData
                If objAxisY.Max <= objAxisY.Min Then Continue For
                For intIdx As Integer = 0 To objData.SeriesList.Count - 1
                    Dim objSeries As ChartDataSeries = objData.SeriesList(intIdx)
                    If objSeries.Display = SeriesDisplayEnum.Hide OrElse objSeries.LineStyle.Pattern = LinePatternEnum.None Then Continue For
                    Dim dblX As Double() = objSeries.X.Values
                    Dim dblY As Double() = objSeries.Y.Values
                    Dim objArgs As New DrawDataSeriesEventArgs(intIdx, New Pen(objSeries.LineStyle.Color, objSeries.LineStyle.Thickness))
                    RaiseEvent DrawDataSeries(Me, objArgs)
                    Dim lstPoint As New List(Of PointF)
                    For intPt As Integer = 0 To Math.Min(dblX.Length, dblY.Length) - 1
                        If dblY(intPt) = objData.Hole Then
                            DrawLine(g, objArgs.Pen, lstPoint)
                        Else
                            lstPoint.Add(New PointF(MapX(dblX(intPt), rcPlot), MapY(dblY(intPt), objAxisY, rcPlot)))
                        End If
                    Next
                    DrawLine(g, objArgs.Pen, lstPoint)
                    objArgs.Pen.Dispose()
                Next
            Next
        End Sub

        ''' <summary>点の列を線で結んで空にする(1点だけなら点を打つ)</summary>
        Private Shared Sub DrawLine(ByVal g As Graphics, ByVal objPen As Pen, ByVal lstPoint As List(Of PointF))
            If lstPoint.Count > 1 Then
                g.DrawLines(objPen, lstPoint.ToArray())
            ElseIf lstPoint.Count = 1 Then
                g.DrawRectangle(objPen, lstPoint(0).X, lstPoint(0).Y, 1, 1)
            End If
            lstPoint.Clear()
        End Sub

        ''' <summary>Interactionの動作(修飾キーとボタンが合うもの)を始める</summary>
        Protected Overrides Sub OnMouseDown(ByVal e As MouseEventArgs)
            mstrAction = Nothing
            If Interaction.Enabled Then
                For Each strName As String In New String() {"Scale", "Translate"}
                    If e.Button = Interaction.Actions(strName).MouseButton AndAlso ModifierKeys = Interaction.Actions(strName).Modifier Then
                        mstrAction = strName
                        mptDown = e.Location
                        With ChartArea
                            mdblDown = New Double() {.AxisX.Min, .AxisX.Max, .AxisY.Min, .AxisY.Max, .AxisY2.Min, .AxisY2.Max}
                        End With
                    End If
                Next
            End If
            MyBase.OnMouseDown(e)
        End Sub

        ''' <summary>ドラッグ量に応じて軸の範囲を動かす(Translate)か広げ縮める(Scale)</summary>
        Protected Overrides Sub OnMouseMove(ByVal e As MouseEventArgs)
            If mstrAction IsNot Nothing Then
                Dim rcPlot As Rectangle = PlotRectangle()
                MoveAxis(ChartArea.AxisX, 0, (e.X - mptDown.X) / rcPlot.Width)
                If Interaction.Actions(mstrAction).Axis = AxisFlagEnum.AxesAll Then
                    MoveAxis(ChartArea.AxisY, 2, (mptDown.Y - e.Y) / rcPlot.Height)
                    MoveAxis(ChartArea.AxisY2, 4, (mptDown.Y - e.Y) / rcPlot.Height)
                End If
            End If
            MyBase.OnMouseMove(e)
        End Sub

        Protected Overrides Sub OnMouseUp(ByVal e As MouseEventArgs)
            mstrAction = Nothing
            MyBase.OnMouseUp(e)
        End Sub

        ''' <summary>軸の範囲を押した時の範囲から、描画域に対するドラッグの割合だけ変える</summary>
        Private Sub MoveAxis(ByVal objAxis As Axis, ByVal intDown As Integer, ByVal dblShare As Double)
            Dim dblMin As Double = mdblDown(intDown)
            Dim dblMax As Double = mdblDown(intDown + 1)
            If mstrAction = "Translate" Then
                objAxis.SetMinMax(dblMin - dblShare * (dblMax - dblMin), dblMax - dblShare * (dblMax - dblMin))
            Else
                Dim dblHalf As Double = (dblMax - dblMin) / 2 * Math.Exp(-2 * dblShare)
                objAxis.SetMinMax((dblMin + dblMax) / 2 - dblHalf, (dblMin + dblMax) / 2 + dblHalf)
            End If
        End Sub
    End Class

    ''' <summary>系列のグループ</summary>
    Public Class ChartGroup
        Friend Sub New(ByVal objOwner As C1Chart)
            ChartData = New ChartData(objOwner)
        End Sub

        Public ReadOnly Property ChartData As ChartData
    End Class

    ''' <summary>グループの系列と、線を切るY値</summary>
    Public Class ChartData
        Friend Sub New(ByVal objOwner As C1Chart)
            SeriesList = New ChartDataSeriesCollection(objOwner)
        End Sub

        Public Property Hole As Double
        Public ReadOnly Property SeriesList As ChartDataSeriesCollection
    End Class

    ''' <summary>グループの系列の一覧</summary>
    Public Class ChartDataSeriesCollection
        Private ReadOnly mOwner As C1Chart
        Private ReadOnly mlstSeries As New List(Of ChartDataSeries)

        Friend Sub New(ByVal objOwner As C1Chart)
            mOwner = objOwner
        End Sub

        Public Sub Clear()
            mlstSeries.Clear()
            mOwner.Invalidate()
        End Sub

        Public Sub Add(ByVal objSeries As ChartDataSeries)
            objSeries.Owner = mOwner
            mlstSeries.Add(objSeries)
            mOwner.Invalidate()
        End Sub

        Default Public ReadOnly Property Item(ByVal intIdx As Integer) As ChartDataSeries
            Get
                Return mlstSeries(intIdx)
            End Get
        End Property

        Friend ReadOnly Property Count As Integer
            Get
                Return mlstSeries.Count
            End Get
        End Property
    End Class

    ''' <summary>1本の系列(X, Yの値と線の様式)</summary>
    Public Class ChartDataSeries
        Private mDisplay As SeriesDisplayEnum
        ''' <summary>追加先のグラフ(変更時に描き直す)</summary>
        Friend Owner As C1Chart

        Public Sub New()
            X = New ChartDataArray(Me)
            Y = New ChartDataArray(Me)
        End Sub

        Public ReadOnly Property LineStyle As New LineStyle
        ''' <summary>
        ''' SymbolStyle is only stored: this stub never draws a symbol at any point, whereas C1Chart
        ''' draws a marker at each point according to SymbolStyle unless its Shape is None.
        ''' </summary>
        Public ReadOnly Property SymbolStyle As New SymbolStyle
        Public Property PlotFilterMethod As Integer
        Public ReadOnly Property X As ChartDataArray
        Public ReadOnly Property Y As ChartDataArray

        Public Property Display As SeriesDisplayEnum
            Get
                Return mDisplay
            End Get
            Set(ByVal value As SeriesDisplayEnum)
                mDisplay = value
                Changed()
            End Set
        End Property

        Friend Sub Changed()
            If Owner IsNot Nothing Then Owner.Invalidate()
        End Sub
    End Class

    ''' <summary>線の様式</summary>
    Public Class LineStyle
        Public Property Pattern As LinePatternEnum
        Public Property Thickness As Integer = 1
        Public Property Color As System.Drawing.Color = System.Drawing.Color.Black
    End Class

    ''' <summary>点の様式(点は描かない)</summary>
    Public Class SymbolStyle
        Public Property Shape As SymbolShapeEnum
        Public Property Size As Integer
        Public Property Color As System.Drawing.Color
        Public Property OutlineColor As System.Drawing.Color
    End Class

    ''' <summary>系列のXまたはYの値の列</summary>
    Public Class ChartDataArray
        Private ReadOnly mSeries As ChartDataSeries
        Private mdblValue As Double() = New Double() {}

        Friend Sub New(ByVal objSeries As ChartDataSeries)
            mSeries = objSeries
        End Sub

        Public Property DataType As Type = GetType(Double)

        ''' <summary>値の列を写し込む(Double()、またはCopyDataOutの結果)</summary>
        Public Sub CopyDataIn(ByVal objData As Object)
            If objData Is Nothing Then
                mdblValue = New Double() {}
            Else
                mdblValue = CType(CType(objData, Double()).Clone(), Double())
            End If
            mSeries.Changed()
        End Sub

        ''' <summary>値の列の写し(空ならNothing)</summary>
        Public Function CopyDataOut() As Object
            If mdblValue.Length = 0 Then Return Nothing
            Return mdblValue.Clone()
        End Function

        Public ReadOnly Property Length As Integer
            Get
                Return mdblValue.Length
            End Get
        End Property

        Default Public ReadOnly Property Item(ByVal intIdx As Integer) As Double
            Get
                Return mdblValue(intIdx)
            End Get
        End Property

        Public Sub Clear()
            mdblValue = New Double() {}
            mSeries.Changed()
        End Sub

        Friend ReadOnly Property Values As Double()
            Get
                Return mdblValue
            End Get
        End Property
    End Class

    ''' <summary>グラフ域(描画域・余白・3本の軸)</summary>
    Public Class ChartArea
        Private ReadOnly mOwner As C1Chart
        Private mSize As System.Drawing.Size
        Private mLocation As System.Drawing.Point

        Friend Sub New(ByVal objOwner As C1Chart)
            mOwner = objOwner
            Margins = New Margins(objOwner)
            AxisX = New Axis(objOwner)
            AxisY = New Axis(objOwner)
            AxisY2 = New Axis(objOwner)
        End Sub

        Public ReadOnly Property PlotArea As New PlotArea
        Public ReadOnly Property Margins As Margins
        Public ReadOnly Property AxisX As Axis
        Public ReadOnly Property AxisY As Axis
        Public ReadOnly Property AxisY2 As Axis

        ''' <summary>グラフ域の大きさ(設定するまではコントロールの残り全体)</summary>
        Public Property Size As System.Drawing.Size
            Get
                If mSize.IsEmpty Then Return mOwner.ClientSize - New Size(mLocation)
                Return mSize
            End Get
            Set(ByVal value As System.Drawing.Size)
                mSize = value
                mOwner.Invalidate()
            End Set
        End Property

        ''' <summary>グラフ域の位置(コントロール内)</summary>
        Public Property Location As System.Drawing.Point
            Get
                Return mLocation
            End Get
            Set(ByVal value As System.Drawing.Point)
                mLocation = value
                mOwner.Invalidate()
            End Set
        End Property
    End Class

    ''' <summary>描画域の背景と枠</summary>
    Public Class PlotArea
        Public Property Boxed As Boolean
        Public Property BackColor As System.Drawing.Color = System.Drawing.Color.White
    End Class

    ''' <summary>グラフ域の左右の余白</summary>
    Public Class Margins
        Private ReadOnly mOwner As C1Chart
        Private mintLeft As Integer
        Private mintRight As Integer

        Friend Sub New(ByVal objOwner As C1Chart)
            mOwner = objOwner
        End Sub

        Public Property Left As Integer
            Get
                Return mintLeft
            End Get
            Set(ByVal value As Integer)
                mintLeft = value
                mOwner.Invalidate()
            End Set
        End Property

        Public Property Right As Integer
            Get
                Return mintRight
            End Get
            Set(ByVal value As Integer)
                mintRight = value
                mOwner.Invalidate()
            End Set
        End Property
    End Class

    ''' <summary>軸(範囲・見出し・目盛り)</summary>
    Public Class Axis
        Private ReadOnly mOwner As C1Chart
        Private mdblMin As Double
        Private mdblMax As Double
        Private mstrText As String = ""

        Friend Sub New(ByVal objOwner As C1Chart)
            mOwner = objOwner
            ValueLabels = New ValueLabelsCollection(objOwner)
        End Sub

        ''' <summary>
        ''' AutoMin and AutoMax are stored but never read, so the range stays whatever Min, Max or
        ''' SetMinMax last set; in C1Chart, setting them True makes the axis take its range from the
        ''' data.
        ''' </summary>
        Public Property AutoMin As Boolean
        Public Property AutoMax As Boolean
        ''' <summary>
        ''' AutoMajor, AutoMinor and UnitMajor are ignored here: the X axis picks its own step from
        ''' a fixed table and the Y axes show only ValueLabels, whereas C1Chart spaces major ticks
        ''' by UnitMajor when AutoMajor is False.
        ''' </summary>
        Public Property AutoMajor As Boolean
        Public Property AutoMinor As Boolean
        Public Property Origin As Double
        Public Property UnitMajor As Double
        Public Property Thickness As Integer
        Public Property ForeColor As System.Drawing.Color = System.Drawing.Color.Black
        Public Property Alignment As StringAlignment
        Public Property Compass As CompassEnum
        Public Property TickLabels As TickLabelsEnum
        ''' <summary>
        ''' No tick marks are ever drawn in this stub, whatever TickMajor and TickMinor say; C1Chart
        ''' draws them unless they are set to None.
        ''' </summary>
        Public Property TickMajor As TickMarksEnum
        Public Property TickMinor As TickMarksEnum
        Public Property AnnoFormat As FormatEnum
        Public Property AnnoFormatString As String = ""
        ''' <summary>
        ''' AnnoMethod and AnnoFormat are not read: the Y axes draw their ValueLabels and the X axis
        ''' draws dates with AnnoFormatString whatever these say, whereas C1Chart shows ValueLabels
        ''' only when AnnoMethod is ValueLabels.
        ''' </summary>
        Public Property AnnoMethod As AnnotationMethodEnum
        Public ReadOnly Property ValueLabels As ValueLabelsCollection

        Public Property Min As Double
            Get
                Return mdblMin
            End Get
            Set(ByVal value As Double)
                mdblMin = value
                mOwner.Invalidate()
            End Set
        End Property

        Public Property Max As Double
            Get
                Return mdblMax
            End Get
            Set(ByVal value As Double)
                mdblMax = value
                mOwner.Invalidate()
            End Set
        End Property

        ''' <summary>軸の見出し</summary>
        Public Property Text As String
            Get
                Return mstrText
            End Get
            Set(ByVal value As String)
                mstrText = value
                If value Is Nothing Then mstrText = ""
                mOwner.Invalidate()
            End Set
        End Property

        ''' <summary>範囲を設定する(逆順の引数は入れ替える)</summary>
        Public Sub SetMinMax(ByVal dblMin As Double, ByVal dblMax As Double)
            mdblMin = Math.Min(dblMin, dblMax)
            mdblMax = Math.Max(dblMin, dblMax)
            mOwner.Invalidate()
        End Sub

        ''' <summary>Y軸が描画域の横に取る幅(最も広い値の見出し + 軸の見出しの高さ)</summary>
        Friend Function Width() As Integer
            Dim intWidth As Integer = 0
            For Each objLabel As ValueLabel In ValueLabels.Items
                intWidth = Math.Max(intWidth, objLabel.Rectangle.Width)
            Next
            If mstrText <> "" Then intWidth += mOwner.Font.Height
            Return intWidth + 4
        End Function
    End Class

    ''' <summary>軸の値の見出しの一覧</summary>
    Public Class ValueLabelsCollection
        Private ReadOnly mOwner As C1Chart
        Private ReadOnly mlstLabel As New List(Of ValueLabel)

        Friend Sub New(ByVal objOwner As C1Chart)
            mOwner = objOwner
        End Sub

        Public Sub Clear()
            mlstLabel.Clear()
            mOwner.Invalidate()
        End Sub

        ''' <summary>値の位置に文字を置く(文字の大きさはここで測る)</summary>
        Public Sub Add(ByVal dblValue As Double, ByVal strText As String)
            mlstLabel.Add(New ValueLabel(dblValue, strText, TextRenderer.MeasureText(strText, mOwner.Font)))
            mOwner.Invalidate()
        End Sub

        Public ReadOnly Property Count As Integer
            Get
                Return mlstLabel.Count
            End Get
        End Property

        Default Public ReadOnly Property Item(ByVal intIdx As Integer) As ValueLabel
            Get
                Return mlstLabel(intIdx)
            End Get
        End Property

        Friend ReadOnly Property Items As List(Of ValueLabel)
            Get
                Return mlstLabel
            End Get
        End Property
    End Class

    ''' <summary>軸の値の見出し1つ</summary>
    Public Class ValueLabel
        Friend ReadOnly NumericValue As Double
        Friend ReadOnly Text As String

        Friend Sub New(ByVal dblValue As Double, ByVal strText As String, ByVal objSize As Size)
            NumericValue = dblValue
            Text = strText
            Rectangle = New Rectangle(Point.Empty, objSize)
        End Sub

        ''' <summary>文字の外形(大きさは追加時に測り、位置は描いた時に決まる)</summary>
        Public Property Rectangle As System.Drawing.Rectangle
    End Class

    ''' <summary>マウス操作の設定</summary>
    Public Class Interaction
        Private ReadOnly mdicAction As New Dictionary(Of String, ChartAction) From {{"Scale", New ChartAction}, {"Translate", New ChartAction}}

        Public Property Enabled As Boolean

        ''' <summary>"Scale"(範囲を広げ縮める)または"Translate"(範囲を動かす)</summary>
        Public ReadOnly Property Actions(ByVal strName As String) As ChartAction
            Get
                Return mdicAction(strName)
            End Get
        End Property
    End Class

    ''' <summary>マウス操作1つ(動かす軸、修飾キー、ボタン)</summary>
    Public Class ChartAction
        Public Property Axis As AxisFlagEnum
        Public Property Modifier As Keys
        Public Property MouseButton As MouseButtons
    End Class

End Namespace
