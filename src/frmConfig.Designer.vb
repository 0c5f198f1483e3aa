<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmConfig
    Inherits System.Windows.Forms.Form

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Windows フォーム デザイナで必要です。
    Private components As System.ComponentModel.IContainer

    'メモ: 以下のプロシージャは Windows フォーム デザイナで必要です。
    'Windows フォーム デザイナを使用して変更できます。  
    'コード エディタを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.chbAuto = New System.Windows.Forms.CheckBox
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.butLetsRec = New System.Windows.Forms.Button
        Me.butRecPath = New System.Windows.Forms.Button
        Me.txtRecPath = New System.Windows.Forms.TextBox
        Me.rad_3 = New System.Windows.Forms.RadioButton
        Me.rad_2 = New System.Windows.Forms.RadioButton
        Me.rad_1 = New System.Windows.Forms.RadioButton
        Me.Label2 = New System.Windows.Forms.Label
        Me.nudCut = New System.Windows.Forms.NumericUpDown
        Me.Label1 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.nudDefoStart = New System.Windows.Forms.NumericUpDown
        Me.nudDefoLength = New System.Windows.Forms.NumericUpDown
        Me.butClose = New System.Windows.Forms.Button
        Me.chbXlEnd = New System.Windows.Forms.CheckBox
        Me.chbSearchMess = New System.Windows.Forms.CheckBox
        Me.Label4 = New System.Windows.Forms.Label
        Me.GroupBox1.SuspendLayout()
        CType(Me.nudCut, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudDefoStart, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudDefoLength, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'chbAuto
        '
        Me.chbAuto.AutoSize = True
        Me.chbAuto.Location = New System.Drawing.Point(24, 14)
        Me.chbAuto.Name = "chbAuto"
        Me.chbAuto.Size = New System.Drawing.Size(274, 16)
        Me.chbAuto.TabIndex = 0
        Me.chbAuto.Text = "自動更新 （ランキング表に変更が即時反映されます）"
        Me.chbAuto.UseVisualStyleBackColor = True
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.butLetsRec)
        Me.GroupBox1.Controls.Add(Me.butRecPath)
        Me.GroupBox1.Controls.Add(Me.txtRecPath)
        Me.GroupBox1.Controls.Add(Me.rad_3)
        Me.GroupBox1.Controls.Add(Me.rad_2)
        Me.GroupBox1.Controls.Add(Me.rad_1)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Controls.Add(Me.nudCut)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Location = New System.Drawing.Point(15, 88)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(358, 103)
        Me.GroupBox1.TabIndex = 16
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "録音"
        '
        'butLetsRec
        '
        Me.butLetsRec.Location = New System.Drawing.Point(202, 43)
        Me.butLetsRec.Name = "butLetsRec"
        Me.butLetsRec.Size = New System.Drawing.Size(142, 24)
        Me.butLetsRec.TabIndex = 11
        Me.butLetsRec.Text = "録音開始"
        Me.butLetsRec.UseVisualStyleBackColor = True
        '
        'butRecPath
        '
        Me.butRecPath.Enabled = False
        Me.butRecPath.Location = New System.Drawing.Point(326, 73)
        Me.butRecPath.Name = "butRecPath"
        Me.butRecPath.Size = New System.Drawing.Size(24, 19)
        Me.butRecPath.TabIndex = 9
        Me.butRecPath.Text = "…"
        Me.butRecPath.UseVisualStyleBackColor = True
        '
        'txtRecPath
        '
        Me.txtRecPath.Enabled = False
        Me.txtRecPath.Location = New System.Drawing.Point(72, 73)
        Me.txtRecPath.Name = "txtRecPath"
        Me.txtRecPath.Size = New System.Drawing.Size(254, 19)
        Me.txtRecPath.TabIndex = 8
        '
        'rad_3
        '
        Me.rad_3.AutoSize = True
        Me.rad_3.Location = New System.Drawing.Point(19, 74)
        Me.rad_3.Name = "rad_3"
        Me.rad_3.Size = New System.Drawing.Size(47, 16)
        Me.rad_3.TabIndex = 7
        Me.rad_3.TabStop = True
        Me.rad_3.Text = "指定"
        Me.rad_3.UseVisualStyleBackColor = True
        '
        'rad_2
        '
        Me.rad_2.AutoSize = True
        Me.rad_2.Checked = True
        Me.rad_2.Location = New System.Drawing.Point(19, 30)
        Me.rad_2.Name = "rad_2"
        Me.rad_2.Size = New System.Drawing.Size(168, 16)
        Me.rad_2.TabIndex = 5
        Me.rad_2.TabStop = True
        Me.rad_2.Text = "みだれうち.exeと同じディレクトリ"
        Me.rad_2.UseVisualStyleBackColor = True
        '
        'rad_1
        '
        Me.rad_1.AutoSize = True
        Me.rad_1.Location = New System.Drawing.Point(19, 52)
        Me.rad_1.Name = "rad_1"
        Me.rad_1.Size = New System.Drawing.Size(158, 16)
        Me.rad_1.TabIndex = 6
        Me.rad_1.TabStop = True
        Me.rad_1.Text = "ランキング表と同じディレクトリ"
        Me.rad_1.UseVisualStyleBackColor = True
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(260, 20)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(84, 12)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "曲ごとに区切って"
        '
        'nudCut
        '
        Me.nudCut.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.nudCut.Location = New System.Drawing.Point(202, 15)
        Me.nudCut.Maximum = New Decimal(New Integer() {99, 0, 0, 0})
        Me.nudCut.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.nudCut.Name = "nudCut"
        Me.nudCut.Size = New System.Drawing.Size(52, 22)
        Me.nudCut.TabIndex = 10
        Me.nudCut.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.nudCut.Value = New Decimal(New Integer() {5, 0, 0, 0})
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(6, 15)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(95, 12)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "wavファイル出力先"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(22, 68)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(341, 12)
        Me.Label3.TabIndex = 17
        Me.Label3.Text = "新規登録時のカット位置　　　　　　　　　　ds後から　　　　　　　　　ds間"
        '
        'nudDefoStart
        '
        Me.nudDefoStart.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.nudDefoStart.Location = New System.Drawing.Point(156, 63)
        Me.nudDefoStart.Maximum = New Decimal(New Integer() {99999, 0, 0, 0})
        Me.nudDefoStart.Name = "nudDefoStart"
        Me.nudDefoStart.Size = New System.Drawing.Size(61, 22)
        Me.nudDefoStart.TabIndex = 3
        Me.nudDefoStart.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.nudDefoStart.Value = New Decimal(New Integer() {800, 0, 0, 0})
        '
        'nudDefoLength
        '
        Me.nudDefoLength.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.nudDefoLength.Location = New System.Drawing.Point(271, 63)
        Me.nudDefoLength.Maximum = New Decimal(New Integer() {9999, 0, 0, 0})
        Me.nudDefoLength.Name = "nudDefoLength"
        Me.nudDefoLength.Size = New System.Drawing.Size(61, 22)
        Me.nudDefoLength.TabIndex = 4
        Me.nudDefoLength.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.nudDefoLength.Value = New Decimal(New Integer() {450, 0, 0, 0})
        '
        'butClose
        '
        Me.butClose.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.butClose.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.butClose.Location = New System.Drawing.Point(306, 201)
        Me.butClose.Name = "butClose"
        Me.butClose.Size = New System.Drawing.Size(67, 21)
        Me.butClose.TabIndex = 12
        Me.butClose.Text = "閉じる"
        '
        'chbXlEnd
        '
        Me.chbXlEnd.AutoSize = True
        Me.chbXlEnd.Checked = True
        Me.chbXlEnd.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chbXlEnd.Location = New System.Drawing.Point(237, 37)
        Me.chbXlEnd.Name = "chbXlEnd"
        Me.chbXlEnd.Size = New System.Drawing.Size(136, 16)
        Me.chbXlEnd.TabIndex = 2
        Me.chbXlEnd.Text = "終了時にExcelも閉じる"
        Me.chbXlEnd.UseVisualStyleBackColor = True
        '
        'chbSearchMess
        '
        Me.chbSearchMess.AutoSize = True
        Me.chbSearchMess.Checked = True
        Me.chbSearchMess.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chbSearchMess.Location = New System.Drawing.Point(24, 37)
        Me.chbSearchMess.Name = "chbSearchMess"
        Me.chbSearchMess.Size = New System.Drawing.Size(169, 16)
        Me.chbSearchMess.TabIndex = 1
        Me.chbSearchMess.Text = "検索結果をメッセージ表示する"
        Me.chbSearchMess.UseVisualStyleBackColor = True
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(22, 201)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(263, 24)
        Me.Label4.TabIndex = 18
        Me.Label4.Text = "※　録音中、音量つまみによる調節は反映されません。" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "　　 マス" & _
            "ターボリュームは調節可能です。"
        '
        'frmConfig
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(385, 234)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.chbSearchMess)
        Me.Controls.Add(Me.chbXlEnd)
        Me.Controls.Add(Me.butClose)
        Me.Controls.Add(Me.nudDefoLength)
        Me.Controls.Add(Me.nudDefoStart)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.chbAuto)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmConfig"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "frmConfig"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        CType(Me.nudCut, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudDefoStart, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudDefoLength, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents chbAuto As System.Windows.Forms.CheckBox
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents rad_2 As System.Windows.Forms.RadioButton
    Friend WithEvents rad_1 As System.Windows.Forms.RadioButton
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents nudCut As System.Windows.Forms.NumericUpDown
    Friend WithEvents rad_3 As System.Windows.Forms.RadioButton
    Friend WithEvents txtRecPath As System.Windows.Forms.TextBox
    Friend WithEvents butRecPath As System.Windows.Forms.Button
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents nudDefoStart As System.Windows.Forms.NumericUpDown
    Friend WithEvents nudDefoLength As System.Windows.Forms.NumericUpDown
    Friend WithEvents butClose As System.Windows.Forms.Button
    Friend WithEvents chbXlEnd As System.Windows.Forms.CheckBox
    Friend WithEvents chbSearchMess As System.Windows.Forms.CheckBox
    Friend WithEvents butLetsRec As System.Windows.Forms.Button
    Friend WithEvents Label4 As System.Windows.Forms.Label
End Class
