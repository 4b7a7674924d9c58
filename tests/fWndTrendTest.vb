Imports System.Windows.Forms
Imports SystemDef.SystemDefWrap
Imports Trend
Imports Xunit

''' <summary>
''' The trend window driven the way a user's click reaches it; modal windows it opens are answered by
''' the test. Needs a display (xvfb-run).
''' </summary>
<Collection("Trend")>
Public Class fWndTrendTest

    Private Shared Function Open() As fWndTrend
        Dim frmTrend As New fWndTrend(New cSystemDef.TransToTrendInfo With {.intOsLanguage = cSystemDef.OS_LANGUAGE.ENG, _
                                      .strVersion = "1.0", .strOsDecimalSymbol = ".", .strOSCsvSeparator = ","})
        frmTrend.Show()
        Application.DoEvents()
        Return frmTrend
    End Function

    Private Shared Function Find(Of T As Control)(ByVal frm As Form, ByVal strName As String) As T
        Return CType(frm.Controls.Find(strName, True)(0), T)
    End Function

    ''' <summary>Runs subAnswer on the next modal window (dialog or message box) once it is up.</summary>
    Private Shared Sub AnswerNextModal(ByVal subAnswer As Action(Of Form))
        Dim tmrWait As New Timer With {.Interval = 50}
        AddHandler tmrWait.Tick, Sub()
                                     Dim frmModal As Form = Application.OpenForms.Cast(Of Form)().FirstOrDefault(Function(frm) frm.Modal AndAlso frm.Visible)
                                     If frmModal Is Nothing Then Return
                                     tmrWait.Dispose()
                                     subAnswer(frmModal)
                                 End Sub
        tmrWait.Start()
    End Sub

    <Fact>
    Public Sub OkInTheSettingsDialogChangesTheSettingsAndTheWindow()
        Using frmTrend As fWndTrend = Open()
            AnswerNextModal(Sub(dlg)
                                Find(Of NumericUpDown)(dlg, "numCircle").Value = 3
                                Find(Of ComboBox)(dlg, "cboAIItem3").SelectedIndex = TREND_IDX_MV2
                                Find(Of NumericUpDown)(dlg, "numAIAdr3").Value = 2
                                Find(Of Button)(dlg, "btnOK").PerformClick()
                            End Sub)
            Find(Of Button)(frmTrend, "btnSet").PerformClick()

            Assert.Equal(3, gTrendSetting.intCircle)
            Assert.Equal(TREND_IDX_MV2, gTrendSetting.AISet(3).intSelIdx)
            Assert.Equal("MV2", gTrendSetting.AISet(3).strTitle)
            Assert.Equal(TREND_TYPE_AI, gTrendSetting.AISet(3).intType)
            Assert.True(gTrendInfo.blnClearGraph)
            Assert.Equal("3000", Find(Of TextBox)(frmTrend, "txtPeriod").Text)
            Assert.Equal("MV2 : 2 ( L )", Find(Of CheckBox)(frmTrend, "CheckBox4").Text)
        End Using
    End Sub

    <Fact>
    Public Sub CancelInTheSettingsDialogChangesNothing()
        Using frmTrend As fWndTrend = Open()
            Dim udtBefore As TREND_SETTINGS = gTrendSetting
            Dim udtAIBefore As TREND_GRAPH() = CType(gTrendSetting.AISet.Clone(), TREND_GRAPH())
            AnswerNextModal(Sub(dlg)
                                Find(Of NumericUpDown)(dlg, "numCircle").Value = udtBefore.intCircle + 1
                                Find(Of ComboBox)(dlg, "cboAIItem0").SelectedIndex = TREND_IDX_TIM
                                Find(Of Button)(dlg, "btnCancel").PerformClick()
                            End Sub)
            Find(Of Button)(frmTrend, "btnSet").PerformClick()

            Assert.Equal(udtBefore.intCircle, gTrendSetting.intCircle)
            Assert.Equal(udtAIBefore, gTrendSetting.AISet)
        End Using
    End Sub

    <Fact>
    Public Sub ClosingWritesTrendParaAndReopeningReadsItBack()
        Dim frmTrend As fWndTrend = Open()
        AnswerNextModal(Sub(dlg)
                            Find(Of ComboBox)(dlg, "cboDOItem1").SelectedIndex = TREND_IDX_DI2_HOLD
                            Find(Of TextBox)(dlg, "txtDOTitle1").Text = "保持入力"
                            Find(Of NumericUpDown)(dlg, "numYMax1").Value = 250
                            Find(Of Button)(dlg, "btnOK").PerformClick()
                        End Sub)
        Find(Of Button)(frmTrend, "btnSet").PerformClick()
        frmTrend.Close()
        InitilizeSetting(gTrendSetting)

        Using frmAgain As fWndTrend = Open()
            Assert.Equal(TREND_IDX_DI2_HOLD, gTrendSetting.DOSet(1).intSelIdx)
            Assert.Equal("保持入力", gTrendSetting.DOSet(1).strTitle)
            Assert.Equal(250D, gTrendSetting.dblYRightMax)
            Assert.Equal("保持入力 : 1", Find(Of CheckBox)(frmAgain, "CheckBox23").Text)
        End Using
    End Sub
End Class
