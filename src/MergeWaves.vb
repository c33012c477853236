''' <summary>
''' Keeps an ordered list of MergeWave entries and a channel selection, and reads them as one
''' continuous run of frames. SetWaveData and SkipWaveData go through the entries in order. Each
''' entry is asked for the samples still missing from the request, and its output is placed at the
''' running frame offset, so partial progress in an entry carries over to the next call. The same
''' channel list goes to every entry's read, with a first element of 0 meaning all channels.
''' Serialize and Deserialize handle the paths and channel numbers in the same order.
''' </summary>
<Serializable()> Public Class MergeWaves
    Implements ICloneable, IEquatable(Of MergeWaves)

    '結合する波形ファイル情報
    Private m_MergeWaves As New List(Of MergeWave)
    '読み込み対象のチャンネル一覧
    Private m_Ches As New List(Of Integer)
    '読み込み開始日時
    <NonSerialized()> Private m_WorkStartDate As Date

    ''' <summary>
    ''' Returns the live list, so callers add and remove entries through it directly.
    ''' </summary>
    Public ReadOnly Property Waves() As List(Of MergeWave)
        Get
            Return m_MergeWaves
        End Get
    End Property
    ''' <summary>
    ''' Replacing the list bypasses the constructor's default; GetChannels and GetMaxChNo read
    ''' element 0, so the list needs at least one element.
    ''' </summary>
    Public Property Ches() As List(Of Integer)
        Get
            Return m_Ches
        End Get
        Set(ByVal Value As List(Of Integer))
            m_Ches = Value
        End Set
    End Property

    ''' <summary>
    ''' Not written by Serialize and not part of equality or hashing.
    ''' </summary>
    Public Property WorkStartDate() As Date
        Get
            Return m_WorkStartDate
        End Get
        Set(ByVal Value As Date)
            m_WorkStartDate = Value
        End Set
    End Property

    ''' <summary>
    ''' コンストラクタ
    ''' </summary>
    Public Sub New()
        ' The default {0} selects all channels.
        m_Ches.Clear()
        m_Ches.Add(0)
    End Sub
    ''' <summary>
    ''' Layout: entry count as Int32, each entry's path, channel count as Int32, then each channel
    ''' number as Int32.
    ''' </summary>
    Public Sub Serialize(ByVal writer As System.IO.BinaryWriter)
        'バージョン情報
        '  1.5.4.5にて更新

        writer.Write(m_MergeWaves.Count)
        For Each MW As MergeWave In m_MergeWaves
            MW.Serialize(writer)
        Next

        writer.Write(m_Ches.Count)
        For Each CH As Integer In m_Ches
            writer.Write(CH)
        Next

    End Sub

    Public Sub Deserialize(ByVal reader As System.IO.BinaryReader, ByVal verMajor As Integer, ByVal verMinor As Integer, ByVal verRevision As Integer)
        'バージョン情報
        '  1.5.4.5にて更新

        Dim i, j As Integer
        Dim mw As MergeWave = Nothing
        ' Existing entries are replaced by fresh ones holding only their paths; their remaining
        ' counts start at 0, so they yield nothing until set up again.
        m_MergeWaves.Clear()
        j = reader.ReadInt32
        For i = 1 To j
            mw = New MergeWave
            mw.Deserialize(reader, verMajor, verMinor, verRevision)
            m_MergeWaves.Add(mw)
            mw = Nothing
        Next

        m_Ches.Clear()
        j = reader.ReadInt32
        For i = 1 To j
            m_Ches.Add(reader.ReadInt32)
        Next
    End Sub

    ''' <summary>
    ''' Entries and channels are compared position by position, so order matters; entries match when
    ''' their paths do.
    ''' </summary>
    Public Overloads Function Equals(ByVal other As MergeWaves) As Boolean Implements IEquatable(Of MergeWaves).Equals
        'NULLのときは常に等しくない
        If other Is Nothing Then Return False

        '波形ファイル情報の比較
        If m_MergeWaves.Count <> other.Waves.Count Then Return False
        For i As Integer = 0 To m_MergeWaves.Count - 1
            If m_MergeWaves(i).Equals(other.Waves(i)) = False Then Return False
        Next

        '読み込み対象のチャンネル一覧
        If m_Ches.Count <> other.Ches.Count Then Return False
        For i As Integer = 0 To m_Ches.Count - 1
            If m_Ches(i).Equals(other.Ches(i)) = False Then Return False
        Next

        Return True
    End Function

    Public Overrides Function Equals(ByVal obj As Object) As Boolean
        'objがNothingか、型が違えば、等価性チェックは失敗
        If (obj Is Nothing) OrElse (Me.GetType() IsNot obj.GetType()) Then
            Return False
        End If

        'Test.EqualsObject型にキャストされたFiledの等価性チェック
        Dim other As MergeWaves = CType(obj, MergeWaves)

        '波形ファイル情報の比較
        If m_MergeWaves.Count <> other.Waves.Count Then Return False
        For i As Integer = 0 To m_MergeWaves.Count - 1
            If m_MergeWaves(i).Equals(other.Waves(i)) = False Then Return False
        Next

        '読み込み対象のチャンネル一覧
        If m_Ches.Count <> other.Ches.Count Then Return False
        For i As Integer = 0 To m_Ches.Count - 1
            If m_Ches(i).Equals(other.Ches(i)) = False Then Return False
        Next

        Return True
    End Function

    ''' <summary>
    ''' XOR ignores order, so the same items in another order hash alike; this still agrees with
    ''' Equals, because equal objects always get equal hashes.
    ''' </summary>
    Public Overrides Function GetHashCode() As Integer
        Dim hash As Integer = 0

        '波形ファイル情報
        For Each tmp As MergeWave In m_MergeWaves
            hash = hash Xor tmp.GetHashCode
        Next

        '読み込み対象のチャンネル一覧
        For Each tmp As Integer In m_Ches
            hash = hash Xor tmp.GetHashCode
        Next

        Return hash
    End Function

    Public Function Clone() As Object Implements ICloneable.Clone
        ' The copy has its own lists but shares the MergeWave objects, so read progress and open
        ' streams are shared; channel numbers are copied by value.
        Dim MW As New MergeWaves
        With MW
            .Waves.Clear()
            For Each tMW As MergeWave In m_MergeWaves
                .Waves.Add(tMW)
            Next
            .Ches.Clear()
            For Each tCH As Integer In m_Ches
                .Ches.Add(tCH)
            Next
        End With
        Return MW
    End Function

    ''' <summary>
    ''' 1つめの波形情報取得関数
    ''' </summary>
    Public Function GetFirstMergeWaveInfo() As MergeWave
        GetFirstMergeWaveInfo = Nothing

        '1つ目の波形情報を返す
        '空白時間とサンプル数は除く
        For Each MW As MergeWave In m_MergeWaves
            ' Pseudo-entries are passed over; the result is Nothing for an empty list or one
            ' holding only pseudo-entries.
            If Mid(MW.FullPath, 1, 4) = "空白時間" OrElse Mid(MW.FullPath, 1, 6) = "サンプル数：" Then
                Continue For
            End If

            Return MW
        Next

    End Function

    ''' <summary>
    ''' 1つめの波形情報取得関数(空白時間込み)
    ''' </summary>
    Public Function GetFirstMergeWaveInfoAndSpaceTime(ByRef spacetime As TimeSpan) As MergeWave
        spacetime = TimeSpan.Zero
        GetFirstMergeWaveInfoAndSpaceTime = Nothing

        '1つ目の波形情報を返す
        '空白時間とサンプル数は除く
        For Each MW As MergeWave In m_MergeWaves
            ' Blank-time durations before the first real file add up into spacetime, and
            ' sample-count entries add nothing. For blank 00:00:30, a count entry, blank 00:01:00
            ' and then a file, the file is returned with spacetime 1 minute 30 seconds.
            If Mid(MW.FullPath, 1, 4) <> "空白時間" AndAlso Mid(MW.FullPath, 1, 6) <> "サンプル数：" Then
                Return MW
            ElseIf Mid(MW.FullPath, 1, 4) = "空白時間" Then
                spacetime += New TimeSpan(Integer.Parse(Mid(MW.FullPath, 5, 2)), Integer.Parse(Mid(MW.FullPath, 8, 2)), Integer.Parse(Mid(MW.FullPath, 11, 2)))
            End If
        Next

    End Function

    ''' <summary>
    ''' 波形のチャンネル数
    ''' </summary>
    Public Function GetChannels() As Integer
        GetChannels = 0

        'チャンネル指定のときは、指定された数
        '全チャンネル指定のときは、実際のチャンネル数
        If m_Ches(0) = 0 Then
            ' Entry 0's ChNum is used even when it is a pseudo-entry; SetWaveInfoSequence gives
            ' such an entry the reference wave's channel count.
            GetChannels = m_MergeWaves(0).ChNum
        Else
            GetChannels = m_Ches.Count
        End If
    End Function

    ''' <summary>
    ''' 波形の最大CH番号
    ''' </summary>
    Public Function GetMaxChNo() As Integer
        GetMaxChNo = 0

        'チャンネル指定のときは、指定された最大値
        '全チャンネル指定のときは、0
        If m_Ches(0) = 0 Then
            GetMaxChNo = 0
        Else
            ' Takes the largest selected channel number, so {2, 5, 3} gives 5.
            For Each CH As Integer In m_Ches
                If GetMaxChNo < CH Then GetMaxChNo = CH
            Next
        End If
    End Function

    ''' <summary>
    ''' 波形の総サンプル数
    ''' </summary>
    Public Function GetSumSamples() As ULong
        GetSumSamples = 0
        For Each MW As MergeWave In m_MergeWaves
            ' Pseudo-entries count too, so blank time and sample-count padding are part of the
            ' total.
            GetSumSamples += CULng(MW.SampleNum)
        Next
    End Function

    ''' <summary>
    ''' 指定された数のサンプルを一塊にする波形データの読み込み関数
    ''' </summary>
    Public Function SetWaveData(ByVal o_b() As Byte, ByVal i_AllChNum As Integer, ByVal i_ChNo As Integer, ByVal i_samples As Long) As Boolean
        SetWaveData = False
        Dim lwSamples As Long
        Dim SumSamples As Long = 0

        ' Each entry is asked for i_samples - SumSamples and writes at frame offset SumSamples.
        ' For a request of 1000, with 300 left in the first entry and 5000 in the second, the
        ' first fills frames 0–299 and the second is asked for 700 starting at frame 300.
        For Each MW As MergeWave In m_MergeWaves
            'サンプル数が規定数を超えているときは終了
            If SumSamples >= i_samples Then
                SetWaveData = True
                Exit For
            End If

            '未読みのデータがあるとき
            If MW.RemainSamples > 0 Then
                ' False from an entry, meaning a failed read, stops the loop.
                If MW.SetWaveData(SumSamples, i_AllChNum, i_ChNo, m_Ches, i_samples - SumSamples, o_b, lwSamples) = False Then
                    Exit For
                Else
                    SumSamples += lwSamples

                    'サンプル数が規定数を超えているときは終了
                    If SumSamples >= i_samples Then
                        SetWaveData = True
                        Exit For
                    End If
                End If
            End If
        Next

        '全てのデータを読み取ったとき
        If m_MergeWaves(m_MergeWaves.Count - 1).RemainSamples < 1 Then
            ' When the last entry has nothing left, the result is True even if fewer than
            ' i_samples frames were filled.
            SetWaveData = True
        End If
    End Function

    ''' <summary>
    ''' 指定された数の波形データのスキップ関数(データの読み込みを行わない)
    ''' </summary>
    Public Function SkipWaveData(ByVal i_samples As Long) As Boolean
        SkipWaveData = False
        Dim lwSamples As Long
        Dim SumSamples As Long = 0

        ' Works like SetWaveData but only moves each entry's position, so a later SetWaveData
        ' carries on from the point skipped to.
        For Each MW As MergeWave In m_MergeWaves
            'サンプル数が規定数を超えているときは終了
            If SumSamples >= i_samples Then
                SkipWaveData = True
                Exit For
            End If

            '未読みのデータがあるとき
            If MW.RemainSamples > 0 Then
                If MW.SkipWaveData(i_samples - SumSamples, lwSamples) = False Then
                    Exit For
                Else
                    SumSamples += lwSamples

                    'サンプル数が規定数を超えているときは終了
                    If SumSamples >= i_samples Then
                        SkipWaveData = True
                        Exit For
                    End If
                End If
            End If
        Next

        '全てのデータを読み取ったとき
        If m_MergeWaves(m_MergeWaves.Count - 1).RemainSamples < 1 Then
            SkipWaveData = True
        End If
    End Function

    ''' <summary>
    ''' 開いているファイルのクローズ関数
    ''' </summary>
    Public Sub CloseWaveFile()
        ' Releases each entry's stream, as needed when reading stops before all data is consumed.
        For Each MW As MergeWave In m_MergeWaves
            MW.CloseWaveFile()
        Next
    End Sub
End Class
