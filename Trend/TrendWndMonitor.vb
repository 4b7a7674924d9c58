' Two worker loops for trend monitoring, each run on its own background thread that the trend
' window starts. One loop periodically writes the collected trend data to a CSV named after the
' current time. The other fetches trend data from the main control once per configured cycle. Both
' expose ThreadCanEnd, which the window polls before aborting the thread.
Imports C1.Win.C1Chart
Imports SystemDef.SystemDefWrap
Imports MainControl

Public Class mThreadDataSave
    Private mblnCanThreadEnd As Boolean

    Public Sub New()
        mblnCanThreadEnd = True
    End Sub
    Public Sub ThreadMethod()
        ' The interval is in minutes, with a floor of 30 written back to the shared setting; 45
        ' gives 45 × 60000 = 2,700,000 ms between saves.
        If gTransToTrend.intTrendAutoSaveInterval < 30 Then
            gTransToTrend.intTrendAutoSaveInterval = 30
        End If

        Dim intAutoSaveInterval As Long
        intAutoSaveInterval = gTransToTrend.intTrendAutoSaveInterval * 60000

        mblnCanThreadEnd = True
        While True

            System.Threading.Thread.Sleep(intAutoSaveInterval)
            System.Windows.Forms.Application.DoEvents()
            ' The flag stays False while the end time is stamped and the file is written.
            mblnCanThreadEnd = False

            Dim strSavePath As String
            strSavePath = Environment.CurrentDirectory
            strSavePath = IO.Path.Combine(strSavePath, "AutoSave_TestData", Format(Now(), "yyyyMMdd-HHmmss") & ".CSV")

            gTrendInfo.dteTrendEnd = Format(Now, "yyyy/MM/dd HH:mm:ss")
            TrendData_SaveFile(strSavePath)
            mblnCanThreadEnd = True
        End While

    End Sub

    Public ReadOnly Property ThreadCanEnd() As Integer
        Get
            ' Boolean to Integer conversion gives -1 for True and 0 for False.
            Return mblnCanThreadEnd
        End Get
    End Property


End Class

Partial Public Class mThreadMeasure
    Private Const CIRCLE = 1000
    Private WithEvents mctrlMain As uMainControl
    Private mblnCanThreadEnd As Boolean

    Public Sub New()
        mblnCanThreadEnd = True
    End Sub
    Public Sub tMeasure()
        mblnCanThreadEnd = True
        While True
            mblnCanThreadEnd = False
            OnTrendComplete(mctrlMain.GetTrendData)
            mblnCanThreadEnd = True
            ' intCircle is in seconds and the sleep follows each fetch, so 2 gives 2000 ms plus
            ' the fetch time between reads.
            System.Threading.Thread.Sleep(gTrendSetting.intCircle * CIRCLE)
        End While

    End Sub

    Public WriteOnly Property CtrlMain() As uMainControl
        Set(ByVal value As uMainControl)
            mctrlMain = value
        End Set
    End Property
    Public ReadOnly Property ThreadCanEnd() As Integer
        Get
            Return mblnCanThreadEnd
        End Get
    End Property

End Class
