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
        ' The year list starts at 1995, so the index is Year - 1995 (2010 gives 15). The caller
        ' must set m_SkipStartDate to a year from 1995 to 2050; the default Date, year 1, gives a
        ' negative index and throws.
        cmbStartYYYY.SelectedIndex = m_SkipStartDate.Year - 1995
        cmbStartMM.SelectedIndex = m_SkipStartDate.Month - 1
        ' Days run 1 to 31 for every month, so a day the month lacks can be picked.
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
        ' Only the Hours part is shown, so whole days in m_OneFileTime are dropped: 1 day 2 hours
        ' shows as 2.
        cmbHH.SelectedIndex = m_OneFileTime.Hours
        cmbMM.SelectedIndex = m_OneFileTime.Minutes
        cmbSS.SelectedIndex = m_OneFileTime.Seconds

        '最大作成ファイル数
        txtMaxFileNum.Text = m_CreateFileMaxNum.ToString

    End Sub

    Private Sub btnCancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        DialogResult = DialogResult.Cancel
        Close()
    End Sub


End Class
