''' <summary>
''' 出力時の読み込みバッファ(MB)の指定。1以上1024以下の整数。
''' </summary>
Public Class frmSetBuffer
    Public m_BufferMB As Integer

    Private Sub frmSetBuffer_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        txtBufferMB.Text = m_BufferMB.ToString
    End Sub

    Private Sub btnOk_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnOk.Click
        Dim bufferMB As Integer

        ' The 1 to 1024 range keeps frmCancel's read buffer within Integer range, because 1024 *
        ' 1048576 = 1073741824 bytes.
        If Not Integer.TryParse(txtBufferMB.Text, bufferMB) OrElse bufferMB < 1 OrElse bufferMB > 1024 Then
            MsgBox("1以上1024以下の整数を入力してください.", MsgBoxStyle.Information)
            txtBufferMB.SelectAll()
            txtBufferMB.Focus()
            Exit Sub
        End If
        m_BufferMB = bufferMB
        DialogResult = DialogResult.OK
        Close()
    End Sub
End Class
