' Drives a setup window for merging wave files. The user builds several ordered lists of wave
' files, blank-time entries and sample-count entries, one list per series, and picks which series
' to show in cmbSameTimeWaveIndex. The user also sets a start date/time and a division length, and
' the code validates everything before handing the settings to an output dialog. All state lives
' in g_Preserve, which is loaded from a settings file in the program folder on Load, written back
' on close, and can be swapped for a saved project through the File menu. NowIndex names the
' series shown in lstPath; each list edit changes g_Preserve(NowIndex).Waves first and then calls
' EditMergeWaves to redraw, with errListIndex carrying the 1-based row to select. Setting
' txtSameTimeWaveNum.Text rebuilds the series combo, and selecting in that combo stores the
' channel text into the series being left before the new one is shown.
#Region "Imports ステートメント"

Imports System.IO

Imports System.Text.RegularExpressions

#End Region
Public Class frmMain

#Region "変数宣言"

#Region "モジュールスコープレベル"

    ''' <summary>
    ''' Holds every setting this window edits; indexing it with an integer gives one series, whose
    ''' Waves and Ches lists are changed in place by the handlers below. It is replaced as a whole
    ''' by Load and by File &gt; Open, so no handler keeps its own reference to an older object.
    ''' </summary>
    Private g_Preserve As Preserve
    ''' <summary>
    ''' Zero-based index of the series shown in lstPath. -1 means nothing is shown yet, so the next
    ''' combo selection loads a series without saving the channel text into one. -2 is set only
    ''' while a rejected channel entry pushes the combo back to its previous index.
    ''' </summary>
    Private NowIndex As Integer
    ''' <summary>
    ''' 1-based lstPath row that the next EditMergeWaves call selects and then resets to 0; 0 means
    ''' select nothing. Example: after appending to a 4-entry list it is set to 5, which selects the
    ''' new last row.
    ''' </summary>
    Private errListIndex As Integer
    ''' <summary>
    ''' Base output path chosen in the save dialog; an empty string keeps the save-dialog loop in
    ''' btnOk_Click and btnArea_Click running.
    ''' </summary>
    Private WaveFilePathName As String


#End Region

#End Region

#Region "メソッド定義"

#Region "フォーム"

#Region "終了"
    ''' <summary>
    ''' Runs however the form closes, including through the Exit menu's Me.Close, so the Exit menu
    ''' needs no save of its own.
    ''' </summary>
    Private Sub frmMain_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing

        'ファイルに保存
        Dim DtFilePath As String = My.Application.Info.DirectoryPath & "\JalvaLor.dt4"
        ' Settings are saved to JalvaLor.dt4 in the program folder on every close, so the next
        ' Load starts where this session ended.
        g_Preserve.FileWrite(DtFilePath)

    End Sub
#End Region

#Region "読込"
    ''' <summary>
    ''' Order matters here: each combo is filled before its SelectedIndex is set, and
    ''' txtSameTimeWaveNum.Text is set last so that its TextChanged handler fills the series combo,
    ''' whose selection then loads the first series into the list.
    ''' </summary>
    Private Sub Form1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        errListIndex = 0
        Dim L1 As Integer
        Dim DtFilePath As String = My.Application.Info.DirectoryPath & "\JalvaLor.dt4"

        ' A failed read may leave the object partly filled, so it is thrown away and replaced by a
        ' fresh default object.
        g_Preserve = New Preserve
        If g_Preserve.FileRead(DtFilePath) = False Then
            g_Preserve = New Preserve
        End If
        ' No series is shown yet; -1 also keeps the first combo selection from writing txtCH into
        ' a series.
        NowIndex = -1
        '開始日
        For L1 = 1995 To 2050
            cmbStartYYYY.Items.Add(L1.ToString)
        Next
        For L1 = 1 To 12
            cmbStartMM.Items.Add(L1.ToString)
        Next
        For L1 = 1 To 31
            cmbStartDD.Items.Add(L1.ToString)
        Next
        For L1 = 0 To 23
            cmbStartHH.Items.Add(L1.ToString)
        Next
        For L1 = 0 To 59
            cmbStartNN.Items.Add(L1.ToString)
            cmbStartSS.Items.Add(L1.ToString)
        Next
        ' Each combo index is its value minus the value of its first item: years start at 1995,
        ' months and days at 1, and hours, minutes and seconds at 0. Example: year 1995 + n is
        ' index n, and month 7 is index 6.
        cmbStartYYYY.SelectedIndex = g_Preserve.StartDate.Year - 1995
        cmbStartMM.SelectedIndex = g_Preserve.StartDate.Month - 1
        cmbStartDD.SelectedIndex = g_Preserve.StartDate.Day - 1
        cmbStartHH.SelectedIndex = g_Preserve.StartDate.Hour
        cmbStartNN.SelectedIndex = g_Preserve.StartDate.Minute
        cmbStartSS.SelectedIndex = g_Preserve.StartDate.Second

        '分割データ時間
        For L1 = 0 To 24
            ' Hours run from 0 to 24, so a division of exactly one day can be shown and chosen.
            cmbDivisionHH.Items.Add(L1.ToString)
        Next
        For L1 = 0 To 59
            cmbDivisionMM.Items.Add(L1.ToString)
            cmbDivisionSS.Items.Add(L1.ToString)
        Next
        ' A TimeSpan keeps whole days apart from Hours, so the days are folded back into hours.
        ' Example: 1 day 0 h gives index 24; 2 h 30 min gives index 2 here and index 30 in
        ' cmbDivisionMM.
        cmbDivisionHH.SelectedIndex = g_Preserve.DivisionTime.Days * 24 + g_Preserve.DivisionTime.Hours
        cmbDivisionMM.SelectedIndex = g_Preserve.DivisionTime.Minutes
        cmbDivisionSS.SelectedIndex = g_Preserve.DivisionTime.Seconds

        ' Set last on purpose: TextChanged rebuilds the series combo from this value, and that
        ' rebuild selects a series.
        txtSameTimeWaveNum.Text = g_Preserve.SameTimeWaveNum.ToString

    End Sub
#End Region

#End Region

#Region "CH方向wavファイル数の数値チェック"
    ''' <summary>
    ''' Runs on every keystroke, so non-numeric text and values outside 1 to 100 are simply ignored
    ''' here; the Validating handler reports them when focus leaves. Selecting an item in the
    ''' rebuilt combo raises its SelectedIndexChanged, which loads that series into the list.
    ''' </summary>
    Private Sub txtSameTimeWaveNum_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtSameTimeWaveNum.TextChanged

        '=============================================================================
        '機能：値が1以上100以下の数字であれば、ComboBoxに1から値までの数字を入れる
        '     選択中の番号が範囲内であれば、その番号を選択したままにする
        '       
        '=============================================================================
        Dim BeforeIndex As Integer
        Dim ComNum As Integer
        Dim L1 As Integer

        If Not IsNumeric(txtSameTimeWaveNum.Text) Then Return
        If CDbl(txtSameTimeWaveNum.Text) < 1 Then Return
        If CDbl(txtSameTimeWaveNum.Text) > 100 Then Return

        ' CInt rounds any fraction that passed the CDbl checks; the box text itself is only
        ' rewritten in the Validated handler.
        ComNum = CInt(txtSameTimeWaveNum.Text)
        g_Preserve.SameTimeWaveNum = ComNum
        ' The current series stays selected if it still exists. Example: series 5 (index 4)
        ' selected and the count lowered to 3 gives index 0; -1, meaning nothing selected yet,
        ' also gives 0.
        BeforeIndex = cmbSameTimeWaveIndex.SelectedIndex
        If BeforeIndex > ComNum - 1 OrElse BeforeIndex < 0 Then
            BeforeIndex = 0
        End If
        ' BeginUpdate and EndUpdate keep the combo from redrawing while up to 100 items are
        ' re-added.
        cmbSameTimeWaveIndex.BeginUpdate()
        cmbSameTimeWaveIndex.Items.Clear()
        For L1 = 1 To ComNum
            cmbSameTimeWaveIndex.Items.Add(L1.ToString)
        Next
        ' Clear left SelectedIndex at -1, so this assignment always counts as a change, and
        ' SelectedIndexChanged reloads the selected series.
        cmbSameTimeWaveIndex.SelectedIndex = BeforeIndex
        cmbSameTimeWaveIndex.EndUpdate()

        ' Start-time alignment needs two or more series and an entry in each of the first
        ' SameTimeWaveNum series; the loop disables the button at the first empty one it finds.
        If g_Preserve.SameTimeWaveNum > 1 Then
            btnAdjustTime.Enabled = True
            For L1 = 1 To g_Preserve.SameTimeWaveNum
                If g_Preserve(L1 - 1).Waves.Count < 1 Then
                    btnAdjustTime.Enabled = False
                    Exit For
                End If
            Next
        Else
            btnAdjustTime.Enabled = False
        End If

    End Sub
#End Region

#Region "CH方向wavファイル数の数値チェック"
    ''' <summary>
    ''' Keeps focus in the box while its text is non-numeric or outside 1 to 100; setting e.Cancel
    ''' to True blocks the focus change. The check is skipped when the active control does not cause
    ''' validation.
    ''' </summary>
    Private Sub txtSameTimeWaveNum_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtSameTimeWaveNum.Validating
        '=============================================================================
        '機能：値が適切な値でなければエラーをだしてフォーカスを戻す  
        '       
        '=============================================================================

        If Not Me.ActiveControl.CausesValidation Then Return
        If Not IsNumeric(txtSameTimeWaveNum.Text) Then
            MsgBox("１以上の数値を入力してください.", MsgBoxStyle.Information)
            e.Cancel = True
            Return
        End If
        ' Example: 0.5 and 101 are refused here; 2.5 passes and is rounded by the Validated
        ' handler.
        If CDbl(txtSameTimeWaveNum.Text) < 1 OrElse CDbl(txtSameTimeWaveNum.Text) > 100 Then
            MsgBox("1以上100以下の数値を入力してください." _
                   , MsgBoxStyle.Information)
            e.Cancel = True
            Return
        End If

    End Sub
#End Region

    ''' <summary>
    ''' Runs only after Validating passed, so the text is numeric and within range when CInt reads
    ''' it. The combo rebuild below uses the same keep-or-reset selection rule as TextChanged.
    ''' </summary>
    Private Sub txtSameTimeWaveNum_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtSameTimeWaveNum.Validated
        '=============================================================================
        '機能：検証後、値を整数で表示し直し、ComboBoxに番号を入れ直す
        '       
        '=============================================================================
        If Not Me.ActiveControl.CausesValidation Then Return
        Dim BeforeIndex As Integer
        Dim ComNum As Integer
        Dim L1 As Integer
        ComNum = CInt(txtSameTimeWaveNum.Text)
        ' Example: 2.5 becomes 2 through CInt's rounding to even, and the box then shows 2; a
        ' changed text raises TextChanged once more.
        txtSameTimeWaveNum.Text = ComNum.ToString
        g_Preserve.SameTimeWaveNum = ComNum
        BeforeIndex = cmbSameTimeWaveIndex.SelectedIndex
        If BeforeIndex > ComNum - 1 OrElse BeforeIndex < 0 Then
            BeforeIndex = 0
        End If
        cmbSameTimeWaveIndex.BeginUpdate()
        cmbSameTimeWaveIndex.Items.Clear()
        For L1 = 1 To ComNum
            cmbSameTimeWaveIndex.Items.Add(L1.ToString)
        Next
        cmbSameTimeWaveIndex.SelectedIndex = BeforeIndex
        cmbSameTimeWaveIndex.EndUpdate()
    End Sub

#Region "Waveファイルのドラック＆ドロップ"
    ''' <summary>
    ''' Dropped paths are appended to the shown series without any check of their extension or
    ''' content; they are only read when OK or the extract button runs SetWaveInfo on each entry.
    ''' </summary>
    Private Sub lstPath_DragDrop(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles lstPath.DragDrop

        '=============================================================================
        '機能：Waveファイルの集合をドロップしたときソート後追加される 
        '=============================================================================

        Dim mWaveWork As MergeWave
        Dim filenames() As String
        Dim filename As String

        'ファイル名を配列で取得

        filenames = CType(CType(e.Data.GetData(DataFormats.FileDrop), String()).Clone(), String())
        ' Array.Sort compares whole path strings, so numbered names sort character by character
        ' rather than by value: rec10.wav comes before rec2.wav.
        Array.Sort(filenames)

        '追加
        For Each filename In filenames
            mWaveWork = New MergeWave
            mWaveWork.FullPath = filename
            g_Preserve(NowIndex).Waves.Add(mWaveWork)
            mWaveWork = Nothing
        Next

        ' Several files may arrive at once, so no row is selected after the redraw.
        errListIndex = 0
        EditMergeWaves(True)

    End Sub
#End Region

#Region "Waveファイルのドラック＆ドロップのドラック"
    Private Sub lstPath_DragEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles lstPath.DragEnter

        ' Only file drops get the copy cursor; with None, no DragDrop event is raised for other
        ' kinds of data.
        If e.Data.GetDataPresent(DataFormats.FileDrop) Then
            e.Effect = DragDropEffects.Copy
        Else
            e.Effect = DragDropEffects.None
        End If

    End Sub
#End Region

#Region "空白時間追加"
    ''' <summary>
    ''' Builds one label entry such as 空白時間01時02分03秒 for 1 h 2 min 3 s. EditMergeWaves shows such
    ''' entries whole because of their prefix, instead of treating them as file paths.
    ''' </summary>
    Private Sub btnAddSpace_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAddSpace.Click

        '===============================================================================
        '機能：空白時間を一覧に追加する（行間全てか末尾に追加）
        '=============================================================================

        Dim Dis As DialogResult
        Dim spaceTime As New TimeSpan(0, 0, 0)
        Dim WaveFullPath As String
        Dim Wave As MergeWave
        Dim L1 As Integer

        Dim fpath As New frmSpaceTime
        If fpath.ShowDialog = DialogResult.OK Then
            ' Only a positive time is added; a zero time from the dialog adds nothing.
            If TimeSpan.Compare(fpath.m_Time, spaceTime) = 1 Then

                ' Only the Hours, Minutes and Seconds parts go into the label, so a whole-day part
                ' of m_Time is not written.
                WaveFullPath = "空白時間" & Format(fpath.m_Time.Hours, "00時") & Format(fpath.m_Time.Minutes, "00分") & Format(fpath.m_Time.Seconds, "00秒")
                ' With 0 or 1 entries there is no gap between rows, so the entry is appended
                ' without asking.
                If g_Preserve(NowIndex).Waves.Count > 1 Then
                    Dis = MessageBox.Show( _
                                          "行間全てに挿入しますか？" & vbCrLf & "「いいえ」なら末尾に挿入します." _
                                          , "空白時間の挿入" _
                                          , MessageBoxButtons.YesNo _
                                          , MessageBoxIcon.Question _
                                          , MessageBoxDefaultButton.Button2)
                Else
                    Dis = Windows.Forms.DialogResult.No
                End If
                If Dis = Windows.Forms.DialogResult.No Then
                    Wave = New MergeWave
                    Wave.FullPath = WaveFullPath
                    g_Preserve(NowIndex).Waves.Add(Wave)
                    Wave = Nothing
                    ' After the append, Count equals the new entry's 1-based row, so that entry
                    ' ends up selected.
                    errListIndex = g_Preserve(NowIndex).Waves.Count
                    EditMergeWaves(True)
                Else
                    ' The For bound is read once, before the inserts grow the list. Each insert
                    ' lands at L1*2-1 because every earlier gap has already gained an entry.
                    ' Example: A,B,C gives inserts at index 1 and then at index 3, producing
                    ' A,S,B,S,C.
                    For L1 = 1 To g_Preserve(NowIndex).Waves.Count - 1
                        Wave = New MergeWave
                        Wave.FullPath = WaveFullPath
                        g_Preserve(NowIndex).Waves.Insert(L1 * 2 - 1, Wave)
                        Wave = Nothing
                    Next
                    errListIndex = 0
                    EditMergeWaves(True)

                End If
            End If
        End If

    End Sub
#End Region

#Region "Waveファイルの参照"
    Private Sub btnReference_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnReference.Click

        '=============================================================================
        '機能：ファイル参照
        '         複数選択可
        '=============================================================================

        Dim Wave As MergeWave
        Dim L1 As Integer

        With OpenFileDialog1
            .CheckFileExists = True
            .ShowReadOnly = True
            .Filter = "Wave files (*.wav)|*.wav|All files (*.*)|*.*"
            .FilterIndex = 1
            .Multiselect = True
            .Title = "連結するWaveファイルの指定"
            .FileName = ""
            ' Files are appended in the order the dialog returns them, without sorting as drag and
            ' drop does.
            If .ShowDialog = DialogResult.OK Then
                For L1 = 1 To .FileNames.Length
                    Wave = New MergeWave
                    Wave.FullPath = .FileNames(L1 - 1)
                    g_Preserve(NowIndex).Waves.Add(Wave)
                    Wave = Nothing
                Next
                ' A single chosen file ends up selected after the redraw; with several files no
                ' row is selected.
                If .FileNames.Length = 1 Then
                    errListIndex = g_Preserve(NowIndex).Waves.Count
                Else
                    errListIndex = 0
                End If
                EditMergeWaves(True)
            End If
        End With

    End Sub
#End Region

#Region "Waveファイルの削除"
    Private Sub btnDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDelete.Click

        '=============================================================================
        '機能：選択されたアイテムを削除する
        '=============================================================================

        Dim sel As Integer
        Dim L1 As Integer

        sel = lstPath.SelectedIndices.Count
        If sel < 1 Then Return
        ' Rows are removed from the highest selected index down, because SelectedIndices is in
        ' ascending order and removing a lower index first would shift the ones after it. Example:
        ' with rows 1 and 3 selected, index 3 goes first, then index 1. lstPath itself is
        ' unchanged until EditMergeWaves, so SelectedIndices stays stable during the loop.
        For L1 = sel To 1 Step -1
            g_Preserve(NowIndex).Waves.RemoveAt(lstPath.SelectedIndices(L1 - 1))
        Next

        errListIndex = 0
        EditMergeWaves(True)

    End Sub
#End Region

#Region "現在時間方向wav一覧取得"
    ''' <summary>
    ''' Stores the channel text into the series being left (the old NowIndex) and then shows the
    ''' newly picked series. On bad channel text, NowIndex becomes -2 and the combo is pushed back
    ''' to the old index; the nested call this raises only restores NowIndex, and it leaves the list
    ''' and txtCH as they were.
    ''' </summary>
    Private Sub cmbSameTimeWaveIndex_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbSameTimeWaveIndex.SelectedIndexChanged

        '=============================================================================
        '機能：現在の時間軸に沿った一覧リストにする 
        '=============================================================================

        Dim selIndex As Integer
        Dim nowSelIndex As Integer
        Dim reObj As Regex
        Dim splitString() As String
        Dim splitOne As String
        Dim numberOne As String

        selIndex = cmbSameTimeWaveIndex.SelectedIndex
        nowSelIndex = NowIndex

        '選択チャンネルチェック
        If selIndex < 0 Then Return

        ' An index of -1, set by callers that want to force a later reselection, returns above. A
        ' NowIndex below 0 means there is no series to save the channel text into.
        If NowIndex >= 0 Then

            ' The pattern splits on any run of commas together with the spaces around them: '1 ,
            ' 2,,3' gives 1, 2 and 3. An empty box gives one empty element, which the IsNumeric
            ' test rejects.
            reObj = New Regex("\s*[,]+\s*")
            splitString = reObj.Split(txtCH.Text)

            '分割数が０はありえない
            If splitString.Length < 1 Then
                MsgBox("対象チャンネル番号が指定されていません." _
                       , MsgBoxStyle.Critical)
                NowIndex = -2
                cmbSameTimeWaveIndex.SelectedIndex = nowSelIndex
                txtCH.Focus()
                Exit Sub
            End If

            '対象チャンネルがおかしいものが有ればエラーにする
            For Each numberOne In splitString
                If Not IsNumeric(numberOne) Then
                    MsgBox("対象チャンネル番号が数値でありません." _
                           , MsgBoxStyle.Critical)
                    NowIndex = -2
                    cmbSameTimeWaveIndex.SelectedIndex = nowSelIndex
                    txtCH.Focus()
                    Exit Sub
                End If
                ' The accepted range is 0 to 1000. By the message below, 0 stands for all channels
                ' and is accepted only as the sole entry.
                If CDbl(numberOne) < 0 OrElse CDbl(numberOne) > 1000 Then
                    MsgBox("対象チャンネル番号が不適切です." _
                           , MsgBoxStyle.Critical)
                    NowIndex = -2
                    cmbSameTimeWaveIndex.SelectedIndex = nowSelIndex
                    txtCH.Focus()
                    Exit Sub
                End If
                ' CInt only sees values that already passed the range test above.
                If CInt(numberOne) = 0 AndAlso splitString.Length <> 1 Then
                    MsgBox("全チャンネル対象の0は単独でしか指定できません." _
                           , MsgBoxStyle.Critical)
                    NowIndex = -2
                    cmbSameTimeWaveIndex.SelectedIndex = nowSelIndex
                    txtCH.Focus()
                    Exit Sub
                End If
            Next

            ' The channel list is replaced rather than merged, so a number removed from the box is
            ' removed from the series.
            g_Preserve(NowIndex).Ches.Clear()
            For Each splitOne In splitString
                g_Preserve(NowIndex).Ches.Add(CInt(splitOne))
            Next
        End If


        ' -2 is only seen in the nested call raised by restoring the combo. That call takes the
        ' restored index without redrawing, because the list still shows that series.
        If NowIndex = -2 Then
            NowIndex = selIndex
        Else

            NowIndex = selIndex

            ' Passing False also reloads txtCH from the new series' channel list.
            EditMergeWaves(False)

        End If

    End Sub
#End Region

#Region "mergeWaveの内容変更の一覧"
    ''' <summary>
    ''' Redraws lstPath from g_Preserve(NowIndex).Waves, selects row errListIndex if one is set, and
    ''' recomputes which of the delete, move and align buttons are enabled. With listOnly False it
    ''' also rewrites txtCH from the series' channel list, which only the series switch asks for.
    ''' </summary>
    Private Sub EditMergeWaves(ByVal listOnly As Boolean)

        '=============================================================================
        '機能：現在の時間軸に沿った一覧リストにする listOnly=True リストのみ
        '=============================================================================

        Dim MergeWaveWork As MergeWave
        Dim L1 As Integer
        Dim TextCh As String
        Dim CHNum As Integer

        '一覧をクリア
        lstPath.Items.Clear()

        lstPath.BeginUpdate()
        For Each MergeWaveWork In g_Preserve(NowIndex).Waves
            ' Blank-time labels (4-character prefix) and sample-count labels (6-character prefix,
            ' colon included) are shown as stored. Every other entry is taken as a path and shown
            ' by file name only, so two files of the same name in different folders look alike in
            ' the list.
            With lstPath.Items
                '空白時間とサンプル数はそのまま、ファイルはファイル名のみ表示する
                If Strings.Mid(MergeWaveWork.FullPath, 1, 4) = "空白時間" _
                    OrElse Strings.Mid(MergeWaveWork.FullPath, 1, 6) = "サンプル数：" Then
                    .Add(MergeWaveWork.FullPath)
                Else
                    .Add(Path.GetFileName(MergeWaveWork.FullPath))
                End If
            End With
        Next
        ' The selection is set before EndUpdate. The index is 1-based, so 0 leaves nothing
        ' selected.
        If errListIndex > 0 Then
            lstPath.SelectedIndex = errListIndex - 1
            errListIndex = 0
        End If

        lstPath.EndUpdate()
        '順序操作ボタンの有効無効
        If g_Preserve(NowIndex).Waves.Count < 1 Then
            btnDelete.Enabled = False
            btnAdjustTime.Enabled = False
        Else
            btnDelete.Enabled = True
            ' Same rule as in TextChanged: alignment needs two or more series, with no empty list
            ' among the first SameTimeWaveNum of them.
            If g_Preserve.SameTimeWaveNum > 1 Then
                btnAdjustTime.Enabled = True
                For L1 = 1 To g_Preserve.SameTimeWaveNum
                    If g_Preserve(L1 - 1).Waves.Count < 1 Then
                        btnAdjustTime.Enabled = False
                        Exit For
                    End If
                Next
            Else
                btnAdjustTime.Enabled = False
            End If

        End If
        ' Moving a row up or down needs at least two rows.
        If g_Preserve(NowIndex).Waves.Count < 2 Then
            btnUp.Enabled = False
            btnDown.Enabled = False
        Else
            btnUp.Enabled = True
            btnDown.Enabled = True
        End If

        ' Example: channels 1 and 3 become '1, 3', which the comma pattern splits back into the
        ' same two numbers.
        If listOnly = False Then
            TextCh = ""
            For Each CHNum In g_Preserve(NowIndex).Ches
                If TextCh = "" Then
                    TextCh = CHNum.ToString
                Else
                    TextCh = TextCh & ", " & CHNum.ToString
                End If
            Next

            txtCH.Text = TextCh

        End If

    End Sub
#End Region

#Region "OKボタンクリック"
    ''' <summary>
    ''' The checks run in a fixed order and stop at the first failure: series count, channel text,
    ''' start date, wave info for every entry, format agreement within each series, format agreement
    ''' across series, and then output size. Only after all of them pass is the output path asked
    ''' for and the work handed to frmCancel.
    ''' </summary>
    Private Sub btnOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOk.Click

        '=============================================================================
        '機能：入力チェック「値が適切な値でなければエラーをだしてフォーカスを戻す
        '      時間軸に沿って連結してOK
        '      ファイル保存
        '=============================================================================

        If Not IsNumeric(txtSameTimeWaveNum.Text) Then
            MsgBox("１以上の数値を入力してください.", MsgBoxStyle.Information)
            txtSameTimeWaveNum.SelectAll()
            txtSameTimeWaveNum.Focus()
            Return
        End If
        If CDbl(txtSameTimeWaveNum.Text) < 1 OrElse CDbl(txtSameTimeWaveNum.Text) > 100 Then
            MsgBox("1以上100以下の数値を入力してください." _
                   , MsgBoxStyle.Information)
            txtSameTimeWaveNum.SelectAll()
            txtSameTimeWaveNum.Focus()
            Return
        End If

        '選択チャンネルチェック
        Dim stp As Double
        Dim Frames As ULong
        Dim BlockAlign As ULong
        Dim L1 As Integer
        Dim L2 As Integer
        Dim stpInfo As MergeWave
        Dim reObj As Regex
        Dim splitString() As String
        Dim splitOne As String
        Dim numberOne As String

        reObj = New Regex("\s*[,]+\s*")
        splitString = reObj.Split(txtCH.Text)

        '分割数が０はありえない
        If splitString.Length < 1 Then
            MsgBox("対象チャンネル番号が指定されていません." _
                   , MsgBoxStyle.Critical)
            txtCH.Focus()
            Exit Sub
        End If

        '対象チャンネルがおかしいものが有ればエラーにする
        For Each numberOne In splitString
            If Not IsNumeric(numberOne) Then
                MsgBox("対象チャンネル番号が数値でありません." _
                       , MsgBoxStyle.Critical)
                txtCH.Focus()
                Exit Sub
            End If
            If CDbl(numberOne) < 0 OrElse CDbl(numberOne) > 1000 Then
                MsgBox("対象チャンネル番号が不適切です." _
                       , MsgBoxStyle.Critical)
                txtCH.Focus()
                Exit Sub
            End If
            If CInt(numberOne) = 0 AndAlso splitString.Length <> 1 Then
                MsgBox("全チャンネル対象の0は単独でしか指定できません." _
                       , MsgBoxStyle.Critical)
                txtCH.Focus()
                Exit Sub
            End If
        Next

        ' Only the shown series receives the channel text; other series keep what was stored when
        ' the user last left them.
        g_Preserve(NowIndex).Ches.Clear()
        For Each splitOne In splitString
            g_Preserve(NowIndex).Ches.Add(CInt(splitOne))
        Next

        '開始時間、分割時間取得
        If cmbStartDD.SelectedIndex + 1 > Date.DaysInMonth(cmbStartYYYY.SelectedIndex + 1995, cmbStartMM.SelectedIndex + 1) Then
            ' The day combo offers 1 to 31 for every month, so DaysInMonth catches days past the
            ' month end. Example: day 30 in February is refused for every year.
            MsgBox("存在しない日付です.", MsgBoxStyle.Critical)
            cmbStartDD.Focus()
            Exit Sub
        End If
        g_Preserve.StartDate = New DateTime(cmbStartYYYY.SelectedIndex + 1995, cmbStartMM.SelectedIndex + 1, cmbStartDD.SelectedIndex + 1, cmbStartHH.SelectedIndex, cmbStartNN.SelectedIndex, cmbStartSS.SelectedIndex)
        '一旦はスキップ開始時間と開始時間を同じ時間にする
        g_Preserve.SkipStartDate = g_Preserve.StartDate
        ' With hours index 24 and minutes and seconds at 0, this is exactly one day; the TimeSpan
        ' constructor carries hours over 23 into Days.
        g_Preserve.DivisionTime = New TimeSpan(cmbDivisionHH.SelectedIndex, cmbDivisionMM.SelectedIndex, cmbDivisionSS.SelectedIndex)
        '１ファイルの時間は分割時間にする
        g_Preserve.OneFileTime = g_Preserve.DivisionTime
        '最大作成ファイル数は0にする（全部作る）
        g_Preserve.CreateFileMaxNum = 0

        '時間軸に沿ったWaveファイル数を求める
        g_Preserve.SetSameTimeWaveNum()

        'Waveの情報があるか調べる
        For L1 = 1 To g_Preserve.MergeWavesesCount
            ' First pass: SetWaveInfo runs on every entry of every series. On failure errListIndex
            ' holds the 1-based row, and the combo is set to -1 and then to the series. That makes
            ' SelectedIndexChanged run even when the series is already shown, redrawing it with
            ' the failing row selected.
            For L2 = 1 To g_Preserve.Item(L1 - 1).Waves.Count
                With g_Preserve(L1 - 1).Waves.Item(L2 - 1)
                    If .SetWaveInfo() = False Then
                        MsgBox("Waveファイルの情報が取得できませんでした." _
                               , MsgBoxStyle.Critical)
                        cmbSameTimeWaveIndex.SelectedIndex = -1
                        errListIndex = L2
                        cmbSameTimeWaveIndex.SelectedIndex = L1 - 1
                        Exit Sub
                    End If

                End With
            Next
        Next
        '各データの第１のファイルと形式が同じか調べる
        For L1 = 1 To g_Preserve.MergeWavesesCount
            ' Second pass: each series' own first file is the reference for all of its entries,
            ' checked together with GetMaxChNo for that series.
            stpInfo = g_Preserve(L1 - 1).GetFirstMergeWaveInfo()
            ' This failure selects no row, because errListIndex is not set before the reselection.
            If stpInfo Is Nothing Then
                MsgBox("Waveファイルが指定されていません." _
                       , MsgBoxStyle.Critical)
                cmbSameTimeWaveIndex.SelectedIndex = -1
                cmbSameTimeWaveIndex.SelectedIndex = L1 - 1
                Exit Sub
            End If
            For L2 = 1 To g_Preserve(L1 - 1).Waves.Count
                With g_Preserve(L1 - 1).Waves.Item(L2 - 1)
                    If .SetWaveInfoSequence(stpInfo, g_Preserve(L1 - 1).GetMaxChNo()) = False Then
                        MsgBox("Waveファイルの形式が一致しませんでした." _
                               , MsgBoxStyle.Critical)
                        cmbSameTimeWaveIndex.SelectedIndex = -1
                        errListIndex = L2
                        cmbSameTimeWaveIndex.SelectedIndex = L1 - 1
                        Exit Sub
                    End If
                End With
            Next
        Next

        '各データ同じMergeWavesesIndexのファイルの形式が同じか調べる
        stpInfo = g_Preserve(0).GetFirstMergeWaveInfo()

        ' Third pass: every entry of every series is checked against the first
        ' file of series 1, so all series share one format.
        For L1 = 1 To g_Preserve.MergeWavesesCount
            For L2 = 1 To g_Preserve(L1 - 1).Waves.Count
                With g_Preserve(L1 - 1).Waves.Item(L2 - 1)
                    If .CheckWaveInfoBySide(stpInfo) = False Then
                        MsgBox("他の時系列データのWaveファイルと形式が一致しませんでした." _
                               , MsgBoxStyle.Critical)
                        cmbSameTimeWaveIndex.SelectedIndex = -1
                        errListIndex = L2
                        cmbSameTimeWaveIndex.SelectedIndex = L1 - 1
                        Exit Sub
                    End If
                End With
            Next
        Next

        '分割時間分のWaveファイル１ファイルのサイズを求める

        stp = g_Preserve.DivisionTime.TotalSeconds
        ' Frames is the sample count of one division file, cut down to GetMaxSamples when the
        ' inputs are shorter. Example: a 1 h division at 48000 Hz gives 172,800,000 frames.
        Frames = CULng(Fix(stp * g_Preserve(0).GetFirstMergeWaveInfo.Hz))
        If g_Preserve.GetMaxSamples < Frames Then
            Frames = g_Preserve.GetMaxSamples
        End If

        ' Bytes per frame are channels times bits per sample divided by 8, and 36 is the header
        ' part counted in the 32-bit RIFF size field. Example: 8 channels of 16 bits give 16 bytes
        ' per frame, so 172,800,000 frames make 2,764,800,036, under the limit; a 2 h division
        ' would make 5,529,600,036 and be refused.
        BlockAlign = CULng(g_Preserve.GetAllChannels * g_Preserve(0).GetFirstMergeWaveInfo.Bit / 8)
        If CULng(BlockAlign * Frames + 36) > UInt32.MaxValue Then
            MsgBox("Waveファイルの最大サイズ（4GB）を超えてしまいます." _
                   , MsgBoxStyle.Critical)
            cmbDivisionHH.Focus()
            Exit Sub
        End If

        MsgBox("チェックＯＫでした。出力するWaveファイル名を指定してください", MsgBoxStyle.OkOnly)

        WaveFilePathName = ""
        SaveFileDialog1.FileName = ""
        ' OverwritePrompt is off because the check below looks for the first numbered name derived
        ' from the choice: out\rec.wav is tested as out\rec-0001.wav. Answering No clears the path
        ' and reopens the dialog, and Cancel leaves without any output.
        Do
            With SaveFileDialog1
                .Filter = "Wave files (*.wav)|*.wav"
                .FilterIndex = 1
                .Title = "作成するWaveファイルの指定（分割番号が付与されます）"
                .OverwritePrompt = False
                If .ShowDialog() <> Windows.Forms.DialogResult.OK Then Exit Sub
                WaveFilePathName = .FileName
                If File.Exists(Path.GetDirectoryName(WaveFilePathName) & "\" & Path.GetFileNameWithoutExtension(WaveFilePathName) & "-0001.wav") Then
                    Dim Dis As Windows.Forms.DialogResult
                    Dis = MessageBox.Show( _
                        "作成するファイルと同じ名前のファイルがあります。上書きしますか？" _
                        , "ファイルの新規作成" _
                        , MessageBoxButtons.YesNo _
                        )
                    If Dis <> Windows.Forms.DialogResult.Yes Then
                        WaveFilePathName = ""
                    End If

                End If

            End With
        Loop Until WaveFilePathName <> ""

        ' The dialog receives a reference to the same settings object, not a copy, together with
        ' the chosen base path, and is shown modally.
        Dim fpath As New frmCancel
        fpath.m_Preserve = g_Preserve
        fpath.m_WaveFilePathName = WaveFilePathName
        fpath.ShowDialog()

    End Sub
#End Region

#Region "テスト実行ボタン"
    Private Sub btnTest_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnTest.Click

    End Sub
#End Region

#Region "ファイル追加に説明表示"
    Private Sub lstPath_MouseLeave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lstPath.MouseLeave

        'ツールチップのアクティブをいったん消して再度設定することでリセットする
        ToolTip1.Active = False
        ToolTip1.Active = True

    End Sub
#End Region

#Region "対象CHに説明"
    Private Sub txtCH_MouseLeave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtCH.MouseLeave

        'ツールチップのアクティブをいったん消して再度設定することでリセットする
        ToolTip1.Active = False
        ToolTip1.Active = True

    End Sub
#End Region

#Region "ファイル説明メニュー"
    Private Sub mnuFileExplainItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuFileExplain.Click

        'ファイル説明メニュー
        Dim fpath As New frmHelp
        fpath.ShowDialog()

    End Sub
#End Region

#Region "ファイル終了メニュー"
    Private Sub mnuFileExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuFileExit.Click
        '=============================================================================
        '機能：ファイル終了メニュークリック
        '=============================================================================
        Me.Close()
    End Sub
#End Region

#Region "Waveファイルから開始時間読込み"
    ''' <summary>
    ''' Start time = last write time of the first file − its playing time − the blank time before
    ''' it, shown in the date combos.
    ''' </summary>
    Private Sub btnReadTime_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnReadTime.Click
        '=============================================================================
        '機能：一覧の最初のWaveファイルの更新日付と長さ＋空白時間から開始時間を求める
        '=============================================================================
        Dim spaceTime As New TimeSpan(0, 0, 0)
        Dim waveSpanTime As TimeSpan
        Dim startTime As DateTime
        If Me.NowIndex < 0 Then Return
        ' spaceTime starts at zero; whatever GetFirstMergeWaveInfoAndSpaceTime leaves in it is
        ' subtracted below.
        Dim mg As MergeWave = Me.g_Preserve(NowIndex).GetFirstMergeWaveInfoAndSpaceTime(spaceTime)
        If mg Is Nothing Then
            MsgBox("一覧にWaveファイルが指定されていません." _
                   , MsgBoxStyle.Critical)
            ' Setting -1 and then NowIndex reruns SelectedIndexChanged for the shown series, which
            ' redraws it and stores the current channel text.
            Me.cmbSameTimeWaveIndex.SelectedIndex = -1
            Me.cmbSameTimeWaveIndex.SelectedIndex = NowIndex
            Exit Sub
        End If
        'WavFomatの情報ゲット（サンプル数を得る為）
        If mg.SetWaveInfo() = False Then
            MsgBox("Waveファイルの情報が取得できませんでした." _
                   , MsgBoxStyle.Critical)
            Me.cmbSameTimeWaveIndex.SelectedIndex = -1
            Me.cmbSameTimeWaveIndex.SelectedIndex = NowIndex
            Exit Sub
        End If
        'startTimeはWavファイルの変更日時
        startTime = File.GetLastWriteTime(mg.FullPath)
        ' Playing time is SampleNum divided by Hz, both filled by SetWaveInfo above. Example: last
        ' written at 10:30:00, with 1,728,000 samples at 48000 Hz (36 s) and 5 minutes of leading
        ' blank, gives 10:24:24.
        waveSpanTime = TimeSpan.FromSeconds(mg.SampleNum / mg.Hz)
        'ファイルの長さと先頭の空白時間を引いて開始時間を求める
        startTime = startTime.Subtract(waveSpanTime)
        startTime = startTime.Subtract(spaceTime)
        ' The combos take only whole seconds, so any fraction of a second is dropped.
        Me.cmbStartYYYY.SelectedIndex = startTime.Year - 1995
        Me.cmbStartMM.SelectedIndex = startTime.Month - 1
        Me.cmbStartDD.SelectedIndex = startTime.Day - 1
        Me.cmbStartHH.SelectedIndex = startTime.Hour
        Me.cmbStartNN.SelectedIndex = startTime.Minute
        Me.cmbStartSS.SelectedIndex = startTime.Second
    End Sub
#End Region

#Region "任意時間抽出ボタン"
    ''' <summary>
    ''' Repeats the OK checks and then lets frmStartDate narrow the output. The dialog gets the
    ''' start, the end of the longest input and the frame layout, and on OK its skip start, per-file
    ''' time and file-count limit replace the defaults set here.
    ''' </summary>
    Private Sub btnArea_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnArea.Click


        '=============================================================================
        '機能：入力チェック＆分割時間に沿って出力
        '      ファイル保存
        '=============================================================================

        If Not IsNumeric(txtSameTimeWaveNum.Text) Then
            MsgBox("１以上の数値を入力してください.", MsgBoxStyle.Information)
            txtSameTimeWaveNum.SelectAll()
            txtSameTimeWaveNum.Focus()
            Return
        End If
        If CDbl(txtSameTimeWaveNum.Text) < 1 OrElse CDbl(txtSameTimeWaveNum.Text) > 100 Then
            MsgBox("1以上100以下の数値を入力してください." _
                   , MsgBoxStyle.Information)
            txtSameTimeWaveNum.SelectAll()
            txtSameTimeWaveNum.Focus()
            Return
        End If

        '選択チャンネルチェック
        Dim stpInfo As MergeWave
        Dim stp As Double
        Dim Frames As ULong
        Dim BlockAlign As ULong
        Dim L1 As Integer
        Dim L2 As Integer
        Dim reObj As Regex
        Dim splitString() As String
        Dim splitOne As String
        Dim numberOne As String

        reObj = New Regex("\s*[,]+\s*")
        splitString = reObj.Split(txtCH.Text)

        '分割数が０はありえない
        If splitString.Length < 1 Then
            MsgBox("対象チャンネル番号が指定されていません." _
                   , MsgBoxStyle.Critical)
            txtCH.Focus()
            Exit Sub
        End If

        '対象チャンネルがおかしいものが有ればエラーにする
        For Each numberOne In splitString
            If Not IsNumeric(numberOne) Then
                MsgBox("対象チャンネル番号が数値でありません." _
                       , MsgBoxStyle.Critical)
                txtCH.Focus()
                Exit Sub
            End If
            If CDbl(numberOne) < 0 OrElse CDbl(numberOne) > 1000 Then
                MsgBox("対象チャンネル番号が不適切です." _
                       , MsgBoxStyle.Critical)
                txtCH.Focus()
                Exit Sub
            End If
            If CInt(numberOne) = 0 AndAlso splitString.Length <> 1 Then
                MsgBox("全チャンネル対象の0は単独でしか指定できません." _
                       , MsgBoxStyle.Critical)
                txtCH.Focus()
                Exit Sub
            End If
        Next

        g_Preserve(NowIndex).Ches.Clear()
        For Each splitOne In splitString
            g_Preserve(NowIndex).Ches.Add(CInt(splitOne))
        Next


        '開始時間、分割時間取得
        If cmbStartDD.SelectedIndex + 1 > Date.DaysInMonth(cmbStartYYYY.SelectedIndex + 1995, cmbStartMM.SelectedIndex + 1) Then
            MsgBox("存在しない日付です.", MsgBoxStyle.Critical)
            cmbStartDD.Focus()
            Exit Sub
        End If
        g_Preserve.StartDate = New DateTime(cmbStartYYYY.SelectedIndex + 1995, cmbStartMM.SelectedIndex + 1, cmbStartDD.SelectedIndex + 1, cmbStartHH.SelectedIndex, cmbStartNN.SelectedIndex, cmbStartSS.SelectedIndex)
        '一旦はスキップ開始時間と開始時間を同じ時間にする
        g_Preserve.SkipStartDate = g_Preserve.StartDate
        g_Preserve.DivisionTime = New TimeSpan(cmbDivisionHH.SelectedIndex, cmbDivisionMM.SelectedIndex, cmbDivisionSS.SelectedIndex)
        '１ファイルの時間は分割時間にする
        g_Preserve.OneFileTime = g_Preserve.DivisionTime
        '最大作成ファイル数は0にする（全部作る）
        g_Preserve.CreateFileMaxNum = 0

        '時間軸に沿ったWaveファイル数を求める
        g_Preserve.SetSameTimeWaveNum()

        'Waveの情報があるか調べる
        For L1 = 1 To g_Preserve.MergeWavesesCount
            For L2 = 1 To g_Preserve.Item(L1 - 1).Waves.Count
                With g_Preserve(L1 - 1).Waves.Item(L2 - 1)
                    If .SetWaveInfo() = False Then
                        MsgBox("Waveファイルの情報が取得できませんでした." _
                               , MsgBoxStyle.Critical)
                        cmbSameTimeWaveIndex.SelectedIndex = -1
                        errListIndex = L2
                        cmbSameTimeWaveIndex.SelectedIndex = L1 - 1
                        Exit Sub
                    End If

                End With
            Next
        Next
        '各データの第１のファイルと形式が同じか調べる
        For L1 = 1 To g_Preserve.MergeWavesesCount
            stpInfo = g_Preserve(L1 - 1).GetFirstMergeWaveInfo()
            If stpInfo Is Nothing Then
                MsgBox("Waveファイルが指定されていません." _
                       , MsgBoxStyle.Critical)
                cmbSameTimeWaveIndex.SelectedIndex = -1
                cmbSameTimeWaveIndex.SelectedIndex = L1 - 1
                Exit Sub
            End If
            For L2 = 1 To g_Preserve(L1 - 1).Waves.Count
                With g_Preserve(L1 - 1).Waves.Item(L2 - 1)
                    If .SetWaveInfoSequence(stpInfo, g_Preserve(L1 - 1).GetMaxChNo()) = False Then
                        MsgBox("Waveファイルの形式が一致しませんでした." _
                               , MsgBoxStyle.Critical)
                        cmbSameTimeWaveIndex.SelectedIndex = -1
                        errListIndex = L2
                        cmbSameTimeWaveIndex.SelectedIndex = L1 - 1
                        Exit Sub
                    End If
                End With
            Next
        Next

        '各データ同じMergeWavesesIndexのファイルの形式が同じか調べる
        stpInfo = g_Preserve(0).GetFirstMergeWaveInfo()

        For L1 = 1 To g_Preserve.MergeWavesesCount
            For L2 = 1 To g_Preserve(L1 - 1).Waves.Count
                With g_Preserve(L1 - 1).Waves.Item(L2 - 1)
                    If .CheckWaveInfoBySide(stpInfo) = False Then
                        MsgBox("他の時系列データのWaveファイルと形式が一致しませんでした." _
                               , MsgBoxStyle.Critical)
                        cmbSameTimeWaveIndex.SelectedIndex = -1
                        errListIndex = L2
                        cmbSameTimeWaveIndex.SelectedIndex = L1 - 1
                        Exit Sub
                    End If
                End With
            Next
        Next

        '分割時間分のWaveファイル１ファイルのサイズを求める

        stp = g_Preserve.DivisionTime.TotalSeconds
        Frames = CULng(Fix(stp * g_Preserve(0).GetFirstMergeWaveInfo.Hz))
        If g_Preserve.GetMaxSamples < Frames Then
            Frames = g_Preserve.GetMaxSamples
        End If

        BlockAlign = CULng(g_Preserve.GetAllChannels * g_Preserve(0).GetFirstMergeWaveInfo.Bit / 8)

        '開始日時
        Dim fpath As New frmStartDate
        fpath.m_SkipStartDate = g_Preserve.StartDate
        fpath.m_OneFileTime = g_Preserve.DivisionTime
        '最大作成ファイル数は0にする（全部作る）
        fpath.m_CreateFileMaxNum = 0 '制限なし
        fpath.m_StartDate = g_Preserve.StartDate
        ' End = start + the longest input's length in seconds. Example: 8,640,000 samples at 48000
        ' Hz add 180 s. stpInfo here is the first file of series 1, left over from the
        ' cross-series check.
        fpath.m_EndDate = g_Preserve.StartDate.AddSeconds(g_Preserve.GetMaxSamples / stpInfo.Hz)
        fpath.m_DivisionTime = g_Preserve.DivisionTime
        fpath.m_BlockAlign = BlockAlign
        fpath.m_Hz = stpInfo.Hz

        If fpath.ShowDialog = Windows.Forms.DialogResult.OK Then

            '情報変数に格納
            g_Preserve.SkipStartDate = fpath.m_SkipStartDate
            g_Preserve.OneFileTime = fpath.m_OneFileTime
            g_Preserve.CreateFileMaxNum = fpath.m_CreateFileMaxNum

            ' Same output-name loop as in btnOk_Click: the numbered name -0001 is checked, and No
            ' reopens the dialog.
            WaveFilePathName = ""
            SaveFileDialog1.FileName = ""
            Do
                With SaveFileDialog1
                    .Filter = "Wave files (*.wav)|*.wav"
                    .FilterIndex = 1
                    .Title = "作成するWaveファイルの指定（分割番号が付与されます）"
                    .OverwritePrompt = False
                    If .ShowDialog() <> Windows.Forms.DialogResult.OK Then Exit Sub
                    WaveFilePathName = .FileName
                    If File.Exists(Path.GetDirectoryName(WaveFilePathName) & "\" & Path.GetFileNameWithoutExtension(WaveFilePathName) & "-0001.wav") Then
                        Dim Dis As Windows.Forms.DialogResult
                        Dis = MessageBox.Show( _
                            "作成するファイルと同じ名前のファイルがあります。上書きしますか？" _
                            , "ファイルの新規作成" _
                            , MessageBoxButtons.YesNo _
                            )
                        If Dis <> Windows.Forms.DialogResult.Yes Then
                            WaveFilePathName = ""
                        End If

                    End If

                End With
            Loop Until WaveFilePathName <> ""

            Dim fpath2 As New frmCancel
            fpath2.m_Preserve = g_Preserve
            fpath2.m_WaveFilePathName = WaveFilePathName
            fpath2.ShowDialog()

        End If

    End Sub
#End Region

#Region "ツールオプション"
    Private Sub mnuToolOptionItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuToolOptionItem.Click
        '=============================================================================
        '機能：ツール＞オプションメニュークリック
        '=============================================================================
        Dim fpath As New frmSetBuffer
        ' BufferMB is copied into the dialog and taken back only when it returns OK.
        fpath.m_BufferMB = g_Preserve.BufferMB
        If fpath.ShowDialog = DialogResult.OK Then
            g_Preserve.BufferMB = fpath.m_BufferMB
        End If
    End Sub
#End Region

#Region "開始時刻合わせ"
    ''' <summary>
    ''' Computes each series' start in the same way as btnReadTime, finds the earliest, and prepends
    ''' blank-time entries to every later series so that all of them begin at that earliest moment.
    ''' </summary>
    Private Sub btnAdjustTime_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAdjustTime.Click
        '=============================================================================
        '機能：各レイヤのWaveファイルの開始時間と日付を合わせる
        '=============================================================================

        Dim L1 As Integer
        Dim spaceTime As New TimeSpan(0, 0, 0)
        Dim FirstWave As MergeWave
        Dim SpaceWaveFullpath As String
        Dim SpaceWave As MergeWave
        Dim L2 As Integer
        Dim Stamp As DateTime
        Dim TempStamp As DateTime
        Dim chTime As TimeSpan
        For L1 = 1 To g_Preserve.SameTimeWaveNum
            ' spaceTime is reused for every series and is also the difference variable in the
            ' later loops; each series' blank time is subtracted right after this call.
            FirstWave = g_Preserve(L1 - 1).GetFirstMergeWaveInfoAndSpaceTime(spaceTime)
            If FirstWave Is Nothing Then
                MsgBox("一覧にWaveファイルが指定されていません." _
                       , MsgBoxStyle.Critical)
                Me.cmbSameTimeWaveIndex.SelectedIndex = -1
                Me.cmbSameTimeWaveIndex.SelectedIndex = L1 - 1
                Exit Sub
            End If
            'WavFomatの情報ゲット（サンプル数を得る為）
            If FirstWave.SetWaveInfo() = False Then
                MsgBox("Waveファイルの情報が取得できませんでした." _
                       , MsgBoxStyle.Critical)
                Me.cmbSameTimeWaveIndex.SelectedIndex = -1
                Me.cmbSameTimeWaveIndex.SelectedIndex = L1 - 1
                Exit Sub
            End If
            'TempStampはWavファイルの変更日時
            TempStamp = File.GetLastWriteTime(FirstWave.FullPath)
            chTime = TimeSpan.FromSeconds(FirstWave.SampleNum / FirstWave.Hz)
            'ファイルの長さと先頭の空白時間を引いて開始時間を求める
            TempStamp = TempStamp.Subtract(chTime)
            TempStamp = TempStamp.Subtract(spaceTime)
            ' Rebuilding the DateTime drops fractions of a second, so the differences below are
            ' whole seconds.
            TempStamp = New DateTime(TempStamp.Year, TempStamp.Month, TempStamp.Day, TempStamp.Hour, TempStamp.Minute, TempStamp.Second)
            ' WorkStartDate carries each series' start from this loop into the two loops below.
            g_Preserve(L1 - 1).WorkStartDate = TempStamp
            ' Stamp ends as the earliest start. Example: starts of 09:00:10, 09:00:00 and 09:02:30
            ' give 09:00:00.
            If L1 = 1 Then
                Stamp = TempStamp
            Else
                If Stamp > TempStamp Then
                    Stamp = TempStamp
                End If
            End If
        Next
        ' This loop only asks: one Yes ends it without further questions, while No leaves every
        ' list unchanged.
        For L1 = 1 To g_Preserve.SameTimeWaveNum
            TempStamp = g_Preserve(L1 - 1).WorkStartDate
            spaceTime = TempStamp.Subtract(Stamp)
            ' A positive difference with Fix(TotalDays) above 0 means the gap is at least 24 h.
            If TimeSpan.Compare(spaceTime, TimeSpan.Zero) = 1 Then
                '１日以上の差がある場合は確認する
                If CInt(Fix(spaceTime.TotalDays)) > 0 Then
                    If MessageBox.Show("１日以上差がありますが、開始日時を合わせますか？" _
                                        , "開始時刻合わせ" _
                                        , MessageBoxButtons.YesNo _
                                        , MessageBoxIcon.Question _
                                        , MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.Yes Then
                        Exit For
                    Else
                        Exit Sub
                    End If

                End If
            End If
        Next
        ' Whole days become separate 24-hour entries and the rest becomes one entry, all inserted
        ' at the top. The remainder is inserted last at index 0, so it comes before the day
        ' entries. Example: a gap of 1 day 1:30:15 puts 空白時間01時30分15秒 and then 空白時間24時00分00秒 ahead
        ' of the first file, while the earliest series gets nothing.
        For L1 = 1 To g_Preserve.SameTimeWaveNum
            TempStamp = g_Preserve(L1 - 1).WorkStartDate
            spaceTime = TempStamp.Subtract(Stamp)
            If TimeSpan.Compare(spaceTime, TimeSpan.Zero) = 1 Then
                '日付単位の空白差複数挿入
                For L2 = 1 To CInt(Fix(spaceTime.TotalDays))
                    SpaceWave = New MergeWave
                    SpaceWave.FullPath = "空白時間24時00分00秒"
                    g_Preserve(L1 - 1).Waves.Insert(0, SpaceWave)
                    SpaceWave = Nothing
                Next
                SpaceWaveFullpath = "空白時間" & Format(spaceTime.Hours, "00時") & Format(spaceTime.Minutes, "00分") & Format(spaceTime.Seconds, "00秒")
                SpaceWave = New MergeWave
                SpaceWave.FullPath = SpaceWaveFullpath
                g_Preserve(L1 - 1).Waves.Insert(0, SpaceWave)
                SpaceWave = Nothing
                ' Only the shown series needs a redraw here; the others are drawn when they are
                ' selected.
                If NowIndex = L1 - 1 Then
                    EditMergeWaves(True)
                End If
            End If
        Next

    End Sub
#End Region

#Region "Waveファイルの順番を上下移動させるとき"

#Region "上移動ボタン-Click"
    Private Sub btnUp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnUp.Click
        '=============================================================================
        '機能：選択されたアイテムを上に移動
        '=============================================================================
        Dim sel As Integer
        Dim L1 As Integer
        Dim Wave As MergeWave

        sel = lstPath.SelectedIndices.Count
        If sel < 1 Then Return
        If sel > 1 Then
            MsgBox("移動するアイテムを一個だけ選択してください." _
                   , MsgBoxStyle.Critical)
            Exit Sub
        End If

        L1 = lstPath.SelectedIndices(0)
        ' Row 0 cannot move up.
        If L1 < 1 Then Return
        '削除して入れなおす
        Wave = g_Preserve(NowIndex).Waves(L1)
        g_Preserve(NowIndex).Waves.RemoveAt(L1)
        g_Preserve(NowIndex).Waves.Insert(L1 - 1, Wave)
        Wave = Nothing
        ' The new position L1-1 plus 1 gives the 1-based errListIndex. Example: row index 2 moves
        ' to 1, and errListIndex 2 reselects it.
        errListIndex = L1 - 1 + 1

        EditMergeWaves(True)

    End Sub
#End Region

#Region "下移動ボタン-Click"
    Private Sub btnDown_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDown.Click

        '=============================================================================
        '機能：選択されたアイテムを下に移動
        '=============================================================================
        Dim sel As Integer
        Dim L1 As Integer
        Dim Wave As MergeWave

        sel = lstPath.SelectedIndices.Count
        If sel < 1 Then Return
        If sel > 1 Then
            MsgBox("移動するアイテムを一個だけ選択してください." _
                   , MsgBoxStyle.Critical)
            Exit Sub
        End If

        L1 = lstPath.SelectedIndices(0)
        ' The last row cannot move down.
        If L1 + 1 >= g_Preserve(NowIndex).Waves.Count Then Return
        '削除して入れなおす
        Wave = g_Preserve(NowIndex).Waves(L1)
        g_Preserve(NowIndex).Waves.RemoveAt(L1)
        g_Preserve(NowIndex).Waves.Insert(L1 + 1, Wave)
        Wave = Nothing
        ' Example: row index 2 moves to 3, and errListIndex 4 reselects it.
        errListIndex = L1 + 1 + 1

        EditMergeWaves(True)

    End Sub
#End Region

#End Region

#Region "ファイル"

#Region "ファイルを開く"
    Private Sub mnuFileOpen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuFileOpen.Click

        '=============================================================================
        '機能：ファイルを開く
        '=============================================================================

        Dim mpreserve As New Preserve
        Dim DtFilePath As String
        With OpenFileDialog1
            .CheckFileExists = True
            .ShowReadOnly = True
            .Filter = "ZenveliaWaveMerge files (*.owm)|*.owm"
            .FilterIndex = 1
            .Multiselect = False
            .Title = "ZenveliaWaveMerge 保存ファイルを開く"
            ' When this dialog has no name with the project extension, the dialog opens with the
            ' name last used in the save dialog if that one has the extension, and with an empty
            ' name otherwise.
            If Path.GetExtension(.FileName) <> ".owm" Then
                If Path.GetExtension(SaveFileDialog1.FileName) = ".owm" Then
                    .FileName = SaveFileDialog1.FileName
                Else
                    .FileName = ""
                End If
            End If

            If .ShowDialog = DialogResult.OK Then
                DtFilePath = My.Application.Info.DirectoryPath & "\JalvaLor.dt3"
                ' A failed read leaves the current settings untouched; only the temporary object
                ' is dropped.
                If mpreserve.FileRead(OpenFileDialog1.FileName) = False Then

                    mpreserve = Nothing
                    MsgBox("ファイルを開けませんでした.", MsgBoxStyle.Critical)
                    Exit Sub
                Else

                    g_Preserve = Nothing
                    g_Preserve = mpreserve
                    mpreserve = Nothing
                    ' -1 keeps the reload below from writing the old txtCH text into the new
                    ' object's series.
                    NowIndex = -1
                    cmbStartYYYY.SelectedIndex = g_Preserve.StartDate.Year - 1995
                    cmbStartMM.SelectedIndex = g_Preserve.StartDate.Month - 1
                    cmbStartDD.SelectedIndex = g_Preserve.StartDate.Day - 1
                    cmbStartHH.SelectedIndex = g_Preserve.StartDate.Hour
                    cmbStartNN.SelectedIndex = g_Preserve.StartDate.Minute
                    cmbStartSS.SelectedIndex = g_Preserve.StartDate.Second
                    cmbDivisionHH.SelectedIndex = g_Preserve.DivisionTime.Days * 24 + g_Preserve.DivisionTime.Hours
                    cmbDivisionMM.SelectedIndex = g_Preserve.DivisionTime.Minutes
                    cmbDivisionSS.SelectedIndex = g_Preserve.DivisionTime.Seconds
                    ' Setting 0 first makes the real value a change, so TextChanged runs even when
                    ' the count equals the old one; 0 itself is ignored by the 1 to 100 test. The
                    ' rebuild then reselects a series and loads it into the list.
                    txtSameTimeWaveNum.Text = "0"
                    txtSameTimeWaveNum.Text = g_Preserve.SameTimeWaveNum.ToString

                End If

            End If

        End With

    End Sub
#End Region

#Region "ファイルを保存"
    ''' <summary>
    ''' Stores the channel text, start date and division into g_Preserve before asking for a project
    ''' file. The skip start, per-file time and file-count limit are not set here, so they keep
    ''' their last values.
    ''' </summary>
    Private Sub mnuFileSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuFileSave.Click
        '=============================================================================
        '機能：上書きしてファイル保存
        '=============================================================================
        If Not IsNumeric(txtSameTimeWaveNum.Text) Then
            MsgBox("１以上の数値を入力してください.", MsgBoxStyle.Information)
            txtSameTimeWaveNum.SelectAll()
            txtSameTimeWaveNum.Focus()
            Return
        End If
        If CDbl(txtSameTimeWaveNum.Text) < 1 OrElse CDbl(txtSameTimeWaveNum.Text) > 100 Then
            MsgBox("1以上100以下の数値を入力してください." _
                   , MsgBoxStyle.Information)
            txtSameTimeWaveNum.SelectAll()
            txtSameTimeWaveNum.Focus()
            Return
        End If

        '選択チャンネルチェック
        Dim reObj As Regex
        Dim splitString() As String
        Dim splitOne As String
        Dim numberOne As String

        reObj = New Regex("\s*[,]+\s*")
        splitString = reObj.Split(txtCH.Text)

        '分割数が０はありえない
        If splitString.Length < 1 Then
            MsgBox("対象チャンネル番号が指定されていません." _
                   , MsgBoxStyle.Critical)
            txtCH.Focus()
            Exit Sub
        End If

        '対象チャンネルがおかしいものが有ればエラーにする
        For Each numberOne In splitString
            If Not IsNumeric(numberOne) Then
                MsgBox("対象チャンネル番号が数値でありません." _
                       , MsgBoxStyle.Critical)
                txtCH.Focus()
                Exit Sub
            End If
            If CDbl(numberOne) < 0 OrElse CDbl(numberOne) > 1000 Then
                MsgBox("対象チャンネル番号が不適切です." _
                       , MsgBoxStyle.Critical)
                txtCH.Focus()
                Exit Sub
            End If
            If CInt(numberOne) = 0 AndAlso splitString.Length <> 1 Then
                MsgBox("全チャンネル対象の0は単独でしか指定できません." _
                       , MsgBoxStyle.Critical)
                txtCH.Focus()
                Exit Sub
            End If
        Next

        g_Preserve(NowIndex).Ches.Clear()
        For Each splitOne In splitString
            g_Preserve(NowIndex).Ches.Add(CInt(splitOne))
        Next

        '開始時間、分割時間取得
        If cmbStartDD.SelectedIndex + 1 > Date.DaysInMonth(cmbStartYYYY.SelectedIndex + 1995, cmbStartMM.SelectedIndex + 1) Then
            MsgBox("存在しない日付です.", MsgBoxStyle.Critical)
            cmbStartDD.Focus()
            Exit Sub
        End If
        g_Preserve.StartDate = New DateTime(cmbStartYYYY.SelectedIndex + 1995, cmbStartMM.SelectedIndex + 1, cmbStartDD.SelectedIndex + 1, cmbStartHH.SelectedIndex, cmbStartNN.SelectedIndex, cmbStartSS.SelectedIndex)
        g_Preserve.DivisionTime = New TimeSpan(cmbDivisionHH.SelectedIndex, cmbDivisionMM.SelectedIndex, cmbDivisionSS.SelectedIndex)
        '時間軸に沿ったWaveファイル数を求める
        g_Preserve.SetSameTimeWaveNum()


        With SaveFileDialog1
            ' Mirrors File > Open: the name of the opened project is reused when this dialog has
            ' none with the project extension.
            If Path.GetExtension(.FileName) <> ".owm" Then
                If Path.GetExtension(OpenFileDialog1.FileName) = ".owm" Then
                    .FileName = OpenFileDialog1.FileName
                Else
                    .FileName = ""
                End If
            End If
            .AddExtension = True
            .Filter = "ZenveliaWaveMerge files (*.owm)|*.owm"
            .FilterIndex = 1
            .Title = "ZenveliaWaveMerge ファイル保存"
            .OverwritePrompt = True

            If .ShowDialog = DialogResult.OK Then
                ' FileWrite's Boolean result picks which message is shown.
                If g_Preserve.FileWrite(.FileName) Then
                    MsgBox("保存しました.", MsgBoxStyle.Information)
                Else
                    MsgBox("保存できませんでした.", MsgBoxStyle.Critical)
                End If
            End If

        End With

    End Sub
#End Region


#End Region

#Region "サンプル数挿入"
    Private Sub btnAddSampleNum_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAddSampleNum.Click

        '=============================================================================
        '機能：サンプル数を一覧に追加する（行間全てか末尾に追加）
        '=============================================================================

        Dim Dis As DialogResult
        Dim WaveFullPath As String
        Dim Wave As MergeWave
        Dim L1 As Integer

        Dim fpath As New frmSampleNum
        Dim sampleNum As Integer
        ' The dialog opens showing 1.
        sampleNum = 1
        fpath.m_SampleNum = sampleNum
        If fpath.ShowDialog = DialogResult.OK Then
            sampleNum = fpath.m_SampleNum
            ' Format with an empty format string gives the plain number, so 480 becomes サンプル数：480,
            ' which EditMergeWaves recognises by its 6-character prefix.
            WaveFullPath = "サンプル数：" & Format(sampleNum, "")
            ' As with blank time, 0 or 1 entries means appending without asking.
            If g_Preserve(NowIndex).Waves.Count > 1 Then
                Dis = MessageBox.Show( _
                                      "行間全てに挿入しますか？" & vbCrLf & "「いいえ」なら末尾に挿入します." _
                                      , "サンプル数の挿入" _
                                      , MessageBoxButtons.YesNo _
                                      , MessageBoxIcon.Question _
                                      , MessageBoxDefaultButton.Button2)
            Else
                Dis = Windows.Forms.DialogResult.No
            End If
            If Dis = Windows.Forms.DialogResult.No Then
                Wave = New MergeWave
                Wave.FullPath = WaveFullPath
                g_Preserve(NowIndex).Waves.Add(Wave)
                Wave = Nothing
                errListIndex = g_Preserve(NowIndex).Waves.Count
                EditMergeWaves(True)
            Else
                ' Same gap-filling insert as for blank time: the bound is read once and each entry
                ' lands at L1*2-1.
                For L1 = 1 To g_Preserve(NowIndex).Waves.Count - 1
                    Wave = New MergeWave
                    Wave.FullPath = WaveFullPath
                    g_Preserve(NowIndex).Waves.Insert(L1 * 2 - 1, Wave)
                    Wave = Nothing
                Next
                errListIndex = 0
                EditMergeWaves(True)

            End If
        End If

    End Sub
#End Region

#Region "UWSCファイルパス入力ボタン"
    Private Sub btnUWSC_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnUWSC.Click
        '=============================================================================
        '機能：UWSCファイルパス入力
        '=============================================================================
        Dim fpath As New frmPathName
        ' The text from frmPathName is appended exactly as entered; nothing reads it until OK runs
        ' SetWaveInfo on it.
        If fpath.ShowDialog() = Windows.Forms.DialogResult.OK Then
            Dim PathName As String
            PathName = fpath.m_PathName
            Dim Wave As MergeWave
            Wave = New MergeWave
            Wave.FullPath = PathName
            g_Preserve(NowIndex).Waves.Add(Wave)
            Wave = Nothing
            errListIndex = g_Preserve(NowIndex).Waves.Count
            EditMergeWaves(True)
        End If
    End Sub
#End Region

#Region "Waveファイル更新日時から開始時間読込み"
    ''' <summary>
    ''' Unlike btnReadTime, the last write time itself is taken as the start of the first file, so
    ''' only the leading blank time is subtracted. SetWaveInfo must still succeed before the time is
    ''' used. Example: last written at 10:30:00 with 5 minutes of leading blank gives 10:25:00.
    ''' </summary>
    Private Sub btnReadUpdateTime_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnReadUpdateTime.Click
        '=============================================================================
        '機能：一覧の最初のWaveファイルの更新日付を開始時間とする
        '=============================================================================
        Dim spaceTime As New TimeSpan(0, 0, 0)
        Dim startTime As DateTime
        If Me.NowIndex < 0 Then Return
        Dim mg As MergeWave = Me.g_Preserve(NowIndex).GetFirstMergeWaveInfoAndSpaceTime(spaceTime)
        If mg Is Nothing Then
            MsgBox("一覧にWaveファイルが指定されていません." _
                   , MsgBoxStyle.Critical)
            Me.cmbSameTimeWaveIndex.SelectedIndex = -1
            Me.cmbSameTimeWaveIndex.SelectedIndex = NowIndex
            Exit Sub
        End If
        'WavFomatの情報ゲット（サンプル数を得る為）
        If mg.SetWaveInfo() = False Then
            MsgBox("Waveファイルの情報が取得できませんでした." _
                   , MsgBoxStyle.Critical)
            Me.cmbSameTimeWaveIndex.SelectedIndex = -1
            Me.cmbSameTimeWaveIndex.SelectedIndex = NowIndex
            Exit Sub
        End If
        'startTimeはWavファイルの変更日時
        startTime = File.GetLastWriteTime(mg.FullPath)
        '空白時間を引く
        startTime = startTime.Subtract(spaceTime)
        Me.cmbStartYYYY.SelectedIndex = startTime.Year - 1995
        Me.cmbStartMM.SelectedIndex = startTime.Month - 1
        Me.cmbStartDD.SelectedIndex = startTime.Day - 1
        Me.cmbStartHH.SelectedIndex = startTime.Hour
        Me.cmbStartNN.SelectedIndex = startTime.Minute
        Me.cmbStartSS.SelectedIndex = startTime.Second
    End Sub
#End Region


#End Region

End Class
