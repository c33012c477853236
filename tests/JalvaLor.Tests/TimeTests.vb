''' <summary>
''' Start times from the first file, and aligning the series (jobs 9 and 10).
''' </summary>
Public Class TimeTests

    ''' <summary>
    ''' Rebuilds the shown start time from the combo indices: year index + 1995, month and day index
    ''' + 1, hour, minute and second equal to their index.
    ''' </summary>
    Private Shared Function StartShown(ByVal frm As frmMain) As Date
        Return New Date(frm.cmbStartYYYY.SelectedIndex + 1995, frm.cmbStartMM.SelectedIndex + 1, frm.cmbStartDD.SelectedIndex + 1,
                        frm.cmbStartHH.SelectedIndex, frm.cmbStartNN.SelectedIndex, frm.cmbStartSS.SelectedIndex)
    End Function

    ''' <summary>
    ''' A 2-second file last written at the given time.
    ''' </summary>
    Private Shared Function TwoSecondFile(ByVal fileName As String, ByVal written As Date, Optional ByVal listChunk As Boolean = False) As String
        ' 2 * 88200 shorts over 2 channels make 88200 frames, which is 2 seconds at 44100 Hz.
        WriteWav(fileName, 2, 44100, New Short(2 * 88200 - 1) {}, listChunk)
        ' The write time is set after writing, since writing the file stamps it with the current
        ' time.
        File.SetLastWriteTime(fileName, written)
        Return fileName
    End Function

    <Fact>
    Public Sub StartTimeIsTheFirstFilesWriteTimeLessItsLengthAndLeadingSilence()
        ' The LIST chunk in the header must not change the length read from the file.
        Dim fileA As String = TwoSecondFile(Path.Combine(NewFolder(), "a.wav"), New Date(2020, 5, 6, 10, 0, 10), listChunk:=True)
        Ui.Run(Sub()
                   Dim frm As frmMain = StartMain()
                   ' Index 3 gives 3 seconds of silence, placed before the file dropped next.
                   Ui.Expect(Ui.Dialog(Of frmSpaceTime)(Sub(d)
                                                            d.cmbSS.SelectedIndex = 3
                                                            d.btnOk.PerformClick()
                                                        End Sub))
                   frm.btnAddSpace.PerformClick()
                   DropFiles(frm, fileA)
                   frm.btnReadTime.PerformClick()
                   ' btnReadTime takes away both the 2-second length and the 3 seconds of silence:
                   ' 10 − 2 − 3 = 5 s past 10:00.
                   Assert.Equal(New Date(2020, 5, 6, 10, 0, 5), StartShown(frm))
                   frm.btnReadUpdateTime.PerformClick()
                   ' btnReadUpdateTime leaves the silence out: 10 − 2 = 7 s past 10:00.
                   Assert.Equal(New Date(2020, 5, 6, 10, 0, 7), StartShown(frm))
                   frm.Close()
               End Sub)
    End Sub

    <Fact>
    Public Sub LaterSeriesGetLeadingSilence()
        ' Both files last 2 seconds, so b.wav, written 10 seconds after a.wav, starts 10 seconds
        ' later.
        Dim folder As String = NewFolder()
        Dim fileA As String = TwoSecondFile(Path.Combine(folder, "a.wav"), New Date(2020, 5, 6, 10, 0, 10))
        Dim fileB As String = TwoSecondFile(Path.Combine(folder, "b.wav"), New Date(2020, 5, 6, 10, 0, 20))
        Ui.Run(Sub()
                   Dim frm As frmMain = StartMain()
                   frm.txtSameTimeWaveNum.Text = "2"
                   DropFiles(frm, fileA)
                   frm.cmbSameTimeWaveIndex.SelectedIndex = 1
                   DropFiles(frm, fileB)
                   frm.btnAdjustTime.PerformClick()
                   ' Series 1 gets 10 seconds of silence ahead of b.wav, written as hours, minutes
                   ' and seconds.
                   Assert.Equal({"空白時間00時00分10秒", "b.wav"}, ListItems(frm))
                   frm.cmbSameTimeWaveIndex.SelectedIndex = 0
                   ' The earliest series stays as it was.
                   Assert.Equal({"a.wav"}, ListItems(frm))
                   frm.Close()
               End Sub)
    End Sub
End Class
