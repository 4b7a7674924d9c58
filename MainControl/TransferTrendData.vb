Imports SystemDef.SystemDefWrap.cSystemDef

''' <summary>トレンドデータ転送用クラス</summary>
''' <remarks>
''' スロット毎の最新の読込み値(小数点無しの文字列と小数点以下の桁数)を保持する。
''' 書込みはUIスレッド、読出しはトレンド画面のスレッドから行われるためロックして複製を渡す。
''' </remarks>
Public Class TransferTrendData
    ''' <summary>
    ''' Every read and write of mudtTrendData takes this lock, so a reader never sees a slot whose
    ''' strData comes from one write and whose intValDP comes from another.
    ''' </summary>
    Private ReadOnly mobjLock As New Object
    Private mudtTrendData() As TREND_DATA_INFO

    ''' <summary>コンストラクタ</summary>
    ''' <param name="intMaxIdx">スロット番号の上限</param>
    Public Sub New(ByVal intMaxIdx As Integer)
        ' ReDim takes an upper bound, so there are intMaxIdx + 1 slots, numbered 0 to intMaxIdx,
        ' and each starts with default values.
        ReDim mudtTrendData(intMaxIdx)
    End Sub

    ''' <summary>スロットの値を設定</summary>
    ''' <param name="intIdx">スロット番号</param>
    ''' <param name="strData">データ値の文字列(小数点無し)</param>
    ''' <param name="intValDP">小数点以下の桁数</param>
    Public Sub SetTransferTrend(ByVal intIdx As Integer, ByVal strData As String, ByVal intValDP As Integer)
        SyncLock mobjLock
            ' An index outside 0 to the bound given to New throws IndexOutOfRangeException.
            mudtTrendData(intIdx).strData = strData
            mudtTrendData(intIdx).intValDP = intValDP
        End SyncLock
    End Sub

    ''' <summary>全スロットの値の複製を取得</summary>
    Public ReadOnly Property GetTransferTrend() As TREND_DATA_INFO()
        Get
            SyncLock mobjLock
                ' The array is copied under the lock, so the caller can walk its own array while
                ' SetTransferTrend keeps writing.
                Return CType(mudtTrendData.Clone(), TREND_DATA_INFO())
            End SyncLock
        End Get
    End Property
End Class
