''' <summary>
''' The series and their entry lists in the main window (jobs 2 to 8).
''' </summary>
Public Class ListTests

    ''' <summary>
    ''' Each name becomes a mono 8000 Hz file of 8 silent frames in one new folder. Only the names
    ''' and their order matter to these tests.
    ''' </summary>
    Private Shared Function NewFiles(ByVal ParamArray names As String()) As String()
        Dim folder As String = NewFolder()
        Return names.Select(Function(n) WriteWav(Path.Combine(folder, n), 1, 8000, New Short(7) {})).ToArray
    End Function

    ''' <summary>
    ''' Raising the series count to 3 fills the index box with three entries. Each series keeps its
    ''' own channel text and file list. A series not yet touched shows "0" and an empty list.
    ''' </summary>
    <Fact>
    Public Sub SwitchingSeriesStoresAndShowsEachChannelList()
        Ui.Run(Sub()
                   Dim frm As frmMain = StartMain()
                   frm.txtSameTimeWaveNum.Text = "3"
                   Assert.Equal(3, frm.cmbSameTimeWaveIndex.Items.Count)
                   DropFiles(frm, NewFiles("a.wav"))
                   frm.txtCH.Text = "2, 1"
                   ' Moving to series 2 must store series 0's "2, 1" and its list, because going
                   ' back to index 0 shows them again.
                   frm.cmbSameTimeWaveIndex.SelectedIndex = 2
                   Assert.Equal("0", frm.txtCH.Text)
                   Assert.Empty(frm.lstPath.Items)
                   frm.cmbSameTimeWaveIndex.SelectedIndex = 0
                   Assert.Equal("2, 1", frm.txtCH.Text)
                   Assert.Equal({"a.wav"}, ListItems(frm))
                   frm.Close()
               End Sub)
    End Sub

    ''' <summary>
    ''' Covers a non-number, an out-of-range number, and a 0 mixed with other channels. Each is
    ''' refused with its message, the index goes back to 0, and the bad text is kept.
    ''' </summary>
    <Fact>
    Public Sub BadChannelTextIsRefusedAndTheSeriesStays()
        Ui.Run(Sub()
                   Dim frm As frmMain = StartMain()
                   frm.txtSameTimeWaveNum.Text = "2"
                   For Each bad As String In {"1, x", "1001", "0, 1"}
                       Ui.Expect(Ui.Ok)
                       ' Focus moves into txtCH and then to the index box before the switch, in
                       ' the order a user would cause.
                       frm.txtCH.Focus()
                       frm.txtCH.Text = bad
                       frm.cmbSameTimeWaveIndex.Focus()
                       frm.cmbSameTimeWaveIndex.SelectedIndex = 1
                       Assert.Equal(0, frm.cmbSameTimeWaveIndex.SelectedIndex)
                       Assert.Equal(bad, frm.txtCH.Text)
                   Next
                   ' Leaves a valid channel text before the window closes.
                   frm.txtCH.Text = "1"
                   frm.Close()
               End Sub)
        Assert.Equal({"対象チャンネル番号が数値でありません.", "対象チャンネル番号が不適切です.", "全チャンネル対象の0は単独でしか指定できません."}, Ui.Messages)
    End Sub

    ''' <summary>
    ''' A file picked through the Reference button goes after the entry that was dropped first.
    ''' </summary>
    <Fact>
    Public Sub BrowsedFileIsAppended()
        Dim files As String() = NewFiles("a.wav", "b.wav")
        Ui.Run(Sub()
                   Dim frm As frmMain = StartMain()
                   DropFiles(frm, files(0))
                   Ui.Expect(Ui.FileName(files(1)))
                   frm.btnReference.PerformClick()
                   Assert.Equal({"a.wav", "b.wav"}, ListItems(frm))
                   frm.Close()
               End Sub)
    End Sub

    ''' <summary>
    ''' Each drop sorts only its own files by name and appends them: "b" and "a" arrive as a then b,
    ''' after the earlier c. Entries already in the list are not re-sorted.
    ''' </summary>
    <Fact>
    Public Sub DroppedFilesAreSortedAndAppended()
        Dim files As String() = NewFiles("c.wav", "b.wav", "a.wav")
        Ui.Run(Sub()
                   Dim frm As frmMain = StartMain()
                   DropFiles(frm, files(0))
                   DropFiles(frm, files(1), files(2))
                   Assert.Equal({"c.wav", "a.wav", "b.wav"}, ListItems(frm))
                   frm.Close()
               End Sub)
    End Sub

    ''' <summary>
    ''' An empty path is refused with one message. The full path typed next is listed by its file
    ''' name only, as "typed.wav".
    ''' </summary>
    <Fact>
    Public Sub TypedPathIsAppendedAndAnEmptyOneRefused()
        Dim files As String() = NewFiles("typed.wav")
        Ui.Run(Sub()
                   Dim frm As frmMain = StartMain()
                   Ui.Expect(Ui.Dialog(Of frmPathName)(Sub(d)
                                                           d.btnOk.PerformClick()
                                                           d.txtPathName.Text = files(0)
                                                           d.btnOk.PerformClick()
                                                       End Sub), Ui.Ok)
                   frm.btnUWSC.PerformClick()
                   Assert.Equal({"typed.wav"}, ListItems(frm))
                   frm.Close()
               End Sub)
        Assert.Equal({"ファイルパスを入力してください."}, Ui.Messages)
    End Sub

    ''' <summary>
    ''' One minute thirty seconds shows as "空白時間00時01分30秒". With a single entry it goes at the end
    ''' and becomes the selection. With three entries it goes once between each neighbouring pair,
    ''' giving five entries.
    ''' </summary>
    <Fact>
    Public Sub SilenceGoesAtTheEndOrBetweenEveryTwoEntries()
        Dim files As String() = NewFiles("a.wav", "b.wav", "c.wav")
        Dim ninetySeconds As Action(Of Form) = Ui.Dialog(Of frmSpaceTime)(Sub(d)
                                                                               d.cmbMM.SelectedIndex = 1
                                                                               d.cmbSS.SelectedIndex = 30
                                                                               d.btnOk.PerformClick()
                                                                           End Sub)
        Ui.Run(Sub()
                   Dim frm As frmMain = StartMain()
                   DropFiles(frm, files(0))
                   Ui.Expect(ninetySeconds)
                   frm.btnAddSpace.PerformClick()
                   Assert.Equal({"a.wav", "空白時間00時01分30秒"}, ListItems(frm))
                   Assert.Equal(1, frm.lstPath.SelectedIndex)

                   frm.lstPath.SelectedIndex = 1
                   frm.btnDelete.PerformClick()
                   DropFiles(frm, files(1), files(2))
                   Ui.Expect(ninetySeconds, Ui.Press("Yes"))
                   frm.btnAddSpace.PerformClick()
                   Assert.Equal({"a.wav", "空白時間00時01分30秒", "b.wav", "空白時間00時01分30秒", "c.wav"}, ListItems(frm))
                   frm.Close()
               End Sub)
    End Sub

    ''' <summary>
    ''' The dialog opens showing "1". Zero gives the only message. The accepted 4410 is listed as
    ''' "サンプル数：4410".
    ''' </summary>
    <Fact>
    Public Sub SampleCountIsAppendedAndZeroRefused()
        Ui.Run(Sub()
                   Dim frm As frmMain = StartMain()
                   Ui.Expect(Ui.Dialog(Of frmSampleNum)(Sub(d)
                                                            Assert.Equal("1", d.txtSampleNum.Text)
                                                            d.txtSampleNum.Text = "0"
                                                            d.btnOk.PerformClick()
                                                            d.txtSampleNum.Text = "4410"
                                                            d.btnOk.PerformClick()
                                                        End Sub), Ui.Ok)
                   frm.btnAddSampleNum.PerformClick()
                   Assert.Equal({"サンプル数：4410"}, ListItems(frm))
                   frm.Close()
               End Sub)
        Assert.Equal({"1以上の整数を入力してください."}, Ui.Messages)
    End Sub

    ''' <summary>
    ''' The list takes several selections, so entries 0 and 2 are deleted together, leaving b and d.
    ''' A dropped a then gives b, d, a. Up on index 2 gives b, a, d, and Down on index 0 gives a, b,
    ''' d. In both moves the selection follows the entry to index 1.
    ''' </summary>
    <Fact>
    Public Sub DeleteRemovesTheSelectionAndArrowsMoveOneEntry()
        Dim files As String() = NewFiles("a.wav", "b.wav", "c.wav", "d.wav")
        Ui.Run(Sub()
                   Dim frm As frmMain = StartMain()
                   ' ClearSelected below matters because earlier selections would otherwise stay
                   ' alongside the one being set.
                   DropFiles(frm, files)
                   frm.lstPath.SetSelected(0, True)
                   frm.lstPath.SetSelected(2, True)
                   frm.btnDelete.PerformClick()
                   Assert.Equal({"b.wav", "d.wav"}, ListItems(frm))
                   DropFiles(frm, files(0))
                   frm.lstPath.ClearSelected()
                   frm.lstPath.SelectedIndex = 2
                   frm.btnUp.PerformClick()
                   Assert.Equal({"b.wav", "a.wav", "d.wav"}, ListItems(frm))
                   Assert.Equal(1, frm.lstPath.SelectedIndex)
                   frm.lstPath.ClearSelected()
                   frm.lstPath.SelectedIndex = 0
                   frm.btnDown.PerformClick()
                   Assert.Equal({"a.wav", "b.wav", "d.wav"}, ListItems(frm))
                   Assert.Equal(1, frm.lstPath.SelectedIndex)
                   frm.Close()
               End Sub)
    End Sub
End Class
