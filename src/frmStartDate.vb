''' <summary>
''' A dialog for choosing where extraction starts, how long each extracted file is, and how many
''' files to create at most. The caller sets the public fields before showing it. Load fills the
''' combo boxes and selects the entries that match m_SkipStartDate, m_OneFileTime and
''' m_CreateFileMaxNum. OK checks the input against m_StartDate, m_EndDate, m_DivisionTime,
''' m_BlockAlign and m_Hz, writes the three choices back, and returns DialogResult.OK.
''' </summary>
Public Class frmStartDate
    Public m_SkipStartDate As Date = Nothing
    Public m_OneFileTime As TimeSpan = Nothing
    Public m_CreateFileMaxNum As Integer
    Public m_StartDate As Date = Nothing
    Public m_EndDate As Date = Nothing
    Public m_DivisionTime As TimeSpan = Nothing
    Public m_BlockAlign As UInt64
    Public m_Hz As Integer

    Public Sub New()
        InitializeComponent()
        AddHandler btnOk.Click, AddressOf btnOk_Click
    End Sub

    Private Sub frmStartDate_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        'スキップ開始時間

        Dim i As Integer


        ' Each combo's SelectedIndex maps directly to its value: year index = year - 1995, month
        ' and day index = value - 1, and hour, minute and second index = value.
        For i = 1995 To 2050
            cmbStartYYYY.Items.Add(i.ToString)
        Next
        For i = 1 To 12
            cmbStartMM.Items.Add(i.ToString)
        Next
        For i = 1 To 31
            cmbStartDD.Items.Add(i.ToString)
        Next
        For i = 0 To 23
            cmbStartHH.Items.Add(i.ToString)
        Next
        For i = 0 To 59
            cmbStartNN.Items.Add(i.ToString)
            cmbStartSS.Items.Add(i.ToString)
        Next
        ' m_SkipStartDate must fall in 1995–2050, or the index is out of range; for example, 2010
        ' selects index 15.
        cmbStartYYYY.SelectedIndex = m_SkipStartDate.Year - 1995
        cmbStartMM.SelectedIndex = m_SkipStartDate.Month - 1
        cmbStartDD.SelectedIndex = m_SkipStartDate.Day - 1
        cmbStartHH.SelectedIndex = m_SkipStartDate.Hour
        cmbStartNN.SelectedIndex = m_SkipStartDate.Minute
        cmbStartSS.SelectedIndex = m_SkipStartDate.Second

        '１抽出ファイル長
        For i = 0 To 23
            cmbHH.Items.Add(i.ToString)
        Next
        For i = 0 To 59
            cmbMM.Items.Add(i.ToString)
            cmbSS.Items.Add(i.ToString)
        Next
        cmbHH.SelectedIndex = m_OneFileTime.Hours
        cmbMM.SelectedIndex = m_OneFileTime.Minutes
        cmbSS.SelectedIndex = m_OneFileTime.Seconds

        '最大作成ファイル数
        txtMaxFileNum.Text = m_CreateFileMaxNum.ToString

    End Sub

    ''' <summary>
    ''' Reads the dialog back into the fields. A date that does not exist, a start outside
    ''' m_StartDate to m_EndDate, a length of zero or over m_DivisionTime, a count that is not a
    ''' whole number of 0 or more, or a part over 4 GB keeps the dialog open.
    ''' </summary>
    Private Sub btnOk_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim skipStartDate As Date
        Dim oneFileTime As TimeSpan
        Dim createFileMaxNum As Integer

        ' The day list always offers 1–31, so impossible dates are caught here, before the
        ' DateTime constructor would throw. For example, 2023, February, 30 gives 30 > 28, so it
        ' is rejected.
        If cmbStartDD.SelectedIndex + 1 > Date.DaysInMonth(cmbStartYYYY.SelectedIndex + 1995, cmbStartMM.SelectedIndex + 1) Then
            MsgBox("存在しない日付です.", MsgBoxStyle.Critical)
            cmbStartDD.Focus()
            Exit Sub
        End If
        skipStartDate = New DateTime(cmbStartYYYY.SelectedIndex + 1995, cmbStartMM.SelectedIndex + 1, cmbStartDD.SelectedIndex + 1, cmbStartHH.SelectedIndex, cmbStartNN.SelectedIndex, cmbStartSS.SelectedIndex)
        ' The range is half-open: m_StartDate itself is accepted, but m_EndDate is not.
        If skipStartDate < m_StartDate OrElse skipStartDate >= m_EndDate Then
            MsgBox("抽出開始時間は開始時間から波形の終わりまでの間を指定してください.", MsgBoxStyle.Critical)
            cmbStartYYYY.Focus()
            Exit Sub
        End If

        oneFileTime = New TimeSpan(cmbHH.SelectedIndex, cmbMM.SelectedIndex, cmbSS.SelectedIndex)
        If oneFileTime <= TimeSpan.Zero OrElse oneFileTime > m_DivisionTime Then
            MsgBox("１抽出ファイル時間長は0より長く、分割時間以内を指定してください.", MsgBoxStyle.Critical)
            cmbHH.Focus()
            Exit Sub
        End If

        If Not Integer.TryParse(txtMaxFileNum.Text, createFileMaxNum) OrElse createFileMaxNum < 0 Then
            MsgBox("最大作成ファイル数は0以上の整数を入力してください.", MsgBoxStyle.Critical)
            txtMaxFileNum.SelectAll()
            txtMaxFileNum.Focus()
            Exit Sub
        End If

        ' The estimated Wave size is the sample frames times m_BlockAlign plus a 36-byte header,
        ' computed in UInt64. For example, 1 h at 44100 Hz with BlockAlign 4 gives 635,040,036
        ' bytes, which passes; 10 h would give 6,350,400,036 bytes and fail.
        If CULng(m_BlockAlign * CULng(Fix(oneFileTime.TotalSeconds * m_Hz)) + 36) > UInt32.MaxValue Then
            MsgBox("Waveファイルの最大サイズ（4GB）を超えてしまいます." _
                   , MsgBoxStyle.Critical)
            cmbHH.Focus()
            Exit Sub
        End If

        ' Fields change only after every check passes, so Cancel or a rejected input leaves the
        ' caller's values untouched.
        m_SkipStartDate = skipStartDate
        m_OneFileTime = oneFileTime
        m_CreateFileMaxNum = createFileMaxNum
        DialogResult = DialogResult.OK
        Close()
    End Sub

    Private Sub btnCancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        DialogResult = DialogResult.Cancel
        Close()
    End Sub


End Class
