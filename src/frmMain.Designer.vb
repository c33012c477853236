<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMain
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

    'Windows フォーム デザイナーで必要です。
    Private components As System.ComponentModel.IContainer

    'メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    'Windows フォーム デザイナーを使用して変更できます。  
    'コード エディターを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMain))
        Me.btnOk = New System.Windows.Forms.Button
        Me.Label1 = New System.Windows.Forms.Label
        Me.txtSameTimeWaveNum = New System.Windows.Forms.TextBox
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.btnUWSC = New System.Windows.Forms.Button
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.Label8 = New System.Windows.Forms.Label
        Me.btnAddSampleNum = New System.Windows.Forms.Button
        Me.btnDown = New System.Windows.Forms.Button
        Me.btnUp = New System.Windows.Forms.Button
        Me.btnAdjustTime = New System.Windows.Forms.Button
        Me.Label4 = New System.Windows.Forms.Label
        Me.txtCH = New System.Windows.Forms.TextBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.btnAddSpace = New System.Windows.Forms.Button
        Me.Label11 = New System.Windows.Forms.Label
        Me.btnReference = New System.Windows.Forms.Button
        Me.btnDelete = New System.Windows.Forms.Button
        Me.lstPath = New System.Windows.Forms.ListBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.cmbSameTimeWaveIndex = New System.Windows.Forms.ComboBox
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog
        Me.btnTest = New System.Windows.Forms.Button
        Me.SaveFileDialog1 = New System.Windows.Forms.SaveFileDialog
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.btnReadTime = New System.Windows.Forms.Button
        Me.btnReadUpdateTime = New System.Windows.Forms.Button
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip
        Me.mnuFile = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuFileOpen = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuFileSave = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator
        Me.mnuFileExplain = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem1 = New System.Windows.Forms.ToolStripSeparator
        Me.mnuFileExit = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuTool = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuToolOptionItem = New System.Windows.Forms.ToolStripMenuItem
        Me.btnArea = New System.Windows.Forms.Button
        Me.GroupBox3 = New System.Windows.Forms.GroupBox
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
        Me.cmbDivisionSS = New System.Windows.Forms.ComboBox
        Me.cmbDivisionMM = New System.Windows.Forms.ComboBox
        Me.cmbDivisionHH = New System.Windows.Forms.ComboBox
        Me.Label12 = New System.Windows.Forms.Label
        Me.Label13 = New System.Windows.Forms.Label
        Me.Label14 = New System.Windows.Forms.Label
        Me.Label10 = New System.Windows.Forms.Label
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.MenuStrip1.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        Me.SuspendLayout()
        '
        'btnOk
        '
        Me.btnOk.CausesValidation = False
        Me.btnOk.Location = New System.Drawing.Point(297, 497)
        Me.btnOk.Name = "btnOk"
        Me.btnOk.Size = New System.Drawing.Size(119, 23)
        Me.btnOk.TabIndex = 6
        Me.btnOk.Text = "ファイル連結開始..."
        Me.btnOk.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(15, 38)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(142, 12)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "CH方向Waveファイル連結数"
        '
        'txtSameTimeWaveNum
        '
        Me.txtSameTimeWaveNum.Location = New System.Drawing.Point(169, 35)
        Me.txtSameTimeWaveNum.Name = "txtSameTimeWaveNum"
        Me.txtSameTimeWaveNum.Size = New System.Drawing.Size(32, 19)
        Me.txtSameTimeWaveNum.TabIndex = 1
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.btnUWSC)
        Me.GroupBox1.Controls.Add(Me.GroupBox2)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Controls.Add(Me.cmbSameTimeWaveIndex)
        Me.GroupBox1.Location = New System.Drawing.Point(24, 57)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(426, 291)
        Me.GroupBox1.TabIndex = 3
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "連結Waveファイル情報"
        '
        'btnUWSC
        '
        Me.btnUWSC.Location = New System.Drawing.Point(250, 16)
        Me.btnUWSC.Name = "btnUWSC"
        Me.btnUWSC.Size = New System.Drawing.Size(157, 22)
        Me.btnUWSC.TabIndex = 2
        Me.btnUWSC.Text = "UWSC用ファイルパス入力..."
        Me.btnUWSC.UseVisualStyleBackColor = True
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.Label8)
        Me.GroupBox2.Controls.Add(Me.btnAddSampleNum)
        Me.GroupBox2.Controls.Add(Me.btnDown)
        Me.GroupBox2.Controls.Add(Me.btnUp)
        Me.GroupBox2.Controls.Add(Me.btnAdjustTime)
        Me.GroupBox2.Controls.Add(Me.Label4)
        Me.GroupBox2.Controls.Add(Me.txtCH)
        Me.GroupBox2.Controls.Add(Me.Label3)
        Me.GroupBox2.Controls.Add(Me.btnAddSpace)
        Me.GroupBox2.Controls.Add(Me.Label11)
        Me.GroupBox2.Controls.Add(Me.btnReference)
        Me.GroupBox2.Controls.Add(Me.btnDelete)
        Me.GroupBox2.Controls.Add(Me.lstPath)
        Me.GroupBox2.Location = New System.Drawing.Point(26, 39)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(381, 233)
        Me.GroupBox2.TabIndex = 2
        Me.GroupBox2.TabStop = False
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(130, 211)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(218, 12)
        Me.Label8.TabIndex = 12
        Me.Label8.Text = "←微調整用（開始時間等に考慮されません）"
        '
        'btnAddSampleNum
        '
        Me.btnAddSampleNum.Location = New System.Drawing.Point(9, 205)
        Me.btnAddSampleNum.Name = "btnAddSampleNum"
        Me.btnAddSampleNum.Size = New System.Drawing.Size(117, 22)
        Me.btnAddSampleNum.TabIndex = 11
        Me.btnAddSampleNum.Text = "サンプル数挿入..."
        Me.btnAddSampleNum.UseVisualStyleBackColor = True
        '
        'btnDown
        '
        Me.btnDown.Location = New System.Drawing.Point(323, 12)
        Me.btnDown.Name = "btnDown"
        Me.btnDown.Size = New System.Drawing.Size(30, 18)
        Me.btnDown.TabIndex = 2
        Me.btnDown.Text = "↓"
        Me.btnDown.UseVisualStyleBackColor = True
        '
        'btnUp
        '
        Me.btnUp.Location = New System.Drawing.Point(292, 12)
        Me.btnUp.Name = "btnUp"
        Me.btnUp.Size = New System.Drawing.Size(30, 18)
        Me.btnUp.TabIndex = 1
        Me.btnUp.Text = "↑"
        Me.btnUp.UseVisualStyleBackColor = True
        '
        'btnAdjustTime
        '
        Me.btnAdjustTime.Location = New System.Drawing.Point(132, 182)
        Me.btnAdjustTime.Name = "btnAdjustTime"
        Me.btnAdjustTime.Size = New System.Drawing.Size(117, 22)
        Me.btnAdjustTime.TabIndex = 8
        Me.btnAdjustTime.Text = "開始時刻合わせ"
        Me.btnAdjustTime.UseVisualStyleBackColor = True
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(297, 161)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(69, 12)
        Me.Label4.TabIndex = 6
        Me.Label4.Text = "0：全CH対象"
        '
        'txtCH
        '
        Me.txtCH.Location = New System.Drawing.Point(251, 158)
        Me.txtCH.Name = "txtCH"
        Me.txtCH.Size = New System.Drawing.Size(35, 19)
        Me.txtCH.TabIndex = 5
        Me.ToolTip1.SetToolTip(Me.txtCH, """2, 1, 1, 2"" のように" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "カンマ区切りでCH番号を複数指定できる。" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "同じCH番号を複数回指定することも、" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "CH番号を入れ替えることも可能である。")
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(10, 161)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(235, 12)
        Me.Label3.TabIndex = 4
        Me.Label3.Text = "対象CH番号(1始まり 複数CHはカンマ区切りで)"
        '
        'btnAddSpace
        '
        Me.btnAddSpace.Location = New System.Drawing.Point(9, 182)
        Me.btnAddSpace.Name = "btnAddSpace"
        Me.btnAddSpace.Size = New System.Drawing.Size(117, 22)
        Me.btnAddSpace.TabIndex = 7
        Me.btnAddSpace.Text = "空白時間挿入..."
        Me.btnAddSpace.UseVisualStyleBackColor = True
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(21, 15)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(174, 12)
        Me.Label11.TabIndex = 0
        Me.Label11.Text = "時間軸方向連結Waveファイル一覧"
        '
        'btnReference
        '
        Me.btnReference.Location = New System.Drawing.Point(307, 182)
        Me.btnReference.Name = "btnReference"
        Me.btnReference.Size = New System.Drawing.Size(46, 22)
        Me.btnReference.TabIndex = 10
        Me.btnReference.Text = "参照..."
        Me.btnReference.UseVisualStyleBackColor = True
        '
        'btnDelete
        '
        Me.btnDelete.Location = New System.Drawing.Point(255, 182)
        Me.btnDelete.Name = "btnDelete"
        Me.btnDelete.Size = New System.Drawing.Size(46, 22)
        Me.btnDelete.TabIndex = 9
        Me.btnDelete.Text = "削除"
        Me.btnDelete.UseVisualStyleBackColor = True
        '
        'lstPath
        '
        Me.lstPath.AllowDrop = True
        Me.lstPath.FormattingEnabled = True
        Me.lstPath.ItemHeight = 12
        Me.lstPath.Location = New System.Drawing.Point(23, 30)
        Me.lstPath.Name = "lstPath"
        Me.lstPath.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
        Me.lstPath.Size = New System.Drawing.Size(334, 124)
        Me.lstPath.TabIndex = 3
        Me.ToolTip1.SetToolTip(Me.lstPath, "ドラッグ&ドロップ可能です。" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "複数ファイルを同時にドロップすると、" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "ファイル名でソートされて追加されます。")
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(24, 21)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(154, 12)
        Me.Label2.TabIndex = 0
        Me.Label2.Text = "CH方向Waveファイル連結番号"
        '
        'cmbSameTimeWaveIndex
        '
        Me.cmbSameTimeWaveIndex.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbSameTimeWaveIndex.FormattingEnabled = True
        Me.cmbSameTimeWaveIndex.Location = New System.Drawing.Point(190, 18)
        Me.cmbSameTimeWaveIndex.Name = "cmbSameTimeWaveIndex"
        Me.cmbSameTimeWaveIndex.Size = New System.Drawing.Size(40, 20)
        Me.cmbSameTimeWaveIndex.TabIndex = 1
        '
        'OpenFileDialog1
        '
        Me.OpenFileDialog1.FileName = "OpenFileDialog1"
        '
        'btnTest
        '
        Me.btnTest.Location = New System.Drawing.Point(357, 32)
        Me.btnTest.Name = "btnTest"
        Me.btnTest.Size = New System.Drawing.Size(46, 22)
        Me.btnTest.TabIndex = 2
        Me.btnTest.Text = "テスト"
        Me.btnTest.UseVisualStyleBackColor = True
        Me.btnTest.Visible = False
        '
        'ToolTip1
        '
        Me.ToolTip1.AutomaticDelay = 3000
        Me.ToolTip1.AutoPopDelay = 15000
        Me.ToolTip1.InitialDelay = 500
        Me.ToolTip1.ReshowDelay = 100
        '
        'btnReadTime
        '
        Me.btnReadTime.Location = New System.Drawing.Point(237, 18)
        Me.btnReadTime.Name = "btnReadTime"
        Me.btnReadTime.Size = New System.Drawing.Size(121, 22)
        Me.btnReadTime.TabIndex = 12
        Me.btnReadTime.Text = "Waveﾌｧｲﾙから取得"
        Me.ToolTip1.SetToolTip(Me.btnReadTime, "表示リストの最初のWaveファイルの更新日時と時間長から開始時間を求める")
        Me.btnReadTime.UseVisualStyleBackColor = True
        '
        'btnReadUpdateTime
        '
        Me.btnReadUpdateTime.Location = New System.Drawing.Point(237, 44)
        Me.btnReadUpdateTime.Name = "btnReadUpdateTime"
        Me.btnReadUpdateTime.Size = New System.Drawing.Size(121, 22)
        Me.btnReadUpdateTime.TabIndex = 13
        Me.btnReadUpdateTime.Text = "Waveﾌｧｲﾙ更新日時"
        Me.ToolTip1.SetToolTip(Me.btnReadUpdateTime, "Waveファイルの更新日時が録音開始時間として開始時間を求める")
        Me.btnReadUpdateTime.UseVisualStyleBackColor = True
        '
        'MenuStrip1
        '
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuFile, Me.mnuTool})
        Me.MenuStrip1.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip1.Name = "MenuStrip1"
        Me.MenuStrip1.Size = New System.Drawing.Size(468, 24)
        Me.MenuStrip1.TabIndex = 12
        Me.MenuStrip1.Text = "MenuStrip1"
        '
        'mnuFile
        '
        Me.mnuFile.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuFileOpen, Me.mnuFileSave, Me.ToolStripSeparator1, Me.mnuFileExplain, Me.ToolStripMenuItem1, Me.mnuFileExit})
        Me.mnuFile.Name = "mnuFile"
        Me.mnuFile.Size = New System.Drawing.Size(67, 20)
        Me.mnuFile.Text = "ファイル(&F)"
        '
        'mnuFileOpen
        '
        Me.mnuFileOpen.Name = "mnuFileOpen"
        Me.mnuFileOpen.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.O), System.Windows.Forms.Keys)
        Me.mnuFileOpen.Size = New System.Drawing.Size(161, 22)
        Me.mnuFileOpen.Text = "開く(&O)..."
        '
        'mnuFileSave
        '
        Me.mnuFileSave.Name = "mnuFileSave"
        Me.mnuFileSave.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.S), System.Windows.Forms.Keys)
        Me.mnuFileSave.Size = New System.Drawing.Size(161, 22)
        Me.mnuFileSave.Text = "保存(&S)..."
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(158, 6)
        '
        'mnuFileExplain
        '
        Me.mnuFileExplain.Name = "mnuFileExplain"
        Me.mnuFileExplain.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.E), System.Windows.Forms.Keys)
        Me.mnuFileExplain.Size = New System.Drawing.Size(161, 22)
        Me.mnuFileExplain.Text = "説明(&E)..."
        '
        'ToolStripMenuItem1
        '
        Me.ToolStripMenuItem1.Name = "ToolStripMenuItem1"
        Me.ToolStripMenuItem1.Size = New System.Drawing.Size(158, 6)
        '
        'mnuFileExit
        '
        Me.mnuFileExit.Name = "mnuFileExit"
        Me.mnuFileExit.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.X), System.Windows.Forms.Keys)
        Me.mnuFileExit.Size = New System.Drawing.Size(161, 22)
        Me.mnuFileExit.Text = "終了(&X)"
        '
        'mnuTool
        '
        Me.mnuTool.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuToolOptionItem})
        Me.mnuTool.Name = "mnuTool"
        Me.mnuTool.Size = New System.Drawing.Size(60, 20)
        Me.mnuTool.Text = "ツール(&T)"
        '
        'mnuToolOptionItem
        '
        Me.mnuToolOptionItem.Name = "mnuToolOptionItem"
        Me.mnuToolOptionItem.Size = New System.Drawing.Size(135, 22)
        Me.mnuToolOptionItem.Text = "オプション(&O)"
        '
        'btnArea
        '
        Me.btnArea.CausesValidation = False
        Me.btnArea.Location = New System.Drawing.Point(62, 497)
        Me.btnArea.Name = "btnArea"
        Me.btnArea.Size = New System.Drawing.Size(119, 23)
        Me.btnArea.TabIndex = 5
        Me.btnArea.Text = "任意時間抽出..."
        Me.btnArea.UseVisualStyleBackColor = True
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.GroupBox4)
        Me.GroupBox3.Controls.Add(Me.cmbDivisionSS)
        Me.GroupBox3.Controls.Add(Me.cmbDivisionMM)
        Me.GroupBox3.Controls.Add(Me.cmbDivisionHH)
        Me.GroupBox3.Controls.Add(Me.Label12)
        Me.GroupBox3.Controls.Add(Me.Label13)
        Me.GroupBox3.Controls.Add(Me.Label14)
        Me.GroupBox3.Controls.Add(Me.Label10)
        Me.GroupBox3.Location = New System.Drawing.Point(24, 354)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(426, 130)
        Me.GroupBox3.TabIndex = 4
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "時間情報"
        '
        'GroupBox4
        '
        Me.GroupBox4.Controls.Add(Me.btnReadUpdateTime)
        Me.GroupBox4.Controls.Add(Me.btnReadTime)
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
        Me.GroupBox4.Location = New System.Drawing.Point(26, 18)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(381, 76)
        Me.GroupBox4.TabIndex = 0
        Me.GroupBox4.TabStop = False
        Me.GroupBox4.Text = "開始時間"
        '
        'cmbStartYYYY
        '
        Me.cmbStartYYYY.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbStartYYYY.FormattingEnabled = True
        Me.cmbStartYYYY.Location = New System.Drawing.Point(24, 18)
        Me.cmbStartYYYY.Name = "cmbStartYYYY"
        Me.cmbStartYYYY.Size = New System.Drawing.Size(66, 20)
        Me.cmbStartYYYY.TabIndex = 0
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Location = New System.Drawing.Point(92, 26)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(17, 12)
        Me.Label16.TabIndex = 1
        Me.Label16.Text = "年"
        '
        'cmbStartMM
        '
        Me.cmbStartMM.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbStartMM.FormattingEnabled = True
        Me.cmbStartMM.Location = New System.Drawing.Point(111, 18)
        Me.cmbStartMM.Name = "cmbStartMM"
        Me.cmbStartMM.Size = New System.Drawing.Size(40, 20)
        Me.cmbStartMM.TabIndex = 2
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Location = New System.Drawing.Point(153, 26)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(17, 12)
        Me.Label15.TabIndex = 3
        Me.Label15.Text = "月"
        '
        'cmbStartDD
        '
        Me.cmbStartDD.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbStartDD.FormattingEnabled = True
        Me.cmbStartDD.Location = New System.Drawing.Point(172, 18)
        Me.cmbStartDD.Name = "cmbStartDD"
        Me.cmbStartDD.Size = New System.Drawing.Size(40, 20)
        Me.cmbStartDD.TabIndex = 4
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(214, 26)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(17, 12)
        Me.Label9.TabIndex = 5
        Me.Label9.Text = "日"
        '
        'cmbStartSS
        '
        Me.cmbStartSS.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbStartSS.FormattingEnabled = True
        Me.cmbStartSS.Location = New System.Drawing.Point(173, 44)
        Me.cmbStartSS.Name = "cmbStartSS"
        Me.cmbStartSS.Size = New System.Drawing.Size(40, 20)
        Me.cmbStartSS.TabIndex = 10
        '
        'cmbStartNN
        '
        Me.cmbStartNN.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbStartNN.FormattingEnabled = True
        Me.cmbStartNN.Location = New System.Drawing.Point(112, 44)
        Me.cmbStartNN.Name = "cmbStartNN"
        Me.cmbStartNN.Size = New System.Drawing.Size(40, 20)
        Me.cmbStartNN.TabIndex = 8
        '
        'cmbStartHH
        '
        Me.cmbStartHH.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbStartHH.FormattingEnabled = True
        Me.cmbStartHH.Location = New System.Drawing.Point(51, 44)
        Me.cmbStartHH.Name = "cmbStartHH"
        Me.cmbStartHH.Size = New System.Drawing.Size(40, 20)
        Me.cmbStartHH.TabIndex = 6
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(215, 52)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(17, 12)
        Me.Label5.TabIndex = 11
        Me.Label5.Text = "秒"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(154, 52)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(17, 12)
        Me.Label6.TabIndex = 9
        Me.Label6.Text = "分"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(93, 52)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(17, 12)
        Me.Label7.TabIndex = 7
        Me.Label7.Text = "時"
        '
        'cmbDivisionSS
        '
        Me.cmbDivisionSS.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbDivisionSS.FormattingEnabled = True
        Me.cmbDivisionSS.Location = New System.Drawing.Point(275, 100)
        Me.cmbDivisionSS.Name = "cmbDivisionSS"
        Me.cmbDivisionSS.Size = New System.Drawing.Size(40, 20)
        Me.cmbDivisionSS.TabIndex = 6
        '
        'cmbDivisionMM
        '
        Me.cmbDivisionMM.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbDivisionMM.FormattingEnabled = True
        Me.cmbDivisionMM.Location = New System.Drawing.Point(214, 100)
        Me.cmbDivisionMM.Name = "cmbDivisionMM"
        Me.cmbDivisionMM.Size = New System.Drawing.Size(40, 20)
        Me.cmbDivisionMM.TabIndex = 4
        '
        'cmbDivisionHH
        '
        Me.cmbDivisionHH.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbDivisionHH.FormattingEnabled = True
        Me.cmbDivisionHH.Location = New System.Drawing.Point(153, 100)
        Me.cmbDivisionHH.Name = "cmbDivisionHH"
        Me.cmbDivisionHH.Size = New System.Drawing.Size(40, 20)
        Me.cmbDivisionHH.TabIndex = 2
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(317, 108)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(17, 12)
        Me.Label12.TabIndex = 7
        Me.Label12.Text = "秒"
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Location = New System.Drawing.Point(256, 108)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(17, 12)
        Me.Label13.TabIndex = 5
        Me.Label13.Text = "分"
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Location = New System.Drawing.Point(195, 108)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(17, 12)
        Me.Label14.TabIndex = 3
        Me.Label14.Text = "時"
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(92, 103)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(55, 12)
        Me.Label10.TabIndex = 1
        Me.Label10.Text = "分割時間:"
        '
        'frmMain
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(468, 529)
        Me.Controls.Add(Me.GroupBox3)
        Me.Controls.Add(Me.btnArea)
        Me.Controls.Add(Me.btnTest)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.txtSameTimeWaveNum)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.btnOk)
        Me.Controls.Add(Me.MenuStrip1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MainMenuStrip = Me.MenuStrip1
        Me.MaximizeBox = False
        Me.Name = "frmMain"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Waveファイル連結プログラム"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox4.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents btnOk As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtSameTimeWaveNum As System.Windows.Forms.TextBox
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents cmbSameTimeWaveIndex As System.Windows.Forms.ComboBox
    Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents btnReference As System.Windows.Forms.Button
    Friend WithEvents btnDelete As System.Windows.Forms.Button
    Friend WithEvents lstPath As System.Windows.Forms.ListBox
    Friend WithEvents btnAddSpace As System.Windows.Forms.Button
    Friend WithEvents btnTest As System.Windows.Forms.Button
    Friend WithEvents SaveFileDialog1 As System.Windows.Forms.SaveFileDialog
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents txtCH As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents MenuStrip1 As System.Windows.Forms.MenuStrip
    Friend WithEvents mnuFile As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuFileExplain As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuFileExit As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents btnArea As System.Windows.Forms.Button
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents cmbDivisionSS As System.Windows.Forms.ComboBox
    Friend WithEvents cmbDivisionMM As System.Windows.Forms.ComboBox
    Friend WithEvents cmbDivisionHH As System.Windows.Forms.ComboBox
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents cmbStartSS As System.Windows.Forms.ComboBox
    Friend WithEvents cmbStartNN As System.Windows.Forms.ComboBox
    Friend WithEvents cmbStartHH As System.Windows.Forms.ComboBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents cmbStartYYYY As System.Windows.Forms.ComboBox
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents cmbStartMM As System.Windows.Forms.ComboBox
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents cmbStartDD As System.Windows.Forms.ComboBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents btnReadTime As System.Windows.Forms.Button
    Friend WithEvents mnuTool As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuToolOptionItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents btnAdjustTime As System.Windows.Forms.Button
    Friend WithEvents btnUp As System.Windows.Forms.Button
    Friend WithEvents btnDown As System.Windows.Forms.Button
    Friend WithEvents mnuFileOpen As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuFileSave As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents btnAddSampleNum As System.Windows.Forms.Button
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents btnUWSC As System.Windows.Forms.Button
    Friend WithEvents btnReadUpdateTime As System.Windows.Forms.Button

End Class
