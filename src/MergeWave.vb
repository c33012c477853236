''' <summary>
''' Describes one entry in a merge list and streams its samples. An entry is either a wave file on
''' disk or a pseudo-entry whose path text starts with a blank-time prefix followed by an hh:mm:ss
''' duration, or a sample-count prefix followed by a number. SetWaveInfo or SetWaveInfoSequence runs
''' first to fill the format fields and set RemainSamples. SetWaveData and SkipWaveData then use up
''' RemainSamples in chunks, opening the file stream on the first chunk and closing it once nothing
''' remains. Pseudo-entries only count down and write no bytes, and only the path is persisted and
''' compared.
''' </summary>
<Serializable()> Public Class MergeWave
    Implements ICloneable, IEquatable(Of MergeWave)
    ''' <summary>
    ''' The only persisted state; its leading characters decide which branch every Set, Skip and
    ''' Check method takes.
    ''' </summary>
    Private m_FullPath As String
    <NonSerialized()> Private m_FormatType As Integer
    <NonSerialized()> Private m_ChNum As Integer
    <NonSerialized()> Private m_Hz As Integer
    <NonSerialized()> Private m_Bit As Integer
    <NonSerialized()> Private m_SampleNum As Long
    <NonSerialized()> Private m_ValidBitsPerSample As Integer
    ''' <summary>
    ''' Byte offset in the file where the next read starts; GetWavInfo sets it, SetWaveData advances
    ''' it from the stream position after reading, and SkipWaveData advances it by arithmetic
    ''' without touching the stream.
    ''' </summary>
    <NonSerialized()> Private m_PositionByte As Long

    ''' <summary>
    ''' Samples not yet consumed. It equals SampleNum right after setup, which is what makes the
    ''' reading methods open the file. 0 means finished and -1 marks a failure; both make later
    ''' calls return zero samples.
    ''' </summary>
    <NonSerialized()> Private m_RemainSamples As Long

    ''' <summary>
    ''' Kept open across SetWaveData calls so consecutive chunks do not reopen the file; released by
    ''' CloseWaveFile.
    ''' </summary>
    <NonSerialized()> Private m_fs As System.IO.FileStream = Nothing

    Public Property FullPath() As String
        Get
            Return m_FullPath
        End Get
        Set(ByVal Value As String)
            m_FullPath = Value
        End Set
    End Property
    Public Property FormatType() As Integer
        Get
            Return m_FormatType
        End Get
        Set(ByVal Value As Integer)
            m_FormatType = Value
        End Set
    End Property
    Public Property ChNum() As Integer
        Get
            Return m_ChNum
        End Get
        Set(ByVal Value As Integer)
            m_ChNum = Value
        End Set
    End Property
    Public Property Hz() As Integer
        Get
            Return m_Hz
        End Get
        Set(ByVal Value As Integer)
            m_Hz = Value
        End Set
    End Property
    Public Property Bit() As Integer
        Get
            Return m_Bit
        End Get
        Set(ByVal Value As Integer)
            m_Bit = Value
        End Set
    End Property
    Public Property SampleNum() As Long
        Get
            Return m_SampleNum
        End Get
        Set(ByVal Value As Long)
            m_SampleNum = Value
        End Set
    End Property
    Public Property ValidBitsPerSample() As Integer
        Get
            Return m_ValidBitsPerSample
        End Get
        Set(ByVal Value As Integer)
            m_ValidBitsPerSample = Value
        End Set
    End Property
    Public Property PositionByte() As Long
        Get
            Return m_PositionByte
        End Get
        Set(ByVal Value As Long)
            m_PositionByte = Value
        End Set
    End Property

    Public Property RemainSamples() As Long
        Get
            Return m_RemainSamples
        End Get
        Set(ByVal Value As Long)
            m_RemainSamples = Value
        End Set
    End Property

    ''' <summary>
    ''' BinaryWriter writes a length-prefixed string, which Deserialize reads back with ReadString;
    ''' the format fields are not stored and are rebuilt from the file instead.
    ''' </summary>
    Public Sub Serialize(ByVal writer As System.IO.BinaryWriter)
        'バージョン情報
        '  1.5.4.5にて更新

        'm_FullPathのみを記録
        writer.Write(m_FullPath)
    End Sub

    ''' <summary>
    ''' After this the format, position and remaining-sample fields keep their defaults, so the
    ''' entry yields no samples until SetWaveInfo, or SetWaveInfoSequence for a pseudo-entry, runs
    ''' again.
    ''' </summary>
    Public Sub Deserialize(ByVal reader As System.IO.BinaryReader, ByVal verMajor As Integer, ByVal verMinor As Integer, ByVal verRevision As Integer)
        'バージョン情報
        '  1.5.4.5にて更新

        'm_FullPathのみを記録
        m_FullPath = reader.ReadString
    End Sub

    ''' <summary>
    ''' Two entries for the same file compare equal whatever their read progress; the Object
    ''' overload and GetHashCode use the same path-only rule.
    ''' </summary>
    Public Overloads Function Equals(ByVal other As MergeWave) As Boolean Implements IEquatable(Of MergeWave).Equals
        'NULLのときは常に等しくない
        If other Is Nothing Then Return False
        'm_FullPathの比較
        If m_FullPath <> other.FullPath Then Return False
        Return True
    End Function

    Public Overrides Function Equals(ByVal obj As Object) As Boolean
        'objがNothingか、型が違えば、等価性チェックは失敗
        If (obj Is Nothing) OrElse (Me.GetType() IsNot obj.GetType()) Then
            Return False
        End If

        'Test.EqualsObject型にキャストされたFiledの等価性チェック
        Dim other As MergeWave = CType(obj, MergeWave)

        'm_FullPathの比較
        If m_FullPath <> other.FullPath Then Return False
        Return True
    End Function

    Public Overrides Function GetHashCode() As Integer
        'm_FullPathに対するハッシュコードを返す
        Return m_FullPath.GetHashCode()
    End Function

    Public Function Clone() As Object Implements ICloneable.Clone
        ' MemberwiseClone is shallow: the clone gets the current field values, including the same
        ' FileStream reference while a file is open.
        Return MemberwiseClone()
    End Function

    ''' <summary>
    ''' 波形情報の取得関数
    ''' </summary>
    Public Function SetWaveInfo() As Boolean
        SetWaveInfo = False

        Dim iFormatType As Integer
        Dim iChNum As Integer
        Dim iHz As Integer
        Dim iBit As Integer
        Dim lSamples As Long
        Dim lwPositionByte As Long
        Dim ValidBitsPerSample As Integer

        '空白時間経過情報のとき
        'サンプル数のとき
        If Mid(m_FullPath, 1, 4) = "空白時間" OrElse Mid(m_FullPath, 1, 6) = "サンプル数：" Then
            ' Pseudo-entries have no file to inspect; SetWaveInfoSequence fills their format and
            ' sample count from a reference wave.
            SetWaveInfo = True
        Else
            ' GetWavInfo fills the format and data offset through ByRef arguments; when it returns
            ' False, no field changes and the result stays False.
            If GetWavInfo(m_FullPath, iFormatType, iChNum, iHz, iBit, lSamples, ValidBitsPerSample, lwPositionByte) = False Then
                Exit Function
            Else
                m_FormatType = iFormatType
                m_ChNum = iChNum
                m_Hz = iHz
                m_Bit = iBit
                m_SampleNum = lSamples
                m_ValidBitsPerSample = ValidBitsPerSample
                m_PositionByte = lwPositionByte

                ' Starting RemainSamples at the total resets read progress, so the next
                ' SetWaveData or SkipWaveData opens the file.
                m_RemainSamples = lSamples
            End If
            SetWaveInfo = True
        End If

    End Function

    ''' <summary>
    ''' 波形情報の取得関数(結合波形用)
    ''' </summary>
    Public Function SetWaveInfoSequence(ByVal mw As MergeWave, ByVal maxCHNo As Integer) As Boolean
        SetWaveInfoSequence = False

        '空白時間経過情報のとき
        If Mid(m_FullPath, 1, 4) = "空白時間" Then
            ' A blank-time entry copies its format from the reference wave mw and turns the digits
            ' at characters 5–6, 8–9 and 11–12 into hours, minutes and seconds.
            m_FormatType = mw.FormatType
            m_ChNum = mw.ChNum
            m_Hz = mw.Hz
            m_Bit = mw.Bit
            ' For example 01:02:03 at 44100 Hz gives (3600 + 120 + 3) × 44100 = 164,184,300
            ' samples; the seconds total is widened to Long before the multiply by Hz.
            m_SampleNum = CLng(Integer.Parse(Mid(m_FullPath, 5, 2)) * 3600 + Integer.Parse(Mid(m_FullPath, 8, 2)) * 60 + Integer.Parse(Mid(m_FullPath, 11, 2))) * m_Hz
            m_ValidBitsPerSample = mw.ValidBitsPerSample
            m_PositionByte = 0
            m_RemainSamples = m_SampleNum
            SetWaveInfoSequence = True
        ElseIf Mid(m_FullPath, 1, 6) = "サンプル数：" Then
            'サンプル数のとき
            m_FormatType = mw.FormatType
            m_ChNum = mw.ChNum
            m_Hz = mw.Hz
            m_Bit = mw.Bit
            ' Everything after the six-character prefix is parsed as the count, so the prefix
            ' followed by 48000 gives 48000 samples; Integer.Parse throws on non-numeric text.
            m_SampleNum = Integer.Parse(Right(m_FullPath, Len(m_FullPath) - 6))
            m_ValidBitsPerSample = mw.ValidBitsPerSample
            m_PositionByte = 0
            m_RemainSamples = m_SampleNum
            SetWaveInfoSequence = True
        Else
            '全ての波形データフォーマットと、ビット、サンプリング数が同一であること
            If m_FormatType <> mw.FormatType Then Exit Function
            ' The fields compared here come from an earlier SetWaveInfo on this entry. With
            ' maxCHNo 0 every channel is read, so channel counts must match exactly. Otherwise the
            ' file only needs enough channels for the highest selected number: maxCHNo 3 accepts a
            ' 4-channel file but rejects a 2-channel one.
            If maxCHNo = 0 Then
                If m_ChNum <> mw.ChNum Then Exit Function
            Else
                If m_ChNum < maxCHNo Then Exit Function
            End If
            If m_Hz <> mw.Hz Then Exit Function
            If m_Bit <> mw.Bit Then Exit Function
            If m_ValidBitsPerSample <> mw.ValidBitsPerSample Then Exit Function
            SetWaveInfoSequence = True
        End If

    End Function

    ''' <summary>
    ''' 波形ファイルがBySide結合可能かのチェック関数
    ''' </summary>
    Public Function CheckWaveInfoBySide(ByVal mw As MergeWave) As Boolean
        ' Same checks as the file branch of SetWaveInfoSequence, except that the channel count is
        ' not compared.
        CheckWaveInfoBySide = False

        '全ての波形データフォーマットと、ビット、サンプリング数が同一であること
        If m_FormatType <> mw.FormatType Then Exit Function
        If m_Hz <> mw.Hz Then Exit Function
        If m_Bit <> mw.Bit Then Exit Function
        If m_ValidBitsPerSample <> mw.ValidBitsPerSample Then Exit Function

        CheckWaveInfoBySide = True
    End Function

    ''' <summary>
    ''' 開いているファイルのクローズ関数
    ''' </summary>
    Public Sub CloseWaveFile()
        ' Clearing the field after Close makes a second call do nothing.
        If m_fs IsNot Nothing Then
            m_fs.Close()
            m_fs = Nothing
        End If
    End Sub

    ''' <summary>
    ''' 波形データの読み込み関数
    ''' </summary>
    Public Function SetWaveData(ByVal i_StartSamples As Long, _
                                ByVal i_AllChNum As Integer, _
                                ByVal i_ChNo As Integer, _
                                ByVal i_JobChNo As List(Of Integer), _
                                ByVal i_Samples As Long, _
                                ByVal o_b() As Byte, _
                                ByRef o_Samples As Long) As Boolean
        ' An entry already finished (0) or failed (-1) reports zero samples and returns True.
        If m_RemainSamples < 1 Then
            'すでにデータをすべて読み取っているとき
            o_Samples = 0
            Return True
        End If

        SetWaveData = False
        Dim F_SegmentLength As Long
        Dim F_Seg() As Byte
        Dim Fr_Read As Long
        Dim F_WavStartSample As Integer
        Dim i_bytes As Integer
        Dim F_ReadStartSample As Integer
        Dim F_ChSampleLength As Integer
        Dim j As Integer
        Dim k As Integer
        Dim l As Integer

        '空白時間経過情報のとき
        If Mid(m_FullPath, 1, 4) = "空白時間" Then
            'Fileを開く必要がない時
            '最後までデータを取り込んだ時
            If m_RemainSamples < i_Samples Then
                o_Samples = m_RemainSamples
            Else
                o_Samples = i_Samples
            End If
            ' A pseudo-entry returns the smaller of RemainSamples and i_Samples and writes nothing
            ' into o_b, so those output bytes stay as the caller left them.
            m_RemainSamples = m_RemainSamples - o_Samples
            SetWaveData = True
        ElseIf Mid(m_FullPath, 1, 6) = "サンプル数：" Then
            'Fileを開く必要がない時
            '最後までデータを取り込んだ時
            If m_RemainSamples < i_Samples Then
                o_Samples = m_RemainSamples
            Else
                o_Samples = i_Samples
            End If
            m_RemainSamples = m_RemainSamples - o_Samples
            SetWaveData = True
        Else
            Try
                'ファイルを開く必要があるとき
                If m_SampleNum = m_RemainSamples Then
                    CloseWaveFile()
                    m_fs = New System.IO.FileStream(m_FullPath, IO.FileMode.Open, IO.FileAccess.Read, IO.FileShare.Read)
                End If

                If m_RemainSamples < i_Samples Then
                    o_Samples = m_RemainSamples
                Else
                    o_Samples = i_Samples
                End If

                'データの取得バイト数
                F_SegmentLength = CInt(o_Samples * m_ChNum * (m_Bit / 8))
                'データの領域確保
                ReDim F_Seg(0 To F_SegmentLength - 1)

                'データの取得
                'ポジションの設定
                m_fs.Seek(m_PositionByte, IO.SeekOrigin.Begin)
                ' Seeking before every read is what lets SkipWaveData's offset take effect. As an
                ' example, 1000 samples of 2-channel 16-bit data is 1000 × 2 × 2 = 4000 bytes.
                Fr_Read = m_fs.Read(F_Seg, 0, F_SegmentLength)
                'ファイルの残バイト数がバッファ以下のとき
                If Fr_Read <> F_SegmentLength Then
                    ' Fewer bytes than SampleNum implies ends the entry as failed; Exit Try leaves
                    ' the result False, and Finally closes the stream.
                    m_RemainSamples = -1
                    Exit Try
                End If
                'ポジションの更新
                m_PositionByte = m_fs.Position
                m_RemainSamples = m_RemainSamples - o_Samples

                '配列の作成
                '最初の波形の時はここでの作成配列に前の波形を収納
                i_bytes = i_AllChNum * CInt(m_Bit / 8)
                F_WavStartSample = i_StartSamples * i_bytes

                '開始チャンネル
                F_ReadStartSample = (i_ChNo - 1) * CInt(m_Bit / 8)
                'サンプリング数
                F_ChSampleLength = m_ChNum * CInt(m_Bit / 8)

                ' A first element of 0 means all channels, so each file frame is copied whole,
                ' starting at channel i_ChNo. With 16-bit data, i_AllChNum 4, a 2-channel file and
                ' i_ChNo 3, file bytes 4j..4j+3 go to output bytes 8j+4..8j+7 past the start
                ' offset, filling channels 3 and 4.
                If i_JobChNo(0) = 0 Then
                    '全てのチャンネルの時
                    For j = 0 To o_Samples - 1
                        For k = 0 To F_ChSampleLength - 1
                            o_b(F_WavStartSample + i_bytes * j + F_ReadStartSample + k) = F_Seg(F_ChSampleLength * j + k)
                        Next
                    Next
                Else
                    ' Otherwise only the listed 1-based channels are copied, packed in list order
                    ' into consecutive slots from i_ChNo; the list {4, 2} puts file channel 4 in
                    ' slot i_ChNo and channel 2 in the next slot.
                    For j = 0 To o_Samples - 1
                        For k = 0 To i_JobChNo.Count - 1
                            For l = 0 To CInt(m_Bit / 8) - 1
                                o_b(F_WavStartSample + i_bytes * j + F_ReadStartSample + CInt(m_Bit / 8) * k + l) = F_Seg(F_ChSampleLength * j + (i_JobChNo(k) - 1) * CInt(m_Bit / 8) + l)
                            Next
                        Next
                    Next
                End If

                SetWaveData = True
            Catch ex As Exception
                ' Any exception, such as a missing file or an index past the end of o_b, ends the
                ' entry as failed, and the result stays False.
                m_RemainSamples = -1
            Finally
                'ファイルを閉じる
                If m_RemainSamples < 1 Then
                    ' The stream closes once the entry is finished or failed, and stays open
                    ' between chunks otherwise.
                    CloseWaveFile()
                End If
            End Try
        End If

    End Function

    ''' <summary>
    ''' 波形データのスキップ関数(データの読み込みを行わない)
    ''' </summary>
    Public Function SkipWaveData(ByVal i_Samples As Long, ByRef o_Samples As Long) As Boolean
        If m_RemainSamples < 1 Then
            'すでにデータをすべて読み取っているとき
            o_Samples = 0
            Return True
        End If

        SkipWaveData = False
        Dim F_SegmentLength As Long

        '空白時間経過情報のとき
        If Mid(m_FullPath, 1, 4) = "空白時間" Then
            'Fileを開く必要がない時
            '最後までデータを取り込んだ時
            If m_RemainSamples < i_Samples Then
                o_Samples = m_RemainSamples
            Else
                o_Samples = i_Samples
            End If
            m_RemainSamples = m_RemainSamples - o_Samples
            Return True
        ElseIf Mid(m_FullPath, 1, 6) = "サンプル数：" Then
            'Fileを開く必要がない時
            '最後までデータを取り込んだ時
            If m_RemainSamples < i_Samples Then
                o_Samples = m_RemainSamples
            Else
                o_Samples = i_Samples
            End If
            m_RemainSamples = m_RemainSamples - o_Samples
            SkipWaveData = True
            Exit Function
        End If

        ' When the rest fits in the request, the entry is marked finished without opening the
        ' file, and any stream from earlier reads is closed.
        If m_RemainSamples <= i_Samples Then
            'Fileを開く必要がない時
            '最後までデータを取り込んだ時
            o_Samples = m_RemainSamples
            m_RemainSamples = 0
            CloseWaveFile()
            Return True
        End If

        o_Samples = i_Samples

        'ファイルを開く必要があるとき
        Try
            ' Opening on the first skip is needed because SetWaveData opens the file only while
            ' RemainSamples equals SampleNum, which stops being true after a skip.
            If m_SampleNum = m_RemainSamples Then
                m_fs = New System.IO.FileStream(m_FullPath, IO.FileMode.Open, IO.FileAccess.Read, IO.FileShare.Read)
            End If

            'データの取得バイト数
            F_SegmentLength = CInt(o_Samples * m_ChNum * (m_Bit / 8))

            'ポジションの更新
            m_PositionByte += F_SegmentLength
            ' Only the stored offset moves, by the byte length of the skipped samples, and the
            ' next SetWaveData seeks there. Skipping 500 frames of 2-channel 24-bit data adds 500
            ' × 2 × 3 = 3000 bytes.
            m_RemainSamples = m_RemainSamples - o_Samples

            Return True
        Catch ex As Exception
            ' A failure to open the file marks the entry failed, and the result stays False.
            m_RemainSamples = -1
        Finally
            'ファイルを閉じる
            If m_RemainSamples < 1 Then
                CloseWaveFile()
            End If
        End Try

    End Function
End Class
