<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Formp02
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
        Me.LBL0 = New System.Windows.Forms.Label()
        Me.Ymd0 = New System.Windows.Forms.TextBox()
        Me.LBL1 = New System.Windows.Forms.Label()
        Me.Ymd1 = New System.Windows.Forms.TextBox()
        Me.Exc_chk = New System.Windows.Forms.CheckBox()
        Me.StopButton = New System.Windows.Forms.Button()
        Me.EndButton = New System.Windows.Forms.Button()
        Me.PriButton = New System.Windows.Forms.Button()
        Me.hpbutton = New System.Windows.Forms.Label()
        Me.ManuButton = New System.Windows.Forms.Button()
        Me.TName = New System.Windows.Forms.TextBox()
        Me.THani = New System.Windows.Forms.TextBox()
        Me.TNendo = New System.Windows.Forms.TextBox()
        Me.LBNEN = New System.Windows.Forms.Label()
        Me.TGyosu = New System.Windows.Forms.TextBox()
        Me.LBL2 = New System.Windows.Forms.Label()
        Me.TitleGroup = New System.Windows.Forms.GroupBox()
        Me.Sort_Chk1 = New System.Windows.Forms.RadioButton()
        Me.Sort_Chk0 = New System.Windows.Forms.RadioButton()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.Title_Chk1 = New System.Windows.Forms.RadioButton()
        Me.Title_Chk0 = New System.Windows.Forms.RadioButton()
        Me.TitleGroup.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'LBL0
        '
        Me.LBL0.Font = New System.Drawing.Font("ＭＳ ゴシック", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.LBL0.Location = New System.Drawing.Point(27, 164)
        Me.LBL0.Name = "LBL0"
        Me.LBL0.Size = New System.Drawing.Size(56, 27)
        Me.LBL0.TabIndex = 72
        Me.LBL0.Text = "日付"
        Me.LBL0.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Ymd0
        '
        Me.Ymd0.Font = New System.Drawing.Font("ＭＳ ゴシック", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Ymd0.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.Ymd0.Location = New System.Drawing.Point(101, 166)
        Me.Ymd0.MaxLength = 10
        Me.Ymd0.Name = "Ymd0"
        Me.Ymd0.Size = New System.Drawing.Size(88, 23)
        Me.Ymd0.TabIndex = 71
        Me.Ymd0.Text = "2014/01/01"
        '
        'LBL1
        '
        Me.LBL1.Font = New System.Drawing.Font("ＭＳ ゴシック", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.LBL1.Location = New System.Drawing.Point(195, 164)
        Me.LBL1.Name = "LBL1"
        Me.LBL1.Size = New System.Drawing.Size(34, 27)
        Me.LBL1.TabIndex = 73
        Me.LBL1.Text = "～"
        Me.LBL1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Ymd1
        '
        Me.Ymd1.Font = New System.Drawing.Font("ＭＳ ゴシック", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Ymd1.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.Ymd1.Location = New System.Drawing.Point(235, 164)
        Me.Ymd1.MaxLength = 10
        Me.Ymd1.Name = "Ymd1"
        Me.Ymd1.Size = New System.Drawing.Size(88, 23)
        Me.Ymd1.TabIndex = 74
        Me.Ymd1.Text = "2014/01/01"
        '
        'Exc_chk
        '
        Me.Exc_chk.Font = New System.Drawing.Font("ＭＳ ゴシック", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Exc_chk.Location = New System.Drawing.Point(430, 199)
        Me.Exc_chk.Name = "Exc_chk"
        Me.Exc_chk.Size = New System.Drawing.Size(112, 29)
        Me.Exc_chk.TabIndex = 86
        Me.Exc_chk.Text = "Excel出力"
        Me.Exc_chk.UseVisualStyleBackColor = True
        '
        'StopButton
        '
        Me.StopButton.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.StopButton.Font = New System.Drawing.Font("ＭＳ ゴシック", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.StopButton.Location = New System.Drawing.Point(71, 251)
        Me.StopButton.Name = "StopButton"
        Me.StopButton.Size = New System.Drawing.Size(146, 76)
        Me.StopButton.TabIndex = 90
        Me.StopButton.Text = "中　止"
        Me.StopButton.UseVisualStyleBackColor = False
        '
        'EndButton
        '
        Me.EndButton.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.EndButton.Font = New System.Drawing.Font("ＭＳ ゴシック", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.EndButton.Location = New System.Drawing.Point(396, 251)
        Me.EndButton.Name = "EndButton"
        Me.EndButton.Size = New System.Drawing.Size(146, 76)
        Me.EndButton.TabIndex = 88
        Me.EndButton.Text = "戻 る"
        Me.EndButton.UseVisualStyleBackColor = False
        '
        'PriButton
        '
        Me.PriButton.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.PriButton.Font = New System.Drawing.Font("ＭＳ ゴシック", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.PriButton.Location = New System.Drawing.Point(235, 251)
        Me.PriButton.Name = "PriButton"
        Me.PriButton.Size = New System.Drawing.Size(146, 76)
        Me.PriButton.TabIndex = 89
        Me.PriButton.Text = "印　刷"
        Me.PriButton.UseVisualStyleBackColor = False
        '
        'hpbutton
        '
        Me.hpbutton.BackColor = System.Drawing.Color.Aqua
        Me.hpbutton.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.hpbutton.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.hpbutton.Font = New System.Drawing.Font("ＭＳ ゴシック", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.hpbutton.ForeColor = System.Drawing.Color.Blue
        Me.hpbutton.Location = New System.Drawing.Point(431, 9)
        Me.hpbutton.Name = "hpbutton"
        Me.hpbutton.Size = New System.Drawing.Size(111, 22)
        Me.hpbutton.TabIndex = 87
        Me.hpbutton.Text = "FORMP02"
        Me.hpbutton.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'ManuButton
        '
        Me.ManuButton.BackColor = System.Drawing.Color.LightCoral
        Me.ManuButton.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ManuButton.Location = New System.Drawing.Point(431, 34)
        Me.ManuButton.Name = "ManuButton"
        Me.ManuButton.Size = New System.Drawing.Size(113, 27)
        Me.ManuButton.TabIndex = 152
        Me.ManuButton.Text = "HELP"
        Me.ManuButton.UseVisualStyleBackColor = False
        '
        'TName
        '
        Me.TName.Font = New System.Drawing.Font("ＭＳ ゴシック", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.TName.Location = New System.Drawing.Point(89, 38)
        Me.TName.MaxLength = 40
        Me.TName.Name = "TName"
        Me.TName.Size = New System.Drawing.Size(329, 23)
        Me.TName.TabIndex = 167
        Me.TName.Text = "1234567890123456789012345678901234567890"
        '
        'THani
        '
        Me.THani.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.THani.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.THani.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.THani.Location = New System.Drawing.Point(136, 8)
        Me.THani.MaxLength = 100
        Me.THani.Name = "THani"
        Me.THani.ReadOnly = True
        Me.THani.Size = New System.Drawing.Size(178, 20)
        Me.THani.TabIndex = 166
        Me.THani.Text = "2014/04/01 ～ 2015/03/31"
        '
        'TNendo
        '
        Me.TNendo.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.TNendo.Font = New System.Drawing.Font("ＭＳ ゴシック", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.TNendo.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.TNendo.Location = New System.Drawing.Point(89, 7)
        Me.TNendo.MaxLength = 4
        Me.TNendo.Name = "TNendo"
        Me.TNendo.ReadOnly = True
        Me.TNendo.Size = New System.Drawing.Size(41, 23)
        Me.TNendo.TabIndex = 165
        Me.TNendo.Text = "1234"
        '
        'LBNEN
        '
        Me.LBNEN.Font = New System.Drawing.Font("ＭＳ ゴシック", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.LBNEN.Location = New System.Drawing.Point(43, 5)
        Me.LBNEN.Name = "LBNEN"
        Me.LBNEN.Size = New System.Drawing.Size(40, 27)
        Me.LBNEN.TabIndex = 164
        Me.LBNEN.Text = "年度"
        Me.LBNEN.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TGyosu
        '
        Me.TGyosu.Font = New System.Drawing.Font("ＭＳ ゴシック", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.TGyosu.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.TGyosu.Location = New System.Drawing.Point(440, 162)
        Me.TGyosu.MaxLength = 3
        Me.TGyosu.Name = "TGyosu"
        Me.TGyosu.Size = New System.Drawing.Size(33, 23)
        Me.TGyosu.TabIndex = 168
        Me.TGyosu.Text = "123"
        '
        'LBL2
        '
        Me.LBL2.Font = New System.Drawing.Font("ＭＳ ゴシック", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.LBL2.Location = New System.Drawing.Point(346, 162)
        Me.LBL2.Name = "LBL2"
        Me.LBL2.Size = New System.Drawing.Size(72, 27)
        Me.LBL2.TabIndex = 169
        Me.LBL2.Text = "頁行数"
        Me.LBL2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'TitleGroup
        '
        Me.TitleGroup.Controls.Add(Me.Sort_Chk1)
        Me.TitleGroup.Controls.Add(Me.Sort_Chk0)
        Me.TitleGroup.Location = New System.Drawing.Point(86, 197)
        Me.TitleGroup.Name = "TitleGroup"
        Me.TitleGroup.Size = New System.Drawing.Size(251, 47)
        Me.TitleGroup.TabIndex = 170
        Me.TitleGroup.TabStop = False
        Me.TitleGroup.Text = "出力順選択"
        '
        'Sort_Chk1
        '
        Me.Sort_Chk1.Appearance = System.Windows.Forms.Appearance.Button
        Me.Sort_Chk1.BackColor = System.Drawing.Color.Cyan
        Me.Sort_Chk1.Location = New System.Drawing.Point(144, 17)
        Me.Sort_Chk1.Name = "Sort_Chk1"
        Me.Sort_Chk1.Size = New System.Drawing.Size(101, 25)
        Me.Sort_Chk1.TabIndex = 167
        Me.Sort_Chk1.TabStop = True
        Me.Sort_Chk1.Text = "伝票入力順"
        Me.Sort_Chk1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.Sort_Chk1.UseVisualStyleBackColor = False
        '
        'Sort_Chk0
        '
        Me.Sort_Chk0.Appearance = System.Windows.Forms.Appearance.Button
        Me.Sort_Chk0.BackColor = System.Drawing.Color.LightGreen
        Me.Sort_Chk0.Location = New System.Drawing.Point(15, 17)
        Me.Sort_Chk0.Name = "Sort_Chk0"
        Me.Sort_Chk0.Size = New System.Drawing.Size(101, 25)
        Me.Sort_Chk0.TabIndex = 166
        Me.Sort_Chk0.TabStop = True
        Me.Sort_Chk0.Text = "日付順"
        Me.Sort_Chk0.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.Sort_Chk0.UseVisualStyleBackColor = False
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.Title_Chk1)
        Me.GroupBox1.Controls.Add(Me.Title_Chk0)
        Me.GroupBox1.Location = New System.Drawing.Point(364, 77)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(180, 47)
        Me.GroupBox1.TabIndex = 171
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "年度表示"
        '
        'Title_Chk1
        '
        Me.Title_Chk1.Appearance = System.Windows.Forms.Appearance.Button
        Me.Title_Chk1.BackColor = System.Drawing.Color.Cyan
        Me.Title_Chk1.Location = New System.Drawing.Point(94, 16)
        Me.Title_Chk1.Name = "Title_Chk1"
        Me.Title_Chk1.Size = New System.Drawing.Size(69, 21)
        Me.Title_Chk1.TabIndex = 167
        Me.Title_Chk1.TabStop = True
        Me.Title_Chk1.Text = "西暦"
        Me.Title_Chk1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.Title_Chk1.UseVisualStyleBackColor = False
        '
        'Title_Chk0
        '
        Me.Title_Chk0.Appearance = System.Windows.Forms.Appearance.Button
        Me.Title_Chk0.BackColor = System.Drawing.Color.LightSalmon
        Me.Title_Chk0.Location = New System.Drawing.Point(15, 17)
        Me.Title_Chk0.Name = "Title_Chk0"
        Me.Title_Chk0.Size = New System.Drawing.Size(69, 21)
        Me.Title_Chk0.TabIndex = 166
        Me.Title_Chk0.TabStop = True
        Me.Title_Chk0.Text = "和暦"
        Me.Title_Chk0.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.Title_Chk0.UseVisualStyleBackColor = False
        '
        'Formp02
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(576, 361)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.TitleGroup)
        Me.Controls.Add(Me.LBL2)
        Me.Controls.Add(Me.TGyosu)
        Me.Controls.Add(Me.TName)
        Me.Controls.Add(Me.THani)
        Me.Controls.Add(Me.TNendo)
        Me.Controls.Add(Me.LBNEN)
        Me.Controls.Add(Me.ManuButton)
        Me.Controls.Add(Me.StopButton)
        Me.Controls.Add(Me.EndButton)
        Me.Controls.Add(Me.PriButton)
        Me.Controls.Add(Me.hpbutton)
        Me.Controls.Add(Me.Exc_chk)
        Me.Controls.Add(Me.Ymd1)
        Me.Controls.Add(Me.LBL1)
        Me.Controls.Add(Me.LBL0)
        Me.Controls.Add(Me.Ymd0)
        Me.MinimizeBox = False
        Me.Name = "Formp02"
        Me.Text = "出納簿出力"
        Me.TitleGroup.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents LBL0 As System.Windows.Forms.Label
    Friend WithEvents Ymd0 As System.Windows.Forms.TextBox
    Friend WithEvents LBL1 As System.Windows.Forms.Label
    Friend WithEvents Ymd1 As System.Windows.Forms.TextBox
    Friend WithEvents Exc_chk As System.Windows.Forms.CheckBox
    Friend WithEvents StopButton As System.Windows.Forms.Button
    Friend WithEvents EndButton As System.Windows.Forms.Button
    Friend WithEvents PriButton As System.Windows.Forms.Button
    Friend WithEvents hpbutton As System.Windows.Forms.Label
    Friend WithEvents ManuButton As System.Windows.Forms.Button
    Friend WithEvents TName As System.Windows.Forms.TextBox
    Friend WithEvents THani As System.Windows.Forms.TextBox
    Friend WithEvents TNendo As System.Windows.Forms.TextBox
    Friend WithEvents LBNEN As System.Windows.Forms.Label
    Friend WithEvents TGyosu As System.Windows.Forms.TextBox
    Friend WithEvents LBL2 As System.Windows.Forms.Label
    Friend WithEvents TitleGroup As System.Windows.Forms.GroupBox
    Friend WithEvents Sort_Chk1 As System.Windows.Forms.RadioButton
    Friend WithEvents Sort_Chk0 As System.Windows.Forms.RadioButton
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents Title_Chk1 As System.Windows.Forms.RadioButton
    Friend WithEvents Title_Chk0 As System.Windows.Forms.RadioButton
End Class
