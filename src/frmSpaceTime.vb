''' <summary>
''' 空白時間の指定。時は2桁で記録されるので24時間未満。
''' </summary>
Public Class frmSpaceTime
    Public m_Time As TimeSpan

    Private Sub frmSpaceTime_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim i As Integer

        ' Each item's index equals its value, so SelectedIndex converts straight to hours, minutes
        ' and seconds.
        For i = 0 To 23
            cmbHH.Items.Add(i.ToString)
        Next
        For i = 0 To 59
            cmbMM.Items.Add(i.ToString)
            cmbSS.Items.Add(i.ToString)
        Next
        ' Hours ignores whole days, so m_Time must be under 24 hours and not negative for the
        ' three boxes to show it. A 25-hour span would show as 1.
        cmbHH.SelectedIndex = m_Time.Hours
        cmbMM.SelectedIndex = m_Time.Minutes
        cmbSS.SelectedIndex = m_Time.Seconds
    End Sub

    Private Sub btnOk_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnOk.Click
        ' The result is never longer than 23:59:59 and never has a Days part.
        m_Time = New TimeSpan(cmbHH.SelectedIndex, cmbMM.SelectedIndex, cmbSS.SelectedIndex)
        DialogResult = DialogResult.OK
        Close()
    End Sub
End Class
