<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Formp03
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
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

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.LBL0 = New System.Windows.Forms.Label
        Me.Ymd0 = New System.Windows.Forms.TextBox
        Me.LBL1 = New System.Windows.Forms.Label
        Me.Ymd1 = New System.Windows.Forms.TextBox
        Me.Exc_chk = New System.Windows.Forms.CheckBox
        Me.StopButton = New System.Windows.Forms.Button
        Me.EndButton = New System.Windows.Forms.Button
        Me.PriButton = New System.Windows.Forms.Button
        Me.hpbutton = New System.Windows.Forms.Label
        Me.ManuButton = New System.Windows.Forms.Button
        Me.TName = New System.Windows.Forms.TextBox
        Me.THani = New System.Windows.Forms.TextBox
        Me.TNendo = New System.Windows.Forms.TextBox
        Me.LBNEN = New System.Windows.Forms.Label
        Me.TGyosu = New System.Windows.Forms.TextBox
        Me.LBL2 = New System.Windows.Forms.Label
        Me.TitleGroup = New System.Windows.Forms.GroupBox
        Me.Sort_Chk1 = New System.Windows.Forms.RadioButton
        Me.Sort_Chk0 = New System.Windows.Forms.RadioButton
        Me.THName = New System.Windows.Forms.TextBox
        Me.Tcode = New System.Windows.Forms.TextBox
        Me.THName1 = New System.Windows.Forms.TextBox
        Me.Tcode1 = New System.Windows.Forms.TextBox
        Me.Kan_LIst = New System.Windows.Forms.ListBox
        Me.KACLSButton = New System.Windows.Forms.Button
        Me.GP1 = New System.Windows.Forms.GroupBox
        Me.INOUT_Chk = New System.Windows.Forms.CheckBox
        Me.St_chk0 = New System.Windows.Forms.CheckBox
        Me.St_chk1 = New System.Windows.Forms.CheckBox
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.Title_Chk1 = New System.Windows.Forms.RadioButton
        Me.Title_Chk0 = New System.Windows.Forms.RadioButton
        Me.TitleGroup.SuspendLayout()
        Me.GP1.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'LBL0
        '
        Me.LBL0.Font = New System.Drawing.Font("ＭＳ ゴシック", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.LBL0.Location = New System.Drawing.Point(45, 430)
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
        Me.Ymd0.Location = New System.Drawing.Point(119, 432)
        Me.Ymd0.MaxLength = 10
        Me.Ymd0.Name = "Ymd0"
        Me.Ymd0.Size = New System.Drawing.Size(88, 23)
        Me.Ymd0.TabIndex = 71
        Me.Ymd0.Text = "2014/01/01"
        '
        'LBL1
        '
        Me.LBL1.Font = New System.Drawing.Font("ＭＳ ゴシック", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.LBL1.Location = New System.Drawing.Point(213, 430)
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
        Me.Ymd1.Location = New System.Drawing.Point(253, 430)
        Me.Ymd1.MaxLength = 10
        Me.Ymd1.Name = "Ymd1"
        Me.Ymd1.Size = New System.Drawing.Size(88, 23)
        Me.Ymd1.TabIndex = 74
        Me.Ymd1.Text = "2014/01/01"
        '
        'Exc_chk
        '
        Me.Exc_chk.Font = New System.Drawing.Font("ＭＳ ゴシック", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Exc_chk.Location = New System.Drawing.Point(406, 214)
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
        Me.StopButton.Location = New System.Drawing.Point(271, 330)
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
        Me.EndButton.Location = New System.Drawing.Point(597, 330)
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
        Me.PriButton.Location = New System.Drawing.Point(434, 330)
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
        Me.hpbutton.Location = New System.Drawing.Point(630, 25)
        Me.hpbutton.Name = "hpbutton"
        Me.hpbutton.Size = New System.Drawing.Size(111, 22)
        Me.hpbutton.TabIndex = 87
        Me.hpbutton.Text = "FORMP03"
        Me.hpbutton.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'ManuButton
        '
        Me.ManuButton.BackColor = System.Drawing.Color.LightCoral
        Me.ManuButton.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ManuButton.Location = New System.Drawing.Point(630, 50)
        Me.ManuButton.Name = "ManuButton"
        Me.ManuButton.Size = New System.Drawing.Size(113, 27)
        Me.ManuButton.TabIndex = 152
        Me.ManuButton.Text = "HELP"
        Me.ManuButton.UseVisualStyleBackColor = False
        '
        'TName
        '
        Me.TName.Font = New System.Drawing.Font("ＭＳ ゴシック", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.TName.Location = New System.Drawing.Point(176, 42)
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
        Me.TGyosu.Location = New System.Drawing.Point(481, 159)
        Me.TGyosu.MaxLength = 3
        Me.TGyosu.Name = "TGyosu"
        Me.TGyosu.Size = New System.Drawing.Size(33, 23)
        Me.TGyosu.TabIndex = 168
        Me.TGyosu.Text = "123"
        '
        'LBL2
        '
        Me.LBL2.Font = New System.Drawing.Font("ＭＳ ゴシック", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.LBL2.Location = New System.Drawing.Point(403, 159)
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
        Me.TitleGroup.Location = New System.Drawing.Point(29, 159)
        Me.TitleGroup.Name = "TitleGroup"
        Me.TitleGroup.Size = New System.Drawing.Size(269, 61)
        Me.TitleGroup.TabIndex = 170
        Me.TitleGroup.TabStop = False
        Me.TitleGroup.Text = "出力順選択"
        '
        'Sort_Chk1
        '
        Me.Sort_Chk1.Appearance = System.Windows.Forms.Appearance.Button
        Me.Sort_Chk1.BackColor = System.Drawing.Color.Cyan
        Me.Sort_Chk1.Location = New System.Drawing.Point(144, 18)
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
        Me.Sort_Chk0.BackColor = System.Drawing.Color.LightSalmon
        Me.Sort_Chk0.Location = New System.Drawing.Point(18, 18)
        Me.Sort_Chk0.Name = "Sort_Chk0"
        Me.Sort_Chk0.Size = New System.Drawing.Size(101, 25)
        Me.Sort_Chk0.TabIndex = 166
        Me.Sort_Chk0.TabStop = True
        Me.Sort_Chk0.Text = "日付順"
        Me.Sort_Chk0.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.Sort_Chk0.UseVisualStyleBackColor = False
        '
        'THName
        '
        Me.THName.BackColor = System.Drawing.SystemColors.Info
        Me.THName.Font = New System.Drawing.Font("ＭＳ ゴシック", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.THName.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.THName.Location = New System.Drawing.Point(178, 79)
        Me.THName.MaxLength = 40
        Me.THName.Name = "THName"
        Me.THName.ReadOnly = True
        Me.THName.Size = New System.Drawing.Size(327, 23)
        Me.THName.TabIndex = 178
        Me.THName.Text = "1234567890123456789012345678901234567890"
        '
        'Tcode
        '
        Me.Tcode.Font = New System.Drawing.Font("ＭＳ ゴシック", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Tcode.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.Tcode.Location = New System.Drawing.Point(136, 79)
        Me.Tcode.MaxLength = 2
        Me.Tcode.Name = "Tcode"
        Me.Tcode.Size = New System.Drawing.Size(24, 23)
        Me.Tcode.TabIndex = 177
        Me.Tcode.Text = "12"
        '
        'THName1
        '
        Me.THName1.BackColor = System.Drawing.SystemColors.Info
        Me.THName1.Font = New System.Drawing.Font("ＭＳ ゴシック", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.THName1.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.THName1.Location = New System.Drawing.Point(178, 112)
        Me.THName1.MaxLength = 40
        Me.THName1.Name = "THName1"
        Me.THName1.ReadOnly = True
        Me.THName1.Size = New System.Drawing.Size(327, 23)
        Me.THName1.TabIndex = 182
        Me.THName1.Text = "1234567890123456789012345678901234567890"
        '
        'Tcode1
        '
        Me.Tcode1.Font = New System.Drawing.Font("ＭＳ ゴシック", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Tcode1.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.Tcode1.Location = New System.Drawing.Point(136, 112)
        Me.Tcode1.MaxLength = 2
        Me.Tcode1.Name = "Tcode1"
        Me.Tcode1.Size = New System.Drawing.Size(24, 23)
        Me.Tcode1.TabIndex = 181
        Me.Tcode1.Text = "12"
        '
        'Kan_LIst
        '
        Me.Kan_LIst.FormattingEnabled = True
        Me.Kan_LIst.ItemHeight = 12
        Me.Kan_LIst.Location = New System.Drawing.Point(6, 18)
        Me.Kan_LIst.Name = "Kan_LIst"
        Me.Kan_LIst.Size = New System.Drawing.Size(266, 232)
        Me.Kan_LIst.TabIndex = 183
        '
        'KACLSButton
        '
        Me.KACLSButton.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.KACLSButton.Location = New System.Drawing.Point(6, 254)
        Me.KACLSButton.Name = "KACLSButton"
        Me.KACLSButton.Size = New System.Drawing.Size(266, 31)
        Me.KACLSButton.TabIndex = 1
        Me.KACLSButton.Text = "閉じる"
        Me.KACLSButton.UseVisualStyleBackColor = False
        '
        'GP1
        '
        Me.GP1.BackColor = System.Drawing.Color.AliceBlue
        Me.GP1.Controls.Add(Me.Kan_LIst)
        Me.GP1.Controls.Add(Me.KACLSButton)
        Me.GP1.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.GP1.Location = New System.Drawing.Point(322, 177)
        Me.GP1.Name = "GP1"
        Me.GP1.Size = New System.Drawing.Size(278, 296)
        Me.GP1.TabIndex = 174
        Me.GP1.TabStop = False
        Me.GP1.Text = "費目一覧"
        '
        'INOUT_Chk
        '
        Me.INOUT_Chk.Appearance = System.Windows.Forms.Appearance.Button
        Me.INOUT_Chk.BackColor = System.Drawing.Color.PowderBlue
        Me.INOUT_Chk.CheckAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.INOUT_Chk.Font = New System.Drawing.Font("ＭＳ ゴシック", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.INOUT_Chk.ForeColor = System.Drawing.Color.Black
        Me.INOUT_Chk.Location = New System.Drawing.Point(29, 38)
        Me.INOUT_Chk.Name = "INOUT_Chk"
        Me.INOUT_Chk.Size = New System.Drawing.Size(99, 29)
        Me.INOUT_Chk.TabIndex = 183
        Me.INOUT_Chk.Text = "収 入"
        Me.INOUT_Chk.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.INOUT_Chk.UseVisualStyleBackColor = False
        '
        'St_chk0
        '
        Me.St_chk0.Appearance = System.Windows.Forms.Appearance.Button
        Me.St_chk0.BackColor = System.Drawing.Color.Linen
        Me.St_chk0.CheckAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.St_chk0.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.St_chk0.ForeColor = System.Drawing.Color.Black
        Me.St_chk0.Location = New System.Drawing.Point(29, 75)
        Me.St_chk0.Name = "St_chk0"
        Me.St_chk0.Size = New System.Drawing.Size(99, 29)
        Me.St_chk0.TabIndex = 186
        Me.St_chk0.Text = "開始費目No"
        Me.St_chk0.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.St_chk0.UseVisualStyleBackColor = False
        '
        'St_chk1
        '
        Me.St_chk1.Appearance = System.Windows.Forms.Appearance.Button
        Me.St_chk1.BackColor = System.Drawing.Color.Linen
        Me.St_chk1.CheckAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.St_chk1.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.St_chk1.ForeColor = System.Drawing.Color.Black
        Me.St_chk1.Location = New System.Drawing.Point(29, 110)
        Me.St_chk1.Name = "St_chk1"
        Me.St_chk1.Size = New System.Drawing.Size(99, 27)
        Me.St_chk1.TabIndex = 187
        Me.St_chk1.Text = "終了費目No"
        Me.St_chk1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.St_chk1.UseVisualStyleBackColor = False
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.Title_Chk1)
        Me.GroupBox1.Controls.Add(Me.Title_Chk0)
        Me.GroupBox1.Location = New System.Drawing.Point(563, 90)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(180, 47)
        Me.GroupBox1.TabIndex = 188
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
        'Formp03
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(787, 481)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.St_chk1)
        Me.Controls.Add(Me.St_chk0)
        Me.Controls.Add(Me.INOUT_Chk)
        Me.Controls.Add(Me.GP1)
        Me.Controls.Add(Me.THName1)
        Me.Controls.Add(Me.Tcode1)
        Me.Controls.Add(Me.THName)
        Me.Controls.Add(Me.Tcode)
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
        Me.Name = "Formp03"
        Me.Text = "費目別日報出力"
        Me.TitleGroup.ResumeLayout(False)
        Me.GP1.ResumeLayout(False)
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
    Friend WithEvents THName As System.Windows.Forms.TextBox
    Friend WithEvents Tcode As System.Windows.Forms.TextBox
    Friend WithEvents THName1 As System.Windows.Forms.TextBox
    Friend WithEvents Tcode1 As System.Windows.Forms.TextBox
    Friend WithEvents Kan_LIst As System.Windows.Forms.ListBox
    Friend WithEvents KACLSButton As System.Windows.Forms.Button
    Friend WithEvents GP1 As System.Windows.Forms.GroupBox
    Friend WithEvents INOUT_Chk As System.Windows.Forms.CheckBox
    Friend WithEvents St_chk0 As System.Windows.Forms.CheckBox
    Friend WithEvents St_chk1 As System.Windows.Forms.CheckBox
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents Title_Chk1 As System.Windows.Forms.RadioButton
    Friend WithEvents Title_Chk0 As System.Windows.Forms.RadioButton
End Class
