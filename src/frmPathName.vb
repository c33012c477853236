''' <summary>
''' 連結するWaveファイルのパスを直接入力する。
''' </summary>
Public Class frmPathName
    Public m_PathName As String

    Private Sub btnOk_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnOk.Click
        ' Input that is empty or only spaces is refused and the dialog stays open. The trimmed
        ' path is what gets stored.
        If Trim(txtPathName.Text) = "" Then
            MsgBox("ファイルパスを入力してください.", MsgBoxStyle.Information)
            txtPathName.Focus()
            Exit Sub
        End If
        m_PathName = Trim(txtPathName.Text)
        ' The caller should read m_PathName only when ShowDialog returns OK.
        DialogResult = DialogResult.OK
        Close()
    End Sub
End Class
