''' <summary>
''' The settings: JalvaLor.dt4 on start and close, .owm files, the buffer size, the explanation
''' and exit (jobs 1, 13 to 16).
''' </summary>
Public Class SettingsTests

    ''' <summary>
    ''' frm.Close must write the settings: the second StartMain with fresh:=False must find what the
    ''' first form left behind.
    ''' </summary>
    <Fact>
    Public Sub SettingsSurviveClosingAndStartingAgain()
        Dim folder As String = NewFolder()
        Dim fileA As String = WriteWav(Path.Combine(folder, "a.wav"), 1, 8000, New Short(7) {})
        Dim fileB As String = WriteWav(Path.Combine(folder, "b.wav"), 1, 8000, New Short(7) {})
        Ui.Run(Sub()
                   Dim frm As frmMain = StartMain()
                   Assert.Equal("Waveファイル連結プログラム", frm.Text)
                   Assert.Equal("1", frm.txtSameTimeWaveNum.Text)
                   ' The year combo starts at 1995 (StartShown in TimeTests adds 1995 to the
                   ' index), so a fresh form showing the current year Y has index Y - 1995.
                   Assert.Equal(Today.Year - 1995, frm.cmbStartYYYY.SelectedIndex)
                   ' With two series, cmbSameTimeWaveIndex chooses which series the file list and
                   ' txtCH belong to, so a.wav goes to series 0 and b.wav to series 1.
                   frm.txtSameTimeWaveNum.Text = "2"
                   DropFiles(frm, fileA)
                   frm.txtCH.Text = "1"
                   frm.cmbSameTimeWaveIndex.SelectedIndex = 1
                   DropFiles(frm, fileB)
                   frm.Close()

                   frm = StartMain(fresh:=False)
                   Assert.Equal("2", frm.txtSameTimeWaveNum.Text)
                   ' Only a.wav shows here, so each series keeps its own list through closing and
                   ' starting again.
                   Assert.Equal({"a.wav"}, ListItems(frm))
                   Assert.Equal("1", frm.txtCH.Text)
                   ' Switching back to series 1 brings b.wav back, proving the second list was
                   ' saved as well.
                   frm.cmbSameTimeWaveIndex.SelectedIndex = 1
                   Assert.Equal({"b.wav"}, ListItems(frm))
                   frm.Close()
               End Sub)
    End Sub

    <Fact>
    Public Sub SavedSettingsOpenBackAndAFileNotOfThemIsRefused()
        ' The .owm file saved here must restore the form later, and a file not written as settings
        ' must leave the form as it is.
        Dim folder As String = NewFolder()
        Dim fileA As String = WriteWav(Path.Combine(folder, "a.wav"), 2, 8000, New Short(7) {})
        Dim saved As String = Path.Combine(folder, "set.owm")
        Dim other As String = Path.Combine(folder, "other.owm")
        File.WriteAllText(other, "not settings")
        Ui.Run(Sub()
                   Dim frm As frmMain = StartMain()
                   DropFiles(frm, fileA)
                   frm.txtCH.Text = "2"
                   frm.cmbStartYYYY.SelectedIndex = 15
                   frm.cmbDivisionHH.SelectedIndex = 24
                   frm.cmbDivisionMM.SelectedIndex = 0
                   ' The save dialog gets the file name, then the confirmation message box is
                   ' answered with OK; its text is checked at the end.
                   Ui.Expect(Ui.FileName(saved), Ui.Ok)
                   frm.mnuFileSave.PerformClick()

                   ' These changes come after saving, so the later open of set.owm must undo them.
                   frm.txtSameTimeWaveNum.Text = "3"
                   frm.cmbStartYYYY.SelectedIndex = 20
                   frm.cmbDivisionHH.SelectedIndex = 1
                   ' other.owm holds plain text: opening it shows an error message box, which OK
                   ' answers.
                   Ui.Expect(Ui.FileName(other), Ui.Ok)
                   frm.mnuFileOpen.PerformClick()
                   ' The refused file changed nothing: the values typed after saving stay.
                   Assert.Equal("3", frm.txtSameTimeWaveNum.Text)
                   Assert.Equal(20, frm.cmbStartYYYY.SelectedIndex)

                   ' Only the file name is queued: a good open shows no message box, and an
                   ' unexpected one would fail Ui.Run.
                   Ui.Expect(Ui.FileName(saved))
                   frm.mnuFileOpen.PerformClick()
                   ' "1" is the value at save time, not the "3" typed afterwards.
                   Assert.Equal("1", frm.txtSameTimeWaveNum.Text)
                   Assert.Equal({"a.wav"}, ListItems(frm))
                   Assert.Equal("2", frm.txtCH.Text)
                   Assert.Equal(15, frm.cmbStartYYYY.SelectedIndex)
                   Assert.Equal(24, frm.cmbDivisionHH.SelectedIndex)
                   frm.Close()
               End Sub)
        ' Exactly these two message boxes appear, in this order: one for the save, one for the
        ' refused file.
        Assert.Equal({"保存しました.", "ファイルを開けませんでした."}, Ui.Messages)
    End Sub

    <Fact>
    Public Sub BufferSizeIsSetAndKeptInTheSettings()
        Ui.Run(Sub()
                   Dim frm As frmMain = StartMain()
                   ' The default is 10; 2000 is out of range, so OK shows a message box (answered
                   ' by the queued OK) and the dialog stays open for 64.
                   Ui.Expect(Ui.Dialog(Of frmSetBuffer)(Sub(d)
                                                            Assert.Equal("10", d.txtBufferMB.Text)
                                                            d.txtBufferMB.Text = "2000"
                                                            d.btnOk.PerformClick()
                                                            d.txtBufferMB.Text = "64"
                                                            d.btnOk.PerformClick()
                                                        End Sub), Ui.Ok)
                   frm.mnuToolOptionItem.PerformClick()
                   ' The refused 2000 left no trace: only 64 was kept.
                   Assert.Equal(64, Settings(frm).BufferMB)
                   frm.Close()

                   frm = StartMain(fresh:=False)
                   Assert.Equal(64, Settings(frm).BufferMB)
                   frm.Close()
               End Sub)
        ' 64 was taken without a message, so the range message is the only one.
        Assert.Equal({"1以上1024以下の整数を入力してください."}, Ui.Messages)
    End Sub

    <Fact>
    Public Sub ExplanationShowsHowTheProgramIsUsed()
        Ui.Run(Sub()
                   Dim frm As frmMain = StartMain()
                   ' No OK follows: btnClose shuts the help dialog, and it shows no message box.
                   Ui.Expect(Ui.Dialog(Of frmHelp)(Sub(d)
                                                       Assert.Contains("ファイル連結開始...", d.txtHelp.Text)
                                                       d.btnClose.PerformClick()
                                                   End Sub))
                   frm.mnuFileExplain.PerformClick()
                   frm.Close()
               End Sub)
    End Sub

    <Fact>
    Public Sub ExitClosesTheWindowAndSavesTheSettings()
        Ui.Run(Sub()
                   Dim frm As frmMain = StartMain()
                   frm.txtSameTimeWaveNum.Text = "3"
                   ' Exit disposes the form and, as the restart below shows, keeps the settings as
                   ' Close does.
                   frm.mnuFileExit.PerformClick()
                   Assert.True(frm.IsDisposed)

                   frm = StartMain(fresh:=False)
                   Assert.Equal("3", frm.txtSameTimeWaveNum.Text)
                   frm.Close()
               End Sub)
    End Sub
End Class
