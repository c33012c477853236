''' <summary>
''' ファイル連結開始... and 任意時間抽出...: the series joined along time, laid side by side as
''' channels, written as parts.
''' </summary>
Public Class OutputTests
    ''' <summary>
    ''' All test files use this rate, so sample counts below are seconds * 8000.
    ''' </summary>
    Private Const Hz As Integer = 8000

    'Series 1: A (stereo, 1 s), 1 s of silence, B (stereo, 3.5 s), channels "2, 1".
    'Series 2: C (mono, 1.8 s), all channels.
    Private Shared Function A(ByVal ch As Integer, ByVal i As Integer) As Short
        Return CShort(If(ch = 1, 1, -1) * (i Mod 1000 + 1))
    End Function
    Private Shared Function B(ByVal ch As Integer, ByVal i As Integer) As Short
        Return CShort(If(ch = 1, 1, -1) * (i Mod 1000 + 2001))
    End Function
    Private Shared Function C(ByVal i As Integer) As Short
        Return CShort(i Mod 1000 + 5001)
    End Function

    ''' <summary>
    ''' Output frame i, channel 1 to 3, as hand computation puts it.
    ''' </summary>
    Private Shared Function Expected(ByVal ch As Integer, ByVal i As Integer) As Short
        ' Output channel 3 is series 2: C until frame 14400 (1.8 s), then 0. Channels 1 and 2 are
        ' series 1 with "2, 1" swapping A's and B's channels, so output channel ch takes source
        ' channel 3 - ch. Frames 8000 to 15999 are the silence, and B starts at frame 16000.
        If ch = 3 Then Return If(i < 14400, C(i), 0S)
        If i < Hz Then Return A(3 - ch, i)
        If i < 2 * Hz Then Return 0
        Return B(3 - ch, i - 2 * Hz)
    End Function

    ''' <summary>
    ''' B has 28000 frames (3.5 s) and C has 14400 (1.8 s). cmbSS 1 makes the silence 1 s, and the
    ''' split time is 00:00:02. Series 1 therefore lasts 1 + 1 + 3.5 = 5.5 s, which is 44000 frames.
    ''' </summary>
    Private Shared Function SetUpSeries(ByVal folder As String) As frmMain
        Dim frm As frmMain = StartMain()
        Dim fileA As String = WriteWav(Path.Combine(folder, "a.wav"), 2, Hz, Samples(2, Hz, AddressOf A))
        Dim fileB As String = WriteWav(Path.Combine(folder, "b.wav"), 2, Hz, Samples(2, 28000, AddressOf B))
        Dim fileC As String = WriteWav(Path.Combine(folder, "c.wav"), 1, Hz, Samples(1, 14400, Function(ch, i) C(i)))
        frm.txtSameTimeWaveNum.Text = "2"
        DropFiles(frm, fileA)
        Ui.Expect(Ui.Dialog(Of frmSpaceTime)(Sub(d)
                                                 d.cmbSS.SelectedIndex = 1
                                                 d.btnOk.PerformClick()
                                             End Sub))
        frm.btnAddSpace.PerformClick()
        DropFiles(frm, fileB)
        frm.txtCH.Text = "2, 1"
        ' Switching to the second series stores "2, 1" for the first before C is dropped into the
        ' second.
        frm.cmbSameTimeWaveIndex.SelectedIndex = 1
        DropFiles(frm, fileC)
        frm.cmbDivisionHH.SelectedIndex = 0
        frm.cmbDivisionMM.SelectedIndex = 0
        frm.cmbDivisionSS.SelectedIndex = 2
        Return frm
    End Function

    ''' <summary>
    ''' Checks the channel count, the rate, the length and every sample. Assert runs only on the
    ''' first mismatch, so its message shows that sample's expected and actual values.
    ''' </summary>
    Private Shared Sub AssertPart(ByVal fileName As String, ByVal first As Integer, ByVal frames As Integer)
        Dim channels, rate As Integer
        Dim data As Short() = ReadWav(fileName, channels, rate)
        Assert.Equal(3, channels)
        Assert.Equal(Hz, rate)
        Assert.Equal(frames * 3, data.Length)
        For i As Integer = 0 To frames - 1
            For ch As Integer = 1 To 3
                If data(i * 3 + ch - 1) <> Expected(ch, first + i) Then
                    Assert.Equal(Expected(ch, first + i), data(i * 3 + ch - 1))
                End If
            Next
        Next
    End Sub

    ''' <summary>
    ''' 44000 frames split every 16000 give parts of 16000, 16000 and 12000 (3 * Hz \ 2). No fourth
    ''' part exists.
    ''' </summary>
    <Fact>
    Public Sub JoinWritesEverySampleInItsPartAndChannel()
        Dim folder As String = NewFolder()
        Ui.Run(Sub()
                   Dim frm As frmMain = SetUpSeries(folder)
                   Ui.Expect(Ui.Ok, Ui.FileName(Path.Combine(folder, "out.wav")), Ui.Wait, Ui.Ok)
                   frm.btnOk.PerformClick()
                   frm.Close()
               End Sub)
        Assert.Equal("Waveファイルの作成が終了しました.", Ui.Messages.Last)
        AssertPart(Path.Combine(folder, "out-0001.wav"), 0, 2 * Hz)
        AssertPart(Path.Combine(folder, "out-0002.wav"), 2 * Hz, 2 * Hz)
        AssertPart(Path.Combine(folder, "out-0003.wav"), 4 * Hz, 3 * Hz \ 2)
        Assert.False(File.Exists(Path.Combine(folder, "out-0004.wav")))
    End Sub

    ''' <summary>
    ''' The start moves 1 s later (frame 8000), the part length is 1 s, the split time stays 2 s,
    ''' and the file limit is 2. Parts start at frames 8000 and 24000. A third would start at 40000,
    ''' which is still below 44000, so only the limit stops it.
    ''' </summary>
    <Fact>
    Public Sub ExtractionWritesTheChosenWindowOncePerSplitTime()
        Dim folder As String = NewFolder()
        Ui.Run(Sub()
                   Dim frm As frmMain = SetUpSeries(folder)
                   Ui.Expect(Ui.Dialog(Of frmStartDate)(Sub(d)
                                                            d.cmbStartSS.SelectedIndex += 1
                                                            d.cmbSS.SelectedIndex = 1
                                                            d.txtMaxFileNum.Text = "2"
                                                            d.btnOk.PerformClick()
                                                        End Sub),
                             Ui.FileName(Path.Combine(folder, "cut.wav")), Ui.Wait, Ui.Ok)
                   frm.btnArea.PerformClick()
                   frm.Close()
               End Sub)
        Assert.Equal("Waveファイルの作成が終了しました.", Ui.Messages.Last)
        AssertPart(Path.Combine(folder, "cut-0001.wav"), Hz, Hz)
        AssertPart(Path.Combine(folder, "cut-0002.wav"), 3 * Hz, Hz)
        Assert.False(File.Exists(Path.Combine(folder, "cut-0003.wav")))
    End Sub

    ''' <summary>
    ''' In order, the expected refusals are: a text file, a file at twice the rate in the same
    ''' series, a file at another rate in a second series, and two stereo headers that each promise
    ''' 0xFFFFFF00 bytes, which side by side pass 4 GB. A day that does not exist is then refused
    ''' three times.
    ''' </summary>
    <Fact>
    Public Sub OutputChecksRefuseWithTheirMessageAndWriteNothing()
        Dim folder As String = NewFolder()
        Dim good As String = WriteWav(Path.Combine(folder, "a.wav"), 2, Hz, New Short(15) {})
        Dim other As String = WriteWav(Path.Combine(folder, "b.wav"), 2, 2 * Hz, New Short(15) {})
        Dim text As String = Path.Combine(folder, "c.wav")
        File.WriteAllText(text, "this is no wave file")
        'Headers that promise 4 GB of data
        Dim huge As String() = {"d.wav", "e.wav"}.Select(Function(n) WriteWav(Path.Combine(folder, n), 2, 44100, {})).ToArray
        For Each f As String In huge
            Using fs As FileStream = File.OpenWrite(f)
                fs.Position = 40
                fs.Write(BitConverter.GetBytes(&HFFFFFF00UI), 0, 4)
            End Using
        Next
        Ui.Run(Sub()
                   Dim frm As frmMain = StartMain()
                   DropFiles(frm, good, text)
                   Ui.Expect(Ui.Ok)
                   frm.btnOk.PerformClick()
                   ' The refused entry (index 1, the text file) is left selected, and the next
                   ' step's Delete removes it.
                   Assert.Equal(1, frm.lstPath.SelectedIndex)

                   frm.btnDelete.PerformClick()
                   DropFiles(frm, other)
                   Ui.Expect(Ui.Ok)
                   frm.btnOk.PerformClick()
                   Assert.Equal(1, frm.lstPath.SelectedIndex)

                   'A second series whose only file has another rate
                   frm.btnDelete.PerformClick()
                   frm.txtSameTimeWaveNum.Text = "2"
                   frm.cmbSameTimeWaveIndex.SelectedIndex = 1
                   DropFiles(frm, other)
                   Ui.Expect(Ui.Ok)
                   frm.btnOk.PerformClick()
                   Assert.Equal(1, frm.cmbSameTimeWaveIndex.SelectedIndex)

                   ' Each series gets exactly one of the huge files in place of its earlier entry.
                   frm.lstPath.SetSelected(0, True)
                   frm.btnDelete.PerformClick()
                   DropFiles(frm, huge(1))
                   frm.cmbSameTimeWaveIndex.SelectedIndex = 0
                   frm.lstPath.SetSelected(0, True)
                   frm.btnDelete.PerformClick()
                   DropFiles(frm, huge(0))
                   frm.cmbDivisionHH.SelectedIndex = 24
                   Ui.Expect(Ui.Ok)
                   frm.btnOk.PerformClick()

                   '31 April
                   frm.cmbStartMM.SelectedIndex = 3
                   frm.cmbStartDD.SelectedIndex = 30
                   Ui.Expect(Ui.Ok, Ui.Ok, Ui.Ok)
                   ' The same impossible date is refused by output, by extraction and by saving,
                   ' which accounts for the last three messages.
                   frm.btnOk.PerformClick()
                   frm.btnArea.PerformClick()
                   frm.mnuFileSave.PerformClick()
                   frm.Close()
               End Sub)
        Assert.Equal({"Waveファイルの情報が取得できませんでした.", "Waveファイルの形式が一致しませんでした.", "他の時系列データのWaveファイルと形式が一致しませんでした.", "Waveファイルの最大サイズ（4GB）を超えてしまいます.", "存在しない日付です.", "存在しない日付です.", "存在しない日付です."}, Ui.Messages)
        ' Only the five input files remain, so none of the refused steps wrote a file into the
        ' folder.
        Assert.Equal(5, Directory.GetFiles(folder).Length)
    End Sub

    ''' <summary>
    ''' In order, the refusals are: a start year before the series, 31 February, a 3 s part longer
    ''' than the 2 s split time, and "abc" as the file limit. Cancel then ends the dialog, so only
    ''' the three input files remain.
    ''' </summary>
    <Fact>
    Public Sub ExtractionDialogRefusesValuesOutsideItsRules()
        Dim folder As String = NewFolder()
        Ui.Run(Sub()
                   Dim frm As frmMain = SetUpSeries(folder)
                   Ui.Expect(Ui.Dialog(Of frmStartDate)(Sub(d)
                                                            d.cmbStartYYYY.SelectedIndex -= 1
                                                            d.btnOk.PerformClick()
                                                            d.cmbStartYYYY.SelectedIndex += 1
                                                            Dim month As Integer = d.cmbStartMM.SelectedIndex
                                                            Dim day As Integer = d.cmbStartDD.SelectedIndex
                                                            d.cmbStartMM.SelectedIndex = 1
                                                            d.cmbStartDD.SelectedIndex = 30
                                                            d.btnOk.PerformClick()
                                                            d.cmbStartMM.SelectedIndex = month
                                                            d.cmbStartDD.SelectedIndex = day
                                                            d.cmbSS.SelectedIndex = 3
                                                            d.btnOk.PerformClick()
                                                            d.cmbSS.SelectedIndex = 1
                                                            d.txtMaxFileNum.Text = "abc"
                                                            d.btnOk.PerformClick()
                                                            d.btnCancel.PerformClick()
                                                        End Sub), Ui.Ok, Ui.Ok, Ui.Ok, Ui.Ok)
                   frm.btnArea.PerformClick()
                   frm.Close()
               End Sub)
        Assert.Equal({"抽出開始時間は開始時間から波形の終わりまでの間を指定してください.", "存在しない日付です.",
                      "１抽出ファイル時間長は0より長く、分割時間以内を指定してください.", "最大作成ファイル数は0以上の整数を入力してください."}, Ui.Messages)
        Assert.Equal(3, Directory.GetFiles(folder).Length)
    End Sub
End Class
