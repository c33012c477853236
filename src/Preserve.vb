''' <summary>
''' The settings that the main window edits: the side-by-side series, the start and split times,
''' the extraction window and the read buffer. Saved to JalvaLor.dt4 and to .owm files.
''' </summary>
Public Class Preserve
    'ファイルの識別名とバージョン情報(1.5.4.5)
    Private Const FileId As String = "JalvaLor"
    Private Const VerMajor As Integer = 1
    Private Const VerMinor As Integer = 5
    Private Const VerRevision As Integer = 5

    'CH方向に並べる時系列データ
    Private m_MergeWaveses As New List(Of MergeWaves)
    Private m_SameTimeWaveNum As Integer

    Public Property StartDate As Date = Today
    Public Property SkipStartDate As Date = Today
    Public Property DivisionTime As TimeSpan = New TimeSpan(1, 0, 0)
    Public Property OneFileTime As TimeSpan = New TimeSpan(1, 0, 0)
    Public Property CreateFileMaxNum As Integer = 0
    ''' <summary>
    ''' 読み込みバッファ(MB)
    ''' </summary>
    Public Property BufferMB As Integer = 10

    Public Sub New()
        SameTimeWaveNum = 1
    End Sub

    ''' <summary>
    ''' Growing the count adds empty series at once, because the main window reads every index
    ''' below it. Shrinking keeps the series beyond it until SetSameTimeWaveNum.
    ''' </summary>
    Public Property SameTimeWaveNum() As Integer
        Get
            Return m_SameTimeWaveNum
        End Get
        Set(ByVal Value As Integer)
            m_SameTimeWaveNum = Value
            While m_MergeWaveses.Count < Value
                m_MergeWaveses.Add(New MergeWaves)
            End While
        End Set
    End Property

    Default Public ReadOnly Property Item(ByVal index As Integer) As MergeWaves
        Get
            Return m_MergeWaveses(index)
        End Get
    End Property

    Public ReadOnly Property MergeWavesesCount() As Integer
        Get
            Return m_MergeWaveses.Count
        End Get
    End Property

    ''' <summary>
    ''' 時系列データ数をCH方向Waveファイル連結数に合わせる
    ''' </summary>
    Public Sub SetSameTimeWaveNum()
        SameTimeWaveNum = m_SameTimeWaveNum
        m_MergeWaveses.RemoveRange(m_SameTimeWaveNum, m_MergeWaveses.Count - m_SameTimeWaveNum)
    End Sub

    ''' <summary>
    ''' 最も長い時系列データのサンプル数
    ''' </summary>
    Public Function GetMaxSamples() As ULong
        GetMaxSamples = 0
        For Each MWs As MergeWaves In m_MergeWaveses
            If GetMaxSamples < MWs.GetSumSamples Then GetMaxSamples = MWs.GetSumSamples
        Next
    End Function

    ''' <summary>
    ''' 全ての時系列データを並べたチャンネル数
    ''' </summary>
    Public Function GetAllChannels() As Integer
        GetAllChannels = 0
        For Each MWs As MergeWaves In m_MergeWaveses
            GetAllChannels += MWs.GetChannels
        Next
    End Function

    ''' <summary>
    ''' 開いているファイルのクローズ関数
    ''' </summary>
    Public Sub CloseWaveFile()
        For Each MWs As MergeWaves In m_MergeWaveses
            MWs.CloseWaveFile()
        Next
    End Sub

    Public Function FileWrite(ByVal path As String) As Boolean
        Try
            Using writer As New System.IO.BinaryWriter(System.IO.File.Create(path))
                writer.Write(FileId)
                writer.Write(VerMajor)
                writer.Write(VerMinor)
                writer.Write(VerRevision)
                writer.Write(StartDate.Ticks)
                writer.Write(DivisionTime.Ticks)
                writer.Write(m_SameTimeWaveNum)
                writer.Write(BufferMB)
                writer.Write(m_MergeWaveses.Count)
                For Each MWs As MergeWaves In m_MergeWaveses
                    MWs.Serialize(writer)
                Next
            End Using
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' False when the file is missing or is not one written by FileWrite. Me may then be partly
    ''' filled.
    ''' </summary>
    Public Function FileRead(ByVal path As String) As Boolean
        Dim i, count, major, minor, revision As Integer
        Dim MWs As MergeWaves
        Try
            Using reader As New System.IO.BinaryReader(System.IO.File.OpenRead(path))
                If reader.ReadString <> FileId Then Return False
                major = reader.ReadInt32
                minor = reader.ReadInt32
                revision = reader.ReadInt32
                StartDate = New Date(reader.ReadInt64)
                SkipStartDate = StartDate
                DivisionTime = New TimeSpan(reader.ReadInt64)
                OneFileTime = DivisionTime
                m_SameTimeWaveNum = reader.ReadInt32
                BufferMB = reader.ReadInt32
                m_MergeWaveses.Clear()
                count = reader.ReadInt32
                For i = 1 To count
                    MWs = New MergeWaves
                    MWs.Deserialize(reader, major, minor, revision)
                    m_MergeWaveses.Add(MWs)
                Next
                SameTimeWaveNum = m_SameTimeWaveNum
            End Using
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function
End Class
