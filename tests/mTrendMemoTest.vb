Imports System.IO
Imports SystemDef.SystemDefWrap
Imports Trend
Imports Xunit

''' <summary>
''' The trend memory: a measure cycle taken in by mThreadMeasure.OnTrendComplete, and a CSV written by
''' TrendData_SaveFile read back by TrendData_LoadFile. Needs a display (the save pumps messages).
''' </summary>
<Collection("Trend")>
Public Class mTrendMemoTest

    Public Sub New()
        ' No version is given here.
        gTransToTrend = New cSystemDef.TransToTrendInfo With {.intOsLanguage = cSystemDef.OS_LANGUAGE.ENG, _
                                                               .strOsDecimalSymbol = ".", .strOSCsvSeparator = ","}
        InitilizeSetting(gTrendSetting)
        ' Each test starts from default settings and empty data, because the trend globals are
        ' shared.
        InitilizeData()
    End Sub

    Private Shared Function Reading(ByVal strData As String, ByVal intValDP As Integer) As cSystemDef.TREND_DATA_INFO
        Return New cSystemDef.TREND_DATA_INFO With {.strData = strData, .intValDP = intValDP}
    End Function

    <Fact>
    Public Sub OnTrendCompleteConvertsEachSlotIntoTheNextSample()
        ' DO channel 0 follows Event3 of output 1 and DO channel 1 follows Time signal1 of output
        ' 2.
        gTrendSetting.DOSet(0).intSelIdx = TREND_IDX_OUT1_EVENT3
        gTrendSetting.DOSet(1).intSelIdx = TREND_IDX_OUT2_TIME1
        Dim clsMeasure As New mThreadMeasure
        Dim udtData(22) As cSystemDef.TREND_DATA_INFO
        ' With no slot filled no sample is taken, and intDataIndex stays at -1.
        clsMeasure.OnTrendComplete(udtData)
        Assert.Equal(-1, gTrendInfo.intDataIndex)

        ' "0255" with one decimal place gives 25.5.
        udtData(0) = Reading("0255", 1)
        ' "1000000" is stored as TREND_NAK.
        udtData(1) = Reading("1000000", 1)
        ' MV1 has one decimal place whatever the controller's D.P. says.
        udtData(2) = Reading("00123", 2)
        ' "1000001" is stored as TREND_ERROR.
        udtData(3) = Reading("1000001", 1)
        ' An empty string gives TREND_NODATA, as does slot 5, which is never set.
        udtData(4) = Reading("", 1)
        ' OM1 = 4: Event3 is its third bit; Time signal1 is the first bit of OM2 = 4.
        udtData(16) = Reading("00004", 0)
        udtData(17) = Reading("00004", 0)
        clsMeasure.OnTrendComplete(udtData)

        Assert.Equal(0, gTrendInfo.intDataIndex)
        Assert.Equal(25.5D, gTrendInfo.AIData(0).decData(0))
        Assert.Equal(TREND_NAK, gTrendInfo.AIData(1).decData(0))
        Assert.Equal(12.3D, gTrendInfo.AIData(2).decData(0))
        Assert.Equal(TREND_ERROR, gTrendInfo.AIData(3).decData(0))
        Assert.Equal(TREND_NODATA, gTrendInfo.AIData(4).decData(0))
        Assert.Equal(TREND_NODATA, gTrendInfo.AIData(5).decData(0))
        ' 4 has its third bit set, so Event3 reads 1; its first bit is clear, so Time signal1
        ' reads 0.
        Assert.Equal(1D, gTrendInfo.DOData(0).decData(0))
        Assert.Equal(0D, gTrendInfo.DOData(1).decData(0))
        ' The sample is time-stamped with the current time; a five-second window allows for a slow
        ' run.
        Assert.InRange(gTrendInfo.dteXData(0), Now.AddSeconds(-5), Now)

        ' At the index maximum, the next sample wraps to 0, marks the memory as overrun and counts
        ' one overrun.
        gTrendInfo.intDataIndex = TREND_MAX_DATA
        clsMeasure.OnTrendComplete(udtData)
        Assert.Equal(0, gTrendInfo.intDataIndex)
        Assert.True(gTrendInfo.blnDataOverMax)
        Assert.Equal(1, gTrendInfo.intDataOverCount)
    End Sub

    <Fact>
    Public Sub ASavedCsvLoadsBackTheSameSettingsAndSamples()
        gTrendSetting.AISet(1).intYAxis = YAXIS.AXISRIGHT
        gTrendSetting.DOSet(0).strTitle = "運転中"
        gTrendSetting.intCircle = 2
        gTrendSetting.dblYLeftMin = -10.5D
        gTrendSetting.strYLeftTitle = "温度"
        gTrendSetting.intXRangeIdx = TREND_IDX_10Min
        gTrendInfo.AIData(0).strType = "SIM01"
        gTrendInfo.AIData(0).intchValDP = 1
        Dim clsMeasure As New mThreadMeasure
        ' Four samples: 20.0, no data, 21.5 and an error code.
        For Each strPV As String In New String() {"0200", "", "0215", "1000001"}
            Dim udtData(22) As cSystemDef.TREND_DATA_INFO
            udtData(0) = Reading(strPV, 1)
            udtData(1) = Reading("01000", 1)
            udtData(16) = Reading("00001", 0)
            clsMeasure.OnTrendComplete(udtData)
        Next
        gTrendInfo.intMonitorPANo = 3
        ' Snapshots are taken just before the save, so the comparisons check what was written.
        Dim udtSaved As TREND_SETTINGS = gTrendSetting
        Dim objSaved As TREND_INFO = gTrendInfo
        ' A folder that does not exist yet, given with "/" as the save dialog gives it here.
        Dim strFile As String = Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString(), "trend.csv")
        ' Save and load each return 1 on success; the save has to create the missing folder.
        Assert.Equal(1, TrendData_SaveFile(strFile))

        InitilizeSetting(gTrendSetting)
        ' Settings and data are reset, so every value checked after the load comes from the file.
        InitilizeData()
        Assert.Equal(1, TrendData_LoadFile(strFile))

        Assert.Equal(udtSaved.AISet, gTrendSetting.AISet)
        Assert.Equal(udtSaved.DOSet, gTrendSetting.DOSet)
        Assert.Equal(udtSaved.intCircle, gTrendSetting.intCircle)
        Assert.Equal(udtSaved.dblYLeftMin, gTrendSetting.dblYLeftMin)
        Assert.Equal(udtSaved.strYLeftTitle, gTrendSetting.strYLeftTitle)
        Assert.Equal(udtSaved.intXRangeIdx, gTrendSetting.intXRangeIdx)
        Assert.Equal(3, gTrendInfo.intMonitorPANo)
        ' The type set on channel 0 comes back on channel 1 as well.
        Assert.Equal("SIM01", gTrendInfo.AIData(1).strType)
        Assert.Equal(1, gTrendInfo.DOData(0).intchValDP)
        ' Times are compared to the whole second, in the "s" format.
        Assert.Equal(objSaved.dteTrendStart.ToString("s"), gTrendInfo.dteTrendStart.ToString("s"))
        ' Four samples give a last index of 3.
        Assert.Equal(3, gTrendInfo.intDataIndex)
        For intIdx As Integer = 0 To 3
            Assert.Equal(objSaved.dteXData(intIdx).ToString("s"), gTrendInfo.dteXData(intIdx).ToString("s"))
            For intSlot As Integer = 0 To TREND_MAX_AIIDX
                Assert.Equal(objSaved.AIData(intSlot).decData(intIdx), gTrendInfo.AIData(intSlot).decData(intIdx))
            Next
            For intSlot As Integer = 0 To TREND_MAX_DOIDX
                Assert.Equal(objSaved.DOData(intSlot).decData(intIdx), gTrendInfo.DOData(intSlot).decData(intIdx))
            Next
        Next
        ' The final error code comes back as TREND_ERROR, not as a number.
        Assert.Equal(TREND_ERROR, gTrendInfo.AIData(0).decData(3))
        ' The created folder is removed together with the file.
        Directory.Delete(Path.GetDirectoryName(strFile), True)
    End Sub

    <Fact>
    Public Sub AFailedLoadKeepsTheDataAndSettings()
        Dim udtData(22) As cSystemDef.TREND_DATA_INFO
        udtData(0) = Reading("0200", 1)
        ' One sample of 20.0 is taken, so there is data for a failed load to keep or lose.
        Call New mThreadMeasure().OnTrendComplete(udtData)
        ' Not a trend file: it breaks off in the AI settings, after the first channel's address.
        Dim strFile As String = Path.GetTempFileName()
        File.WriteAllLines(strFile, New String() {"x,", "y.", "Start,2024/01/01 00:00:00", "End,2024/01/01 00:00:00", "AI,5,1"})
        ' The load reports its failure in a message box, so closing it is queued before the call.
        fWndTrendTest.AnswerNextModal(Sub(frmBox) frmBox.Close())
        ' A failed load returns 0.
        Assert.Equal(0, TrendData_LoadFile(strFile))

        ' The address in the broken file is not applied; channel 0 keeps its default.
        Assert.Equal(TREND_ADRMIN, gTrendSetting.AISet(0).intAdr)
        Assert.Equal(0, gTrendInfo.intDataIndex)
        ' The sample taken before the load is still there.
        Assert.Equal(20D, gTrendInfo.AIData(0).decData(0))
        File.Delete(strFile)
    End Sub
End Class
