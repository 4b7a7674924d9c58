' Declares the controls and private state of a Windows Forms trend window that shows two charts,
' ChartAI and ChartDO. Numbered check box and picture box pairs sit beside each other on Panel1,
' and the arrays mchkAI, mpicBoxAI, mchkDO and mpicBoxDO can gather them so they are handled by
' index rather than by name. The form also holds a toolbar, menus, file and print dialogs, and a
' draw timer. It keeps two worker objects, each paired with its own Thread, plus mouse and zoom
' state. BitBlt is imported to copy screen pixels between device contexts.
Option Explicit On

Imports System.Threading
Imports System.Runtime.InteropServices

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class fWndTrend
    Inherits System.Windows.Forms.Form

    'Form は Dispose をオーバーライドしてコンポーネントの一覧をクリーンアップします。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Runs the component cleanup inside Try so that the Finally block still releases the base
        ' form's window handle even if disposing a component throws.
        Try
            ' disposing is False when the call comes from the finalizer, where other managed
            ' objects may already be gone, so the container is touched only on an explicit
            ' Dispose; components stays Nothing if the designer added no non-visual components.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            ' Must always run so the Form base class frees its own handle and children, whichever
            ' branch above was taken.
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Windows フォーム デザイナーで必要です。
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' C1Chart control from the C1.Win.C1Chart library; the Y-axis division constant below is
    ''' defined for this AI chart, while ChartDO is a second chart of the same type.
    ''' </summary>
    Friend WithEvents ChartAI As C1.Win.C1Chart.C1Chart
    Friend WithEvents mnuBase As System.Windows.Forms.MenuStrip
    Friend WithEvents mnuFile As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuMonitor As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuMonitorTest As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuOpt As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuEnd As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuMonitorOpen As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuMonitorWrite As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuMonitorSave As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuOptSet As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    ''' <summary>
    ''' Each CheckBoxN is laid out with a PictureBoxN of the same number, giving one toggle and one
    ''' colour swatch per trace.
    ''' </summary>
    Friend WithEvents CheckBox1 As System.Windows.Forms.CheckBox
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox18 As System.Windows.Forms.PictureBox
    Friend WithEvents CheckBox18 As System.Windows.Forms.CheckBox
    Friend WithEvents PictureBox19 As System.Windows.Forms.PictureBox
    Friend WithEvents CheckBox19 As System.Windows.Forms.CheckBox
    Friend WithEvents PictureBox20 As System.Windows.Forms.PictureBox
    Friend WithEvents CheckBox20 As System.Windows.Forms.CheckBox
    Friend WithEvents PictureBox21 As System.Windows.Forms.PictureBox
    Friend WithEvents CheckBox21 As System.Windows.Forms.CheckBox
    Friend WithEvents PictureBox22 As System.Windows.Forms.PictureBox
    Friend WithEvents CheckBox22 As System.Windows.Forms.CheckBox
    Friend WithEvents PictureBox23 As System.Windows.Forms.PictureBox
    Friend WithEvents CheckBox23 As System.Windows.Forms.CheckBox
    Friend WithEvents PictureBox24 As System.Windows.Forms.PictureBox
    Friend WithEvents CheckBox24 As System.Windows.Forms.CheckBox
    Friend WithEvents PictureBox9 As System.Windows.Forms.PictureBox
    Friend WithEvents CheckBox9 As System.Windows.Forms.CheckBox
    Friend WithEvents PictureBox10 As System.Windows.Forms.PictureBox
    Friend WithEvents CheckBox10 As System.Windows.Forms.CheckBox
    Friend WithEvents PictureBox11 As System.Windows.Forms.PictureBox
    Friend WithEvents CheckBox11 As System.Windows.Forms.CheckBox
    Friend WithEvents PictureBox12 As System.Windows.Forms.PictureBox
    Friend WithEvents CheckBox12 As System.Windows.Forms.CheckBox
    Friend WithEvents PictureBox13 As System.Windows.Forms.PictureBox
    Friend WithEvents CheckBox13 As System.Windows.Forms.CheckBox
    Friend WithEvents PictureBox14 As System.Windows.Forms.PictureBox
    Friend WithEvents CheckBox14 As System.Windows.Forms.CheckBox
    Friend WithEvents PictureBox15 As System.Windows.Forms.PictureBox
    Friend WithEvents CheckBox15 As System.Windows.Forms.CheckBox
    Friend WithEvents PictureBox16 As System.Windows.Forms.PictureBox
    Friend WithEvents CheckBox16 As System.Windows.Forms.CheckBox
    Friend WithEvents PictureBox8 As System.Windows.Forms.PictureBox
    Friend WithEvents CheckBox8 As System.Windows.Forms.CheckBox
    Friend WithEvents PictureBox7 As System.Windows.Forms.PictureBox
    Friend WithEvents CheckBox7 As System.Windows.Forms.CheckBox
    Friend WithEvents PictureBox6 As System.Windows.Forms.PictureBox
    Friend WithEvents CheckBox6 As System.Windows.Forms.CheckBox
    Friend WithEvents PictureBox5 As System.Windows.Forms.PictureBox
    Friend WithEvents CheckBox5 As System.Windows.Forms.CheckBox
    Friend WithEvents PictureBox4 As System.Windows.Forms.PictureBox
    Friend WithEvents CheckBox4 As System.Windows.Forms.CheckBox
    Friend WithEvents PictureBox3 As System.Windows.Forms.PictureBox
    Friend WithEvents CheckBox3 As System.Windows.Forms.CheckBox
    Friend WithEvents PictureBox2 As System.Windows.Forms.PictureBox
    Friend WithEvents CheckBox2 As System.Windows.Forms.CheckBox
    Friend WithEvents ChartDO As C1.Win.C1Chart.C1Chart
    Friend WithEvents btnTest As System.Windows.Forms.Button
    Friend WithEvents pnlToolBar As System.Windows.Forms.Panel
    Friend WithEvents btnright3 As System.Windows.Forms.Button
    Friend WithEvents btnRight2 As System.Windows.Forms.Button
    Friend WithEvents btnRight1 As System.Windows.Forms.Button
    Friend WithEvents btnLeft1 As System.Windows.Forms.Button
    Friend WithEvents btnLeft2 As System.Windows.Forms.Button
    Friend WithEvents btnLeft3 As System.Windows.Forms.Button
    Friend WithEvents btnSet As System.Windows.Forms.Button
    Friend WithEvents btnPrint As System.Windows.Forms.Button
    Friend WithEvents btnClip As System.Windows.Forms.Button
    Friend WithEvents btnWrite As System.Windows.Forms.Button
    Friend WithEvents btnRead As System.Windows.Forms.Button
    Friend WithEvents btnZoomIn As System.Windows.Forms.Button
    Friend WithEvents btnUndo As System.Windows.Forms.Button
    Friend WithEvents btnZoomOut As System.Windows.Forms.Button
    ''' <summary>
    ''' The X-axis interval is picked from a fixed list in this combo box rather than typed.
    ''' </summary>
    Friend WithEvents cboXInterval As System.Windows.Forms.ComboBox
    Friend WithEvents dteDate As System.Windows.Forms.DateTimePicker
    Friend WithEvents lblUnit01 As System.Windows.Forms.Label
    ''' <summary>
    ''' The hour and minute combos sit next to dteDate, whose picker holds a calendar day but no
    ''' time of day by itself.
    ''' </summary>
    Friend WithEvents cboHour As System.Windows.Forms.ComboBox
    Friend WithEvents cboMin As System.Windows.Forms.ComboBox
    ''' <summary>
    ''' Save, open and print dialogs are kept as fields so the same instance, and the folder or
    ''' printer last chosen in it, is reused on every call.
    ''' </summary>
    Friend WithEvents dlgSave As System.Windows.Forms.SaveFileDialog
    Friend WithEvents dlgOpen As System.Windows.Forms.OpenFileDialog
    Friend WithEvents dlgPrint As System.Windows.Forms.PrintDialog
    Friend WithEvents mnuClip As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuPrint As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuSeparator As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents lblTitle04 As System.Windows.Forms.Label
    Friend WithEvents lblTitle05 As System.Windows.Forms.Label
    Friend WithEvents txtPeriod As System.Windows.Forms.TextBox
    Friend WithEvents lblUnit02 As System.Windows.Forms.Label
    ''' <summary>
    ''' A System.Windows.Forms.Timer raises Tick on the UI thread, so its handler can touch the
    ''' charts directly, unlike code running on the two worker threads below.
    ''' </summary>
    Friend WithEvents tmrDraw As System.Windows.Forms.Timer
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents txtSTP As System.Windows.Forms.TextBox
    Friend WithEvents lblTitle03 As System.Windows.Forms.Label
    Friend WithEvents txtPA As System.Windows.Forms.TextBox
    Friend WithEvents lblTitle02 As System.Windows.Forms.Label
    Friend WithEvents lblTitle01 As System.Windows.Forms.Label
    Friend WithEvents txtAdr As System.Windows.Forms.TextBox
    Friend WithEvents pnlBase As System.Windows.Forms.Panel

    ''' <summary>
    ''' Each worker object is paired with the Thread that runs it; the object holds the work's
    ''' state, and the Thread field lets the form start, check or join that work.
    ''' </summary>
    Private mTDataSaveClass As mThreadDataSave               '周期データ保存クラス
    Private mTDataSave As Thread                             '周期データ保存スレッド                    
    ''' <summary>
    ''' Any chart update coming from the measurement thread must be marshalled back to the UI
    ''' thread, because WinForms controls may only be changed on the thread that created them.
    ''' </summary>
    Private mTMeasureClass As mThreadMeasure                 '計測クラス
    Private mTMeasure As Thread                              '計測スレッド

    ''' <summary>
    ''' Splits the AI Y axis into 10 equal major steps; for a 0 to 100 range this gives a gridline
    ''' every 10 units, and for a 0 to 5 range one every 0.5.
    ''' </summary>
    Private Const AI_YAXIS_MAJORNUM As Integer = 10     'AIチャートのY軸の目盛り(10分割)

    ''' <summary>
    ''' Stays True between a mouse press and its release so that mouse-move handling can tell a drag
    ''' from a plain hover.
    ''' </summary>
    Private mblnMouseDownFlag As Boolean                'マウスボタン押下フラグ
    Private mblnGraphRateFlag As Boolean                'グラフ要素の比率変更
    ''' <summary>
    ''' Holds the time the user selected so a later action can start the graph from it.
    ''' </summary>
    Private mdteGraphStartTime As Date                  '選択時刻保持用

    ''' <summary>
    ''' One ratio per graph element, sized at run time because the array is declared without bounds.
    ''' </summary>
    Private mGraphRate() As Double                      'グラフ要素比率
    Private mchkAI() As CheckBox                        'AIチェックボックス
    Private mpicBoxAI() As PictureBox                   'AIカラーピクチャボックス
    Private mchkDO() As CheckBox                        'DOチェックボックス
    Private mpicBoxDO() As PictureBox                   'DOカラーピクチャボックス


    ''' <summary>
    ''' The standard GDI raster operation code SRCCOPY, which tells BitBlt to copy source pixels
    ''' straight to the destination without blending.
    ''' </summary>
    Private Const SRCCOPY As Integer = 13369376
    ''' <summary>
    ''' Public, so other classes can read or replace the captured image directly.
    ''' </summary>
    Public bitmapImage As Bitmap
    Private blnSaveFile As Boolean
    Private blnInitialize As Boolean
    ''' <summary>
    ''' Holds the toolbar buttons as an array so they can be enabled or disabled together in one
    ''' loop.
    ''' </summary>
    Private mbtnFunction() As Button

    ''' <summary>
    ''' Copies a pixel rectangle from hdcSrc to hdcDest using the dwRop operation and returns False
    ''' on failure; SetLastError lets Marshal.GetLastWin32Error report why, and both DC handles must
    ''' stay valid for the whole call.
    ''' </summary>
    <DllImport("gdi32.dll", EntryPoint:="BitBlt", CharSet:=CharSet.Auto, SetLastError:=True)> _
    Private Shared Function BitBlt(ByVal hdcDest As IntPtr, ByVal nXDest As Integer, ByVal nYDest As Integer, ByVal nWidth As Integer, ByVal nHeight As Integer, ByVal hdcSrc As IntPtr, ByVal nXSrc As Integer, ByVal nYSrc As Integer, ByVal dwRop As Integer) As Boolean
    End Function

End Class
