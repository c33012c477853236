''' <summary>
''' 挿入するサンプル数の指定。1以上の整数。
''' </summary>
Public Class frmSampleNum
    Public m_SampleNum As Integer

    Private Sub frmSampleNum_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The caller's m_SampleNum is the starting text. ListTests sees "1" here.
        txtSampleNum.Text = m_SampleNum.ToString
    End Sub

    Private Sub btnOk_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnOk.Click
        Dim sampleNum As Integer

        ' TryParse refuses non-numbers and values beyond Integer range. Zero and negatives are
        ' refused as well. Each refusal keeps the dialog open with the text selected.
        If Not Integer.TryParse(txtSampleNum.Text, sampleNum) OrElse sampleNum < 1 Then
            MsgBox("1以上の整数を入力してください.", MsgBoxStyle.Information)
            txtSampleNum.SelectAll()
            txtSampleNum.Focus()
            Exit Sub
        End If
        m_SampleNum = sampleNum
        DialogResult = DialogResult.OK
        Close()
    End Sub
End Class
