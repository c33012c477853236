<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmStartDate
    Inherits System.Windows.Forms.Form

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Windows フォーム デザイナで必要です。
    Private components As System.ComponentModel.IContainer

    'メモ: 以下のプロシージャは Windows フォーム デザイナで必要です。
    'Windows フォーム デザイナを使用して変更できます。  
    'コード エディタを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmStartDate))
        Me.btnCancel = New System.Windows.Forms.Button
        Me.btnOk = New System.Windows.Forms.Button
        Me.GroupBox4 = New System.Windows.Forms.GroupBox
        Me.cmbStartYYYY = New System.Windows.Forms.ComboBox
        Me.Label16 = New System.Windows.Forms.Label
        Me.cmbStartMM = New System.Windows.Forms.ComboBox
        Me.Label15 = New System.Windows.Forms.Label
        Me.cmbStartDD = New System.Windows.Forms.ComboBox
        Me.Label9 = New System.Windows.Forms.Label
        Me.cmbStartSS = New System.Windows.Forms.ComboBox
        Me.cmbStartNN = New System.Windows.Forms.ComboBox
        Me.cmbStartHH = New System.Windows.Forms.ComboBox
        Me.Label5 = New System.Windows.Forms.Label
        Me.Label6 = New System.Windows.Forms.Label
        Me.Label7 = New System.Windows.Forms.Label
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.cmbSS = New System.Windows.Forms.ComboBox
        Me.cmbMM = New System.Windows.Forms.ComboBox
        Me.cmbHH = New System.Windows.Forms.ComboBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.txtMaxFileNum = New System.Windows.Forms.TextBox
        Me.GroupBox4.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.SuspendLayout()
        '
        'btnCancel
        '
        Me.btnCancel.CausesValidation = False
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Location = New System.Drawing.Point(202, 219)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(89, 23)
        Me.btnCancel.TabIndex = 4
        Me.btnCancel.Text = "&Cancel"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'btnOk
        '
        Me.btnOk.CausesValidation = False
        Me.btnOk.Location = New System.Drawing.Point(107, 219)
        Me.btnOk.Name = "btnOk"
        Me.btnOk.Size = New System.Drawing.Size(89, 23)
        Me.btnOk.TabIndex = 3
        Me.btnOk.Text = "&OK"
        Me.btnOk.UseVisualStyleBackColor = True
        '
        'GroupBox4
        '
        Me.GroupBox4.Controls.Add(Me.cmbStartYYYY)
        Me.GroupBox4.Controls.Add(Me.Label16)
        Me.GroupBox4.Controls.Add(Me.cmbStartMM)
        Me.GroupBox4.Controls.Add(Me.Label15)
        Me.GroupBox4.Controls.Add(Me.cmbStartDD)
        Me.GroupBox4.Controls.Add(Me.Label9)
        Me.GroupBox4.Controls.Add(Me.cmbStartSS)
        Me.GroupBox4.Controls.Add(Me.cmbStartNN)
        Me.GroupBox4.Controls.Add(Me.cmbStartHH)
        Me.GroupBox4.Controls.Add(Me.Label5)
        Me.GroupBox4.Controls.Add(Me.Label6)
        Me.GroupBox4.Controls.Add(Me.Label7)
        Me.GroupBox4.Location = New System.Drawing.Point(12, 12)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(381, 76)
        Me.GroupBox4.TabIndex = 0
        Me.GroupBox4.TabStop = False
        Me.GroupBox4.Text = "抽出開始時間"
        '
        'cmbStartYYYY
        '
        Me.cmbStartYYYY.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbStartYYYY.FormattingEnabled = True
        Me.cmbStartYYYY.Location = New System.Drawing.Point(42, 18)
        Me.cmbStartYYYY.Name = "cmbStartYYYY"
        Me.cmbStartYYYY.Size = New System.Drawing.Size(66, 20)
        Me.cmbStartYYYY.TabIndex = 0
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Location = New System.Drawing.Point(110, 26)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(17, 12)
        Me.Label16.TabIndex = 1
        Me.Label16.Text = "年"
        '
        'cmbStartMM
        '
        Me.cmbStartMM.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbStartMM.FormattingEnabled = True
        Me.cmbStartMM.Location = New System.Drawing.Point(129, 18)
        Me.cmbStartMM.Name = "cmbStartMM"
        Me.cmbStartMM.Size = New System.Drawing.Size(40, 20)
        Me.cmbStartMM.TabIndex = 2
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Location = New System.Drawing.Point(171, 26)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(17, 12)
        Me.Label15.TabIndex = 3
        Me.Label15.Text = "月"
        '
        'cmbStartDD
        '
        Me.cmbStartDD.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbStartDD.FormattingEnabled = True
        Me.cmbStartDD.Location = New System.Drawing.Point(190, 18)
        Me.cmbStartDD.Name = "cmbStartDD"
        Me.cmbStartDD.Size = New System.Drawing.Size(40, 20)
        Me.cmbStartDD.TabIndex = 4
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(232, 26)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(17, 12)
        Me.Label9.TabIndex = 5
        Me.Label9.Text = "日"
        '
        'cmbStartSS
        '
        Me.cmbStartSS.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbStartSS.FormattingEnabled = True
        Me.cmbStartSS.Location = New System.Drawing.Point(251, 44)
        Me.cmbStartSS.Name = "cmbStartSS"
        Me.cmbStartSS.Size = New System.Drawing.Size(40, 20)
        Me.cmbStartSS.TabIndex = 10
        '
        'cmbStartNN
        '
        Me.cmbStartNN.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbStartNN.FormattingEnabled = True
        Me.cmbStartNN.Location = New System.Drawing.Point(190, 44)
        Me.cmbStartNN.Name = "cmbStartNN"
        Me.cmbStartNN.Size = New System.Drawing.Size(40, 20)
        Me.cmbStartNN.TabIndex = 8
        '
        'cmbStartHH
        '
        Me.cmbStartHH.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbStartHH.FormattingEnabled = True
        Me.cmbStartHH.Location = New System.Drawing.Point(129, 44)
        Me.cmbStartHH.Name = "cmbStartHH"
        Me.cmbStartHH.Size = New System.Drawing.Size(40, 20)
        Me.cmbStartHH.TabIndex = 6
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(293, 52)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(17, 12)
        Me.Label5.TabIndex = 11
        Me.Label5.Text = "秒"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(232, 52)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(17, 12)
        Me.Label6.TabIndex = 9
        Me.Label6.Text = "分"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(171, 52)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(17, 12)
        Me.Label7.TabIndex = 7
        Me.Label7.Text = "時"
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.cmbSS)
        Me.GroupBox1.Controls.Add(Me.cmbMM)
        Me.GroupBox1.Controls.Add(Me.cmbHH)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Controls.Add(Me.Label4)
        Me.GroupBox1.Location = New System.Drawing.Point(10, 94)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(381, 51)
        Me.GroupBox1.TabIndex = 1
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "１抽出ファイル時間長　（[分割時間]以内であること）"
        '
        'cmbSS
        '
        Me.cmbSS.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbSS.FormattingEnabled = True
        Me.cmbSS.Location = New System.Drawing.Point(253, 18)
        Me.cmbSS.Name = "cmbSS"
        Me.cmbSS.Size = New System.Drawing.Size(40, 20)
        Me.cmbSS.TabIndex = 4
        '
        'cmbMM
        '
        Me.cmbMM.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbMM.FormattingEnabled = True
        Me.cmbMM.Location = New System.Drawing.Point(192, 18)
        Me.cmbMM.Name = "cmbMM"
        Me.cmbMM.Size = New System.Drawing.Size(40, 20)
        Me.cmbMM.TabIndex = 2
        '
        'cmbHH
        '
        Me.cmbHH.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbHH.FormattingEnabled = True
        Me.cmbHH.Location = New System.Drawing.Point(131, 18)
        Me.cmbHH.Name = "cmbHH"
        Me.cmbHH.Size = New System.Drawing.Size(40, 20)
        Me.cmbHH.TabIndex = 0
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(295, 26)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(17, 12)
        Me.Label1.TabIndex = 5
        Me.Label1.Text = "秒"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(234, 26)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(17, 12)
        Me.Label2.TabIndex = 3
        Me.Label2.Text = "分"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(173, 26)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(17, 12)
        Me.Label4.TabIndex = 1
        Me.Label4.Text = "時"
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.txtMaxFileNum)
        Me.GroupBox2.Location = New System.Drawing.Point(11, 153)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(381, 47)
        Me.GroupBox2.TabIndex = 2
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "最大作成ファイル数　（0なら無制限）"
        '
        'txtMaxFileNum
        '
        Me.txtMaxFileNum.Location = New System.Drawing.Point(191, 18)
        Me.txtMaxFileNum.Name = "txtMaxFileNum"
        Me.txtMaxFileNum.Size = New System.Drawing.Size(32, 19)
        Me.txtMaxFileNum.TabIndex = 0
        '
        'frmStartDate
        '
        Me.AcceptButton = Me.btnOk
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btnCancel
        Me.CausesValidation = False
        Me.ClientSize = New System.Drawing.Size(403, 263)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.GroupBox4)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnOk)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmStartDate"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "抽出条件"
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox4.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents btnOk As System.Windows.Forms.Button
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents cmbStartYYYY As System.Windows.Forms.ComboBox
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents cmbStartMM As System.Windows.Forms.ComboBox
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents cmbStartDD As System.Windows.Forms.ComboBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents cmbStartSS As System.Windows.Forms.ComboBox
    Friend WithEvents cmbStartNN As System.Windows.Forms.ComboBox
    Friend WithEvents cmbStartHH As System.Windows.Forms.ComboBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents cmbSS As System.Windows.Forms.ComboBox
    Friend WithEvents cmbMM As System.Windows.Forms.ComboBox
    Friend WithEvents cmbHH As System.Windows.Forms.ComboBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents txtMaxFileNum As System.Windows.Forms.TextBox
End Class
