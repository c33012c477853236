''' <summary>
''' Writes the output WAV parts while it shows progress. The series of m_Preserve lie side by
''' side as channels; each part is OneFileTime long, a new part begins every DivisionTime from
''' SkipStartDate, and at most CreateFileMaxNum parts are written when that is above 0.
''' </summary>
Public Class frmCancel
    ''' <summary>
    ''' Must be set before the form is shown: the Shown handler starts the worker at once, and the
    ''' worker reads its first series straight away.
    ''' </summary>
    Public m_Preserve As Preserve
    ''' <summary>
    ''' Only the folder and the name without extension are used; the parts are written beside it as
    ''' "&lt;name&gt;-0001.wav", "&lt;name&gt;-0002.wav" and so on.
    ''' </summary>
    Public m_WaveFilePathName As String

    Private Sub frmCancel_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Shown
        ' The worker starts from Shown rather than Load, so the window is already visible. The
        ' progress and completion handlers run back on the form's thread.
        bgwWrite.RunWorkerAsync()
    End Sub

    Private Sub btnCancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        '現在のブロックを書き終えたところで中止する
        btnCancel.Enabled = False
        ' CancelAsync only raises CancellationPending. DoWork looks at it before each block, so
        ' the current write finishes and the open part is closed by its Using block.
        bgwWrite.CancelAsync()
    End Sub

    ''' <summary>
    ''' Result is False when a series could not be read.
    ''' </summary>
    Private Sub bgwWrite_DoWork(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles bgwWrite.DoWork
        ' The format, rate and bit depth of every part come from the first series' first entry.
        ' Its rate converts all the times below into frame counts.
        Dim FirstWave As MergeWave = m_Preserve(0).GetFirstMergeWaveInfo()
        Dim AllChNum As Integer = m_Preserve.GetAllChannels()
        ' Bytes per output frame across all channels. For example, 3 channels of 16 bits give 3 *
        ' 2 = 6.
        Dim BlockAlign As Integer = AllChNum * (FirstWave.Bit \ 8)
        ' The longest series sets the end. Parts and progress are measured against it.
        Dim MaxSamples As Long = CLng(m_Preserve.GetMaxSamples())
        '抽出開始位置、１ファイルのサンプル数、分割間隔のサンプル数
        Dim Position As Long = CLng(Fix((m_Preserve.SkipStartDate - m_Preserve.StartDate).TotalSeconds * FirstWave.Hz))
        ' At 8000 Hz, a 1 s part gives 8000 frames and a 2 s split time gives 16000 frames. Fix
        ' drops any fractional frame.
        Dim OneFileSamples As Long = CLng(Fix(m_Preserve.OneFileTime.TotalSeconds * FirstWave.Hz))
        Dim DivisionSamples As Long = CLng(Fix(m_Preserve.DivisionTime.TotalSeconds * FirstWave.Hz))
        ' Frames per read are limited by BufferMB and by one part's length, and are at least 1.
        ' For example, 10 MB with BlockAlign 6 gives 10485760 \ 6 = 1747626, and a 16000-frame
        ' part lowers that to 16000.
        Dim BlockSamples As Long = Math.Max(1, Math.Min(m_Preserve.BufferMB * 1048576L \ BlockAlign, OneFileSamples))
        ' Holds exactly one block. frmSetBuffer's limit of 1024 MB keeps this byte count,
        ' 1073741824 at most, inside Integer range.
        Dim Buffer(CInt(BlockSamples * BlockAlign) - 1) As Byte
        Dim BaseName As String = IO.Path.GetDirectoryName(m_WaveFilePathName) & "\" & IO.Path.GetFileNameWithoutExtension(m_WaveFilePathName)
        Dim FileNo As Integer = 0
        Dim FileSamples As Long
        Dim DoneSamples As Long
        Dim Samples As Long
        Dim ChNo As Integer
        Dim L1 As Integer

        ' False is set first, so every Exit Sub before the end reports a read failure. Only a
        ' normal finish sets True.
        e.Result = False
        Try
            ' Reads each series up to the extraction start. A count below 1 returns at once, so
            ' nothing is read when Position is 0.
            If SkipWaveData(Position) = False Then Exit Sub
            ' Continues while a part has a positive length, data is left, and either
            ' CreateFileMaxNum is 0 (no limit) or fewer parts than that have been written.
            Do While OneFileSamples > 0 AndAlso Position < MaxSamples _
                AndAlso (m_Preserve.CreateFileMaxNum = 0 OrElse FileNo < m_Preserve.CreateFileMaxNum)
                FileNo += 1
                ' The last part is cut to what is left. For example, with 44000 frames in all and
                ' Position 32000, a 16000-frame part shrinks to 12000.
                FileSamples = Math.Min(OneFileSamples, MaxSamples - Position)
                ' FileNo 1 formats as "-0001". FileMode.Create replaces an existing part of the
                ' same name.
                Using fs As New IO.FileStream(BaseName & Format(FileNo, "-0000") & ".wav", IO.FileMode.Create, IO.FileAccess.Write)
                    ' The header takes the part's full data size before any data is written, since
                    ' FileSamples is already known.
                    WriteHeader(fs, FirstWave, AllChNum, BlockAlign, CUInt(FileSamples * BlockAlign))
                    DoneSamples = 0
                    Do While DoneSamples < FileSamples
                        If bgwWrite.CancellationPending Then
                            e.Cancel = True
                            Exit Sub
                        End If
                        Samples = Math.Min(BlockSamples, FileSamples - DoneSamples)
                        '空白時間と終わった時系列データは0になる
                        Array.Clear(Buffer, 0, Buffer.Length)
                        ChNo = 1
                        ' ChNo is the 1-based output channel where series L1 begins, and it moves
                        ' on by that series' channel count. For example, series of 2 and 1
                        ' channels begin at 1 and 3.
                        For L1 = 0 To m_Preserve.MergeWavesesCount - 1
                            ' A False from any series ends the work with Result still False.
                            ' Finally then closes the files.
                            If m_Preserve(L1).SetWaveData(Buffer, AllChNum, ChNo, Samples) = False Then Exit Sub
                            ChNo += m_Preserve(L1).GetChannels()
                        Next
                        fs.Write(Buffer, 0, CInt(Samples * BlockAlign))
                        DoneSamples += Samples
                        ' Progress is the share of the longest series reached so far. Frames
                        ' skipped before an extraction count too. MaxSamples is above 0 here
                        ' because the loop needs Position < MaxSamples.
                        bgwWrite.ReportProgress(CInt(100 * (Position + DoneSamples) / MaxSamples))
                    Loop
                End Using
                Position += FileSamples
                '次のファイルの開始位置まで読み飛ばす
                If DivisionSamples > OneFileSamples AndAlso Position < MaxSamples Then
                    If SkipWaveData(DivisionSamples - OneFileSamples) = False Then Exit Sub
                    Position += DivisionSamples - OneFileSamples
                End If
            Loop
            e.Result = True
        Finally
            ' Runs on every exit, including cancel, read failure and exceptions. An exception then
            ' reaches RunWorkerCompleted as e.Error.
            m_Preserve.CloseWaveFile()
        End Try
    End Sub

    ''' <summary>
    ''' Advances every series by the same frame count, so they stay aligned. Stops at the first
    ''' series that fails.
    ''' </summary>
    Private Function SkipWaveData(ByVal samples As Long) As Boolean
        If samples < 1 Then Return True
        For L1 As Integer = 0 To m_Preserve.MergeWavesesCount - 1
            If m_Preserve(L1).SkipWaveData(samples) = False Then Return False
        Next
        Return True
    End Function

    ''' <summary>
    ''' 44バイトのWaveヘッダ(RIFF、16バイトの"fmt "、"data")
    ''' </summary>
    Private Sub WriteHeader(ByVal fs As IO.Stream, ByVal waveInfo As MergeWave, ByVal chNum As Integer, ByVal blockAlign As Integer, ByVal dataSize As UInteger)
        ' The writer is not disposed, because that would close fs, which DoWork still writes to.
        ' Flush pushes the header bytes into fs.
        Dim writer As New IO.BinaryWriter(fs)
        Dim ascii As System.Text.Encoding = System.Text.Encoding.ASCII
        writer.Write(ascii.GetBytes("RIFF"))
        ' The RIFF size counts everything after its own 8 bytes: "WAVE" (4), the fmt chunk (8 +
        ' 16) and the data chunk header (8), which is 36 plus the data.
        writer.Write(dataSize + 36UI)
        writer.Write(ascii.GetBytes("WAVEfmt "))
        writer.Write(16)
        writer.Write(CUShort(waveInfo.FormatType))
        writer.Write(CUShort(chNum))
        writer.Write(waveInfo.Hz)
        ' The byte rate is frames per second times bytes per frame. For example, 8000 * 6 = 48000.
        writer.Write(waveInfo.Hz * blockAlign)
        writer.Write(CUShort(blockAlign))
        writer.Write(CUShort(waveInfo.Bit))
        writer.Write(ascii.GetBytes("data"))
        writer.Write(dataSize)
        writer.Flush()
    End Sub

    Private Sub bgwWrite_ProgressChanged(ByVal sender As Object, ByVal e As System.ComponentModel.ProgressChangedEventArgs) Handles bgwWrite.ProgressChanged
        ' The value is clamped so the bar never receives more than 100.
        ProgressBar1.Value = Math.Min(e.ProgressPercentage, 100)
    End Sub

    Private Sub bgwWrite_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles bgwWrite.RunWorkerCompleted
        ' Error is tested first and Cancelled second, because reading e.Result throws in either of
        ' those cases.
        If e.Error IsNot Nothing Then
            MsgBox("Waveファイルを作成できませんでした." & vbCrLf & e.Error.Message, MsgBoxStyle.Critical)
        ElseIf e.Cancelled Then
            MsgBox("Waveファイルの作成を中止しました.", MsgBoxStyle.Information)
        ElseIf CBool(e.Result) = False Then
            MsgBox("Waveファイルの読み込みに失敗しました.", MsgBoxStyle.Critical)
        Else
            MsgBox("Waveファイルの作成が終了しました.", MsgBoxStyle.Information)
        End If
        ' The form closes after the message in every outcome.
        Close()
    End Sub
End Class
