Partial Class frmMain
    Inherits System.Windows.Forms.Form

    '注意：以下のプロシージャは Windows フォーム デザイナーで必要です。
    'Windows フォーム デザイナーを使用して変更できます。  
    'コード エディターを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMain))
        Me.scrGyou = New System.Windows.Forms.VScrollBar
        Me.txtTitle = New System.Windows.Forms.TextBox
        Me.txtArtist = New System.Windows.Forms.TextBox
        Me.cmbZok0 = New System.Windows.Forms.ComboBox
        Me.cmbZok1 = New System.Windows.Forms.ComboBox
        Me.cmbZok2 = New System.Windows.Forms.ComboBox
        Me.scrPlay = New System.Windows.Forms.HScrollBar
        Me.butConfig = New System.Windows.Forms.Button
        Me.butOpen = New System.Windows.Forms.Button
        Me.butHide = New System.Windows.Forms.Button
        Me.lblJunni = New System.Windows.Forms.Label
        Me.lblDate = New System.Windows.Forms.Label
        Me.txtLyric = New System.Windows.Forms.TextBox
        Me.txtCompo = New System.Windows.Forms.TextBox
        Me.cmbPath = New System.Windows.Forms.ComboBox
        Me.cmbPlaymode = New System.Windows.Forms.ComboBox
        Me.cmbCutmode = New System.Windows.Forms.ComboBox
        Me.lblLyric = New System.Windows.Forms.Label
        Me.lblCompo = New System.Windows.Forms.Label
        Me.butMae = New System.Windows.Forms.Button
        Me.butTugi = New System.Windows.Forms.Button
        Me.butKousin = New System.Windows.Forms.Button
        Me.butReset = New System.Windows.Forms.Button
        Me.nudStart = New System.Windows.Forms.NumericUpDown
        Me.nudEnd = New System.Windows.Forms.NumericUpDown
        Me.nudLength = New System.Windows.Forms.NumericUpDown
        Me.butTest = New System.Windows.Forms.Button
        Me.butToStart = New System.Windows.Forms.Button
        Me.butToEnd = New System.Windows.Forms.Button
        Me.butPlay = New System.Windows.Forms.Button
        Me.lblUrange = New System.Windows.Forms.Label
        Me.butRec = New System.Windows.Forms.Button
        Me.grbPicup = New System.Windows.Forms.GroupBox
        Me.butArl = New System.Windows.Forms.Button
        Me.cmbPicupArtist = New System.Windows.Forms.ComboBox
        Me.cmbPicupZok = New System.Windows.Forms.ComboBox
        Me.butCal = New System.Windows.Forms.Button
        Me.nudNow = New System.Windows.Forms.NumericUpDown
        Me.lblLength = New System.Windows.Forms.Label
        Me.butSendEnd = New System.Windows.Forms.Button
        Me.butSendStart = New System.Windows.Forms.Button
        Me.lblNow = New System.Windows.Forms.Label
        Me.lblDrdr = New System.Windows.Forms.Label
        Me.OpeDia = New System.Windows.Forms.OpenFileDialog
        Me.Timer = New System.Windows.Forms.Timer(Me.components)
        Me.butExi = New System.Windows.Forms.Button
        Me.FonDia = New System.Windows.Forms.FontDialog
        Me.lisPicUp = New System.Windows.Forms.ListBox
        Me.nudRange = New System.Windows.Forms.NumericUpDown
        Me.prog = New System.Windows.Forms.ProgressBar
        Me.trkVol = New System.Windows.Forms.TrackBar
        Me.lblOnryou = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.cmbSpeed = New System.Windows.Forms.ComboBox
        CType(Me.nudStart, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudEnd, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudLength, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grbPicup.SuspendLayout()
        CType(Me.nudNow, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudRange, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.trkVol, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'scrGyou
        '
        Me.scrGyou.AllowDrop = True
        Me.scrGyou.Location = New System.Drawing.Point(0, 0)
        Me.scrGyou.Maximum = 101
        Me.scrGyou.Minimum = 2
        Me.scrGyou.Name = "scrGyou"
        Me.scrGyou.Size = New System.Drawing.Size(25, 269)
        Me.scrGyou.TabIndex = 0
        Me.scrGyou.Value = 2
        '
        'txtTitle
        '
        Me.txtTitle.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 15.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txtTitle.Location = New System.Drawing.Point(112, 12)
        Me.txtTitle.Name = "txtTitle"
        Me.txtTitle.Size = New System.Drawing.Size(269, 28)
        Me.txtTitle.TabIndex = 1
        '
        'txtArtist
        '
        Me.txtArtist.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 15.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txtArtist.Location = New System.Drawing.Point(112, 53)
        Me.txtArtist.Name = "txtArtist"
        Me.txtArtist.Size = New System.Drawing.Size(269, 28)
        Me.txtArtist.TabIndex = 2
        '
        'cmbZok0
        '
        Me.cmbZok0.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.cmbZok0.FormattingEnabled = True
        Me.cmbZok0.Location = New System.Drawing.Point(513, 4)
        Me.cmbZok0.Name = "cmbZok0"
        Me.cmbZok0.Size = New System.Drawing.Size(100, 23)
        Me.cmbZok0.TabIndex = 5
        '
        'cmbZok1
        '
        Me.cmbZok1.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.cmbZok1.FormattingEnabled = True
        Me.cmbZok1.Location = New System.Drawing.Point(513, 31)
        Me.cmbZok1.Name = "cmbZok1"
        Me.cmbZok1.Size = New System.Drawing.Size(100, 23)
        Me.cmbZok1.TabIndex = 6
        '
        'cmbZok2
        '
        Me.cmbZok2.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.cmbZok2.FormattingEnabled = True
        Me.cmbZok2.Location = New System.Drawing.Point(513, 58)
        Me.cmbZok2.Name = "cmbZok2"
        Me.cmbZok2.Size = New System.Drawing.Size(100, 23)
        Me.cmbZok2.TabIndex = 7
        '
        'scrPlay
        '
        Me.scrPlay.AllowDrop = True
        Me.scrPlay.LargeChange = 100
        Me.scrPlay.Location = New System.Drawing.Point(53, 120)
        Me.scrPlay.Maximum = 3000
        Me.scrPlay.Name = "scrPlay"
        Me.scrPlay.Size = New System.Drawing.Size(536, 34)
        Me.scrPlay.TabIndex = 12
        '
        'butConfig
        '
        Me.butConfig.Location = New System.Drawing.Point(619, 87)
        Me.butConfig.Name = "butConfig"
        Me.butConfig.Size = New System.Drawing.Size(70, 27)
        Me.butConfig.TabIndex = 28
        Me.butConfig.Text = "設定・録音"
        Me.butConfig.UseVisualStyleBackColor = True
        '
        'butOpen
        '
        Me.butOpen.Location = New System.Drawing.Point(619, 4)
        Me.butOpen.Name = "butOpen"
        Me.butOpen.Size = New System.Drawing.Size(70, 37)
        Me.butOpen.TabIndex = 26
        Me.butOpen.Text = "表を開く"
        Me.butOpen.UseVisualStyleBackColor = True
        '
        'butHide
        '
        Me.butHide.Location = New System.Drawing.Point(619, 44)
        Me.butHide.Name = "butHide"
        Me.butHide.Size = New System.Drawing.Size(70, 37)
        Me.butHide.TabIndex = 27
        Me.butHide.Text = "表を隠す"
        Me.butHide.UseVisualStyleBackColor = True
        '
        'lblJunni
        '
        Me.lblJunni.AllowDrop = True
        Me.lblJunni.BackColor = System.Drawing.Color.White
        Me.lblJunni.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 27.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblJunni.ForeColor = System.Drawing.Color.White
        Me.lblJunni.ImageAlign = System.Drawing.ContentAlignment.TopLeft
        Me.lblJunni.Location = New System.Drawing.Point(25, 0)
        Me.lblJunni.Name = "lblJunni"
        Me.lblJunni.Size = New System.Drawing.Size(81, 81)
        Me.lblJunni.TabIndex = 0
        Me.lblJunni.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblDate
        '
        Me.lblDate.BackColor = System.Drawing.SystemColors.Window
        Me.lblDate.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblDate.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblDate.Location = New System.Drawing.Point(27, 91)
        Me.lblDate.Name = "lblDate"
        Me.lblDate.Size = New System.Drawing.Size(79, 21)
        Me.lblDate.TabIndex = 8
        Me.lblDate.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtLyric
        '
        Me.txtLyric.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txtLyric.Location = New System.Drawing.Point(387, 19)
        Me.txtLyric.Name = "txtLyric"
        Me.txtLyric.Size = New System.Drawing.Size(120, 22)
        Me.txtLyric.TabIndex = 3
        '
        'txtCompo
        '
        Me.txtCompo.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txtCompo.Location = New System.Drawing.Point(387, 59)
        Me.txtCompo.Name = "txtCompo"
        Me.txtCompo.Size = New System.Drawing.Size(120, 22)
        Me.txtCompo.TabIndex = 4
        '
        'cmbPath
        '
        Me.cmbPath.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbPath.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.cmbPath.FormattingEnabled = True
        Me.cmbPath.Items.AddRange(New Object() {"――以下、最近開いたランキング表――"})
        Me.cmbPath.Location = New System.Drawing.Point(112, 91)
        Me.cmbPath.Name = "cmbPath"
        Me.cmbPath.Size = New System.Drawing.Size(269, 23)
        Me.cmbPath.TabIndex = 8
        '
        'cmbPlaymode
        '
        Me.cmbPlaymode.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbPlaymode.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.cmbPlaymode.FormattingEnabled = True
        Me.cmbPlaymode.Items.AddRange(New Object() {"下位 → 上位", "上位 → 下位", "ランダム", "１曲リピート"})
        Me.cmbPlaymode.Location = New System.Drawing.Point(387, 91)
        Me.cmbPlaymode.Name = "cmbPlaymode"
        Me.cmbPlaymode.Size = New System.Drawing.Size(120, 23)
        Me.cmbPlaymode.TabIndex = 9
        '
        'cmbCutmode
        '
        Me.cmbCutmode.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbCutmode.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.cmbCutmode.FormattingEnabled = True
        Me.cmbCutmode.Items.AddRange(New Object() {"指定位置", "ランダム", "ノーカット"})
        Me.cmbCutmode.Location = New System.Drawing.Point(513, 91)
        Me.cmbCutmode.Name = "cmbCutmode"
        Me.cmbCutmode.Size = New System.Drawing.Size(100, 23)
        Me.cmbCutmode.TabIndex = 10
        '
        'lblLyric
        '
        Me.lblLyric.AutoSize = True
        Me.lblLyric.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblLyric.Location = New System.Drawing.Point(387, 4)
        Me.lblLyric.Name = "lblLyric"
        Me.lblLyric.Size = New System.Drawing.Size(29, 12)
        Me.lblLyric.TabIndex = 18
        Me.lblLyric.Text = "作詞"
        '
        'lblCompo
        '
        Me.lblCompo.AutoSize = True
        Me.lblCompo.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblCompo.Location = New System.Drawing.Point(387, 44)
        Me.lblCompo.Name = "lblCompo"
        Me.lblCompo.Size = New System.Drawing.Size(29, 12)
        Me.lblCompo.TabIndex = 19
        Me.lblCompo.Text = "作曲"
        '
        'butMae
        '
        Me.butMae.Location = New System.Drawing.Point(28, 120)
        Me.butMae.Name = "butMae"
        Me.butMae.Size = New System.Drawing.Size(25, 34)
        Me.butMae.TabIndex = 11
        Me.butMae.Text = "前"
        Me.butMae.UseVisualStyleBackColor = True
        '
        'butTugi
        '
        Me.butTugi.Location = New System.Drawing.Point(588, 120)
        Me.butTugi.Name = "butTugi"
        Me.butTugi.Size = New System.Drawing.Size(25, 34)
        Me.butTugi.TabIndex = 12
        Me.butTugi.Text = "次"
        Me.butTugi.UseVisualStyleBackColor = True
        '
        'butKousin
        '
        Me.butKousin.Location = New System.Drawing.Point(619, 160)
        Me.butKousin.Name = "butKousin"
        Me.butKousin.Size = New System.Drawing.Size(70, 50)
        Me.butKousin.TabIndex = 30
        Me.butKousin.Text = "更新"
        Me.butKousin.UseVisualStyleBackColor = True
        '
        'butReset
        '
        Me.butReset.Location = New System.Drawing.Point(619, 120)
        Me.butReset.Name = "butReset"
        Me.butReset.Size = New System.Drawing.Size(70, 34)
        Me.butReset.TabIndex = 29
        Me.butReset.Text = "リセット"
        Me.butReset.UseVisualStyleBackColor = True
        '
        'nudStart
        '
        Me.nudStart.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.nudStart.Location = New System.Drawing.Point(143, 178)
        Me.nudStart.Maximum = New Decimal(New Integer() {99999, 0, 0, 0})
        Me.nudStart.Name = "nudStart"
        Me.nudStart.Size = New System.Drawing.Size(64, 22)
        Me.nudStart.TabIndex = 16
        Me.nudStart.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.nudStart.Value = New Decimal(New Integer() {800, 0, 0, 0})
        '
        'nudEnd
        '
        Me.nudEnd.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.nudEnd.Location = New System.Drawing.Point(357, 178)
        Me.nudEnd.Maximum = New Decimal(New Integer() {99999, 0, 0, 0})
        Me.nudEnd.Name = "nudEnd"
        Me.nudEnd.Size = New System.Drawing.Size(64, 22)
        Me.nudEnd.TabIndex = 20
        Me.nudEnd.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.nudEnd.Value = New Decimal(New Integer() {1250, 0, 0, 0})
        '
        'nudLength
        '
        Me.nudLength.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.nudLength.Location = New System.Drawing.Point(242, 205)
        Me.nudLength.Maximum = New Decimal(New Integer() {99999, 0, 0, 0})
        Me.nudLength.Name = "nudLength"
        Me.nudLength.Size = New System.Drawing.Size(64, 22)
        Me.nudLength.TabIndex = 23
        Me.nudLength.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.nudLength.Value = New Decimal(New Integer() {450, 0, 0, 0})
        '
        'butTest
        '
        Me.butTest.BackColor = System.Drawing.SystemColors.Control
        Me.butTest.Cursor = System.Windows.Forms.Cursors.Default
        Me.butTest.ForeColor = System.Drawing.SystemColors.ControlText
        Me.butTest.Location = New System.Drawing.Point(143, 207)
        Me.butTest.Name = "butTest"
        Me.butTest.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.butTest.Size = New System.Drawing.Size(64, 22)
        Me.butTest.TabIndex = 22
        Me.butTest.Text = "カットテスト"
        Me.butTest.UseVisualStyleBackColor = False
        '
        'butToStart
        '
        Me.butToStart.BackColor = System.Drawing.SystemColors.Control
        Me.butToStart.Cursor = System.Windows.Forms.Cursors.Default
        Me.butToStart.ForeColor = System.Drawing.SystemColors.ControlText
        Me.butToStart.Location = New System.Drawing.Point(143, 154)
        Me.butToStart.Name = "butToStart"
        Me.butToStart.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.butToStart.Size = New System.Drawing.Size(64, 21)
        Me.butToStart.TabIndex = 13
        Me.butToStart.Text = "↑始点"
        Me.butToStart.UseVisualStyleBackColor = False
        '
        'butToEnd
        '
        Me.butToEnd.BackColor = System.Drawing.SystemColors.Control
        Me.butToEnd.Cursor = System.Windows.Forms.Cursors.Default
        Me.butToEnd.ForeColor = System.Drawing.SystemColors.ControlText
        Me.butToEnd.Location = New System.Drawing.Point(357, 154)
        Me.butToEnd.Name = "butToEnd"
        Me.butToEnd.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.butToEnd.Size = New System.Drawing.Size(64, 21)
        Me.butToEnd.TabIndex = 14
        Me.butToEnd.Text = "終点↑"
        Me.butToEnd.UseVisualStyleBackColor = False
        '
        'butPlay
        '
        Me.butPlay.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.butPlay.Location = New System.Drawing.Point(32, 188)
        Me.butPlay.Name = "butPlay"
        Me.butPlay.Size = New System.Drawing.Size(105, 41)
        Me.butPlay.TabIndex = 21
        Me.butPlay.Text = "再生"
        Me.butPlay.UseVisualStyleBackColor = True
        '
        'lblUrange
        '
        Me.lblUrange.BackColor = System.Drawing.SystemColors.Control
        Me.lblUrange.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblUrange.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblUrange.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblUrange.Location = New System.Drawing.Point(30, 165)
        Me.lblUrange.Name = "lblUrange"
        Me.lblUrange.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblUrange.Size = New System.Drawing.Size(120, 13)
        Me.lblUrange.TabIndex = 48
        Me.lblUrange.Text = "Best 　　　　　　　まで"
        '
        'butRec
        '
        Me.butRec.Location = New System.Drawing.Point(329, -14)
        Me.butRec.Name = "butRec"
        Me.butRec.Size = New System.Drawing.Size(49, 25)
        Me.butRec.TabIndex = 24
        Me.butRec.TabStop = False
        Me.butRec.Text = "録音"
        Me.butRec.UseVisualStyleBackColor = True
        Me.butRec.Visible = False
        '
        'grbPicup
        '
        Me.grbPicup.Controls.Add(Me.butArl)
        Me.grbPicup.Controls.Add(Me.cmbPicupArtist)
        Me.grbPicup.Controls.Add(Me.butRec)
        Me.grbPicup.Controls.Add(Me.cmbPicupZok)
        Me.grbPicup.Controls.Add(Me.butCal)
        Me.grbPicup.Location = New System.Drawing.Point(312, 216)
        Me.grbPicup.Name = "grbPicup"
        Me.grbPicup.Size = New System.Drawing.Size(377, 45)
        Me.grbPicup.TabIndex = 50
        Me.grbPicup.TabStop = False
        Me.grbPicup.Text = "絞りこみ再生"
        '
        'butArl
        '
        Me.butArl.Location = New System.Drawing.Point(6, 16)
        Me.butArl.Name = "butArl"
        Me.butArl.Size = New System.Drawing.Size(58, 23)
        Me.butArl.TabIndex = 31
        Me.butArl.Text = "ｱｰﾃｨｽﾄ"
        Me.butArl.UseVisualStyleBackColor = True
        '
        'cmbPicupArtist
        '
        Me.cmbPicupArtist.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.cmbPicupArtist.FormattingEnabled = True
        Me.cmbPicupArtist.Location = New System.Drawing.Point(70, 16)
        Me.cmbPicupArtist.Name = "cmbPicupArtist"
        Me.cmbPicupArtist.Size = New System.Drawing.Size(132, 23)
        Me.cmbPicupArtist.Sorted = True
        Me.cmbPicupArtist.TabIndex = 32
        '
        'cmbPicupZok
        '
        Me.cmbPicupZok.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.cmbPicupZok.FormattingEnabled = True
        Me.cmbPicupZok.Location = New System.Drawing.Point(268, 16)
        Me.cmbPicupZok.Name = "cmbPicupZok"
        Me.cmbPicupZok.Size = New System.Drawing.Size(100, 23)
        Me.cmbPicupZok.TabIndex = 34
        '
        'butCal
        '
        Me.butCal.Location = New System.Drawing.Point(208, 16)
        Me.butCal.Name = "butCal"
        Me.butCal.Size = New System.Drawing.Size(54, 23)
        Me.butCal.TabIndex = 33
        Me.butCal.Text = "ｶﾃｺﾞﾘ"
        Me.butCal.UseVisualStyleBackColor = True
        '
        'nudNow
        '
        Me.nudNow.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 15.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.nudNow.Location = New System.Drawing.Point(242, 172)
        Me.nudNow.Maximum = New Decimal(New Integer() {99999, 0, 0, 0})
        Me.nudNow.Name = "nudNow"
        Me.nudNow.Size = New System.Drawing.Size(80, 28)
        Me.nudNow.TabIndex = 18
        Me.nudNow.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.nudNow.Value = New Decimal(New Integer() {800, 0, 0, 0})
        '
        'lblLength
        '
        Me.lblLength.AutoSize = True
        Me.lblLength.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblLength.Location = New System.Drawing.Point(213, 210)
        Me.lblLength.Name = "lblLength"
        Me.lblLength.Size = New System.Drawing.Size(26, 12)
        Me.lblLength.TabIndex = 53
        Me.lblLength.Text = "長さ"
        '
        'butSendEnd
        '
        Me.butSendEnd.BackColor = System.Drawing.SystemColors.Control
        Me.butSendEnd.Cursor = System.Windows.Forms.Cursors.Default
        Me.butSendEnd.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.butSendEnd.ForeColor = System.Drawing.SystemColors.ControlText
        Me.butSendEnd.Location = New System.Drawing.Point(322, 172)
        Me.butSendEnd.Name = "butSendEnd"
        Me.butSendEnd.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.butSendEnd.Size = New System.Drawing.Size(29, 28)
        Me.butSendEnd.TabIndex = 19
        Me.butSendEnd.Text = ">>"
        Me.butSendEnd.UseVisualStyleBackColor = False
        '
        'butSendStart
        '
        Me.butSendStart.BackColor = System.Drawing.SystemColors.Control
        Me.butSendStart.Cursor = System.Windows.Forms.Cursors.Default
        Me.butSendStart.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.butSendStart.ForeColor = System.Drawing.SystemColors.ControlText
        Me.butSendStart.Location = New System.Drawing.Point(213, 172)
        Me.butSendStart.Name = "butSendStart"
        Me.butSendStart.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.butSendStart.Size = New System.Drawing.Size(29, 28)
        Me.butSendStart.TabIndex = 17
        Me.butSendStart.Text = "<<"
        Me.butSendStart.UseVisualStyleBackColor = False
        '
        'lblNow
        '
        Me.lblNow.AutoSize = True
        Me.lblNow.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblNow.Location = New System.Drawing.Point(253, 157)
        Me.lblNow.Name = "lblNow"
        Me.lblNow.Size = New System.Drawing.Size(53, 12)
        Me.lblNow.TabIndex = 56
        Me.lblNow.Text = "現在位置"
        '
        'lblDrdr
        '
        Me.lblDrdr.AllowDrop = True
        Me.lblDrdr.BackColor = System.Drawing.SystemColors.ControlDark
        Me.lblDrdr.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblDrdr.Location = New System.Drawing.Point(427, 158)
        Me.lblDrdr.Name = "lblDrdr"
        Me.lblDrdr.Size = New System.Drawing.Size(186, 60)
        Me.lblDrdr.TabIndex = 0
        Me.lblDrdr.Text = "ドラッグ＆ドロップするもの" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "ランキング表(*.xls;*.csv) → " & _
            "開く" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "mp3ファイル → 現在の表に追加" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "フォルダ → その内部に表を作成"
        Me.lblDrdr.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'OpeDia
        '
        Me.OpeDia.Filter = "ランキング表（*.xls;*.csv）|*.xls;*.csv"
        '
        'butExi
        '
        Me.butExi.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.butExi.Location = New System.Drawing.Point(-25, 0)
        Me.butExi.Name = "butExi"
        Me.butExi.Size = New System.Drawing.Size(23, 21)
        Me.butExi.TabIndex = 56
        Me.butExi.TabStop = False
        Me.butExi.UseVisualStyleBackColor = True
        '
        'FonDia
        '
        Me.FonDia.AllowVerticalFonts = False
        Me.FonDia.Color = System.Drawing.Color.White
        Me.FonDia.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 27.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.FonDia.ScriptsOnly = True
        '
        'lisPicUp
        '
        Me.lisPicUp.FormattingEnabled = True
        Me.lisPicUp.ItemHeight = 12
        Me.lisPicUp.Location = New System.Drawing.Point(164, 0)
        Me.lisPicUp.Name = "lisPicUp"
        Me.lisPicUp.Size = New System.Drawing.Size(187, 52)
        Me.lisPicUp.TabIndex = 58
        Me.lisPicUp.Visible = False
        '
        'nudRange
        '
        Me.nudRange.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.nudRange.Location = New System.Drawing.Point(60, 160)
        Me.nudRange.Maximum = New Decimal(New Integer() {1000, 0, 0, 0})
        Me.nudRange.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.nudRange.Name = "nudRange"
        Me.nudRange.Size = New System.Drawing.Size(53, 22)
        Me.nudRange.TabIndex = 15
        Me.nudRange.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.nudRange.Value = New Decimal(New Integer() {100, 0, 0, 0})
        '
        'prog
        '
        Me.prog.Location = New System.Drawing.Point(262, 120)
        Me.prog.Name = "prog"
        Me.prog.Size = New System.Drawing.Size(248, 18)
        Me.prog.TabIndex = 60
        Me.prog.Visible = False
        '
        'trkVol
        '
        Me.trkVol.Location = New System.Drawing.Point(149, 232)
        Me.trkVol.Maximum = 100
        Me.trkVol.Name = "trkVol"
        Me.trkVol.Size = New System.Drawing.Size(157, 45)
        Me.trkVol.TabIndex = 25
        Me.trkVol.TickFrequency = 5
        Me.trkVol.Value = 80
        '
        'lblOnryou
        '
        Me.lblOnryou.AutoSize = True
        Me.lblOnryou.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblOnryou.Location = New System.Drawing.Point(125, 243)
        Me.lblOnryou.Name = "lblOnryou"
        Me.lblOnryou.Size = New System.Drawing.Size(29, 12)
        Me.lblOnryou.TabIndex = 61
        Me.lblOnryou.Text = "音量"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label1.Location = New System.Drawing.Point(30, 243)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(29, 12)
        Me.Label1.TabIndex = 63
        Me.Label1.Text = "速度"
        '
        'cmbSpeed
        '
        Me.cmbSpeed.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbSpeed.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.cmbSpeed.FormattingEnabled = True
        Me.cmbSpeed.Items.AddRange(New Object() {"1.50", "1.45", "1.40", "1.35", "1.30", "1.25", "1.20", "1.15", "1.10", "1.05", "1.00", "0.95", "0.90", "0.85", "0.80", "0.75", "0.70", "0.65", "0.60", "0.55", "0.50"})
        Me.cmbSpeed.Location = New System.Drawing.Point(60, 237)
        Me.cmbSpeed.Name = "cmbSpeed"
        Me.cmbSpeed.Size = New System.Drawing.Size(55, 23)
        Me.cmbSpeed.TabIndex = 24
        '
        'frmMain
        '
        Me.AllowDrop = True
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.butExi
        Me.ClientSize = New System.Drawing.Size(694, 268)
        Me.Controls.Add(Me.butKousin)
        Me.Controls.Add(Me.cmbSpeed)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.lblOnryou)
        Me.Controls.Add(Me.prog)
        Me.Controls.Add(Me.nudRange)
        Me.Controls.Add(Me.lisPicUp)
        Me.Controls.Add(Me.butExi)
        Me.Controls.Add(Me.lblDrdr)
        Me.Controls.Add(Me.lblNow)
        Me.Controls.Add(Me.butSendEnd)
        Me.Controls.Add(Me.butSendStart)
        Me.Controls.Add(Me.lblLength)
        Me.Controls.Add(Me.nudNow)
        Me.Controls.Add(Me.grbPicup)
        Me.Controls.Add(Me.butPlay)
        Me.Controls.Add(Me.butTest)
        Me.Controls.Add(Me.butToStart)
        Me.Controls.Add(Me.butToEnd)
        Me.Controls.Add(Me.nudLength)
        Me.Controls.Add(Me.nudEnd)
        Me.Controls.Add(Me.nudStart)
        Me.Controls.Add(Me.butReset)
        Me.Controls.Add(Me.butTugi)
        Me.Controls.Add(Me.butMae)
        Me.Controls.Add(Me.lblCompo)
        Me.Controls.Add(Me.lblLyric)
        Me.Controls.Add(Me.cmbCutmode)
        Me.Controls.Add(Me.cmbPlaymode)
        Me.Controls.Add(Me.cmbPath)
        Me.Controls.Add(Me.txtCompo)
        Me.Controls.Add(Me.txtLyric)
        Me.Controls.Add(Me.lblDate)
        Me.Controls.Add(Me.lblJunni)
        Me.Controls.Add(Me.butHide)
        Me.Controls.Add(Me.butOpen)
        Me.Controls.Add(Me.butConfig)
        Me.Controls.Add(Me.scrPlay)
        Me.Controls.Add(Me.cmbZok2)
        Me.Controls.Add(Me.cmbZok1)
        Me.Controls.Add(Me.cmbZok0)
        Me.Controls.Add(Me.txtArtist)
        Me.Controls.Add(Me.txtTitle)
        Me.Controls.Add(Me.scrGyou)
        Me.Controls.Add(Me.lblUrange)
        Me.Controls.Add(Me.trkVol)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.Name = "frmMain"
        Me.Text = "みだれうち"
        CType(Me.nudStart, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudEnd, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudLength, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grbPicup.ResumeLayout(False)
        CType(Me.nudNow, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudRange, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.trkVol, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
