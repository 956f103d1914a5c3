Partial Class Formm02
    Inherits System.Windows.Forms.Form

    '注意: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    '変更するには、Windows フォーム デザイナーを使用してください。  
    'コード エディターを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.ManuButton = New System.Windows.Forms.Button
        Me.hpbutton = New System.Windows.Forms.Label
        Me.EndButton = New System.Windows.Forms.Button
        Me.THani = New System.Windows.Forms.TextBox
        Me.TNendo = New System.Windows.Forms.TextBox
        Me.LBNEN = New System.Windows.Forms.Label
        Me.OKButton = New System.Windows.Forms.Button
        Me.Row_Chk = New System.Windows.Forms.CheckBox
        Me.LBL0 = New System.Windows.Forms.Label
        Me.TName = New System.Windows.Forms.TextBox
        Me.LBL1 = New System.Windows.Forms.Label
        Me.TZenKuri = New System.Windows.Forms.TextBox
        Me.LBL4 = New System.Windows.Forms.Label
        Me.TJiKuri = New System.Windows.Forms.TextBox
        Me.LBL3 = New System.Windows.Forms.Label
        Me.TOutGak = New System.Windows.Forms.TextBox
        Me.LBL2 = New System.Windows.Forms.Label
        Me.TInGak = New System.Windows.Forms.TextBox
        Me.GP1 = New System.Windows.Forms.GroupBox
        Me.KACLSButton = New System.Windows.Forms.Button
        Me.Kan_LIst = New System.Windows.Forms.ListBox
        Me.GP2 = New System.Windows.Forms.GroupBox
        Me.KOCLSButton = New System.Windows.Forms.Button
        Me.Kou_LIst = New System.Windows.Forms.ListBox
        Me.MonthCalendar = New System.Windows.Forms.MonthCalendar
        Me.LButton = New System.Windows.Forms.Button
        Me.PanelFrame = New System.Windows.Forms.Panel
        Me.LBL20 = New System.Windows.Forms.Label
        Me.ClsButton = New System.Windows.Forms.Button
        Me.LLBMSG = New System.Windows.Forms.Label
        Me.LMeidat = New System.Windows.Forms.DataGridView
        Me.LB4 = New System.Windows.Forms.Label
        Me.LB5 = New System.Windows.Forms.Label
        Me.meidat = New WinJichi.DataGridViewEx
        Me.LBCOL = New System.Windows.Forms.Label
        Me.LBROW = New System.Windows.Forms.Label
        Me.GP1.SuspendLayout()
        Me.GP2.SuspendLayout()
        Me.PanelFrame.SuspendLayout()
        CType(Me.LMeidat, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.meidat, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'ManuButton
        '
        Me.ManuButton.BackColor = System.Drawing.Color.LightCoral
        Me.ManuButton.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ManuButton.Location = New System.Drawing.Point(1171, 40)
        Me.ManuButton.Name = "ManuButton"
        Me.ManuButton.Size = New System.Drawing.Size(132, 27)
        Me.ManuButton.TabIndex = 151
        Me.ManuButton.Text = "HELP"
        Me.ManuButton.UseVisualStyleBackColor = False
        '
        'hpbutton
        '
        Me.hpbutton.BackColor = System.Drawing.Color.Aqua
        Me.hpbutton.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.hpbutton.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.hpbutton.Font = New System.Drawing.Font("ＭＳ ゴシック", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.hpbutton.ForeColor = System.Drawing.Color.Blue
        Me.hpbutton.Location = New System.Drawing.Point(1174, 14)
        Me.hpbutton.Name = "hpbutton"
        Me.hpbutton.Size = New System.Drawing.Size(129, 22)
        Me.hpbutton.TabIndex = 147
        Me.hpbutton.Text = "FORMM02"
        Me.hpbutton.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'EndButton
        '
        Me.EndButton.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.EndButton.Font = New System.Drawing.Font("ＭＳ ゴシック", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.EndButton.Location = New System.Drawing.Point(1091, 533)
        Me.EndButton.Name = "EndButton"
        Me.EndButton.Size = New System.Drawing.Size(212, 84)
        Me.EndButton.TabIndex = 153
        Me.EndButton.Text = "戻 る"
        Me.EndButton.UseVisualStyleBackColor = False
        '
        'THani
        '
        Me.THani.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.THani.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.THani.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.THani.Location = New System.Drawing.Point(122, 17)
        Me.THani.MaxLength = 100
        Me.THani.Name = "THani"
        Me.THani.ReadOnly = True
        Me.THani.Size = New System.Drawing.Size(207, 20)
        Me.THani.TabIndex = 157
        Me.THani.Text = "2014/04/01 ～ 2015/03/31"
        '
        'TNendo
        '
        Me.TNendo.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.TNendo.Font = New System.Drawing.Font("ＭＳ ゴシック", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.TNendo.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.TNendo.Location = New System.Drawing.Point(68, 16)
        Me.TNendo.MaxLength = 4
        Me.TNendo.Name = "TNendo"
        Me.TNendo.ReadOnly = True
        Me.TNendo.Size = New System.Drawing.Size(47, 23)
        Me.TNendo.TabIndex = 156
        Me.TNendo.Text = "1234"
        '
        'LBNEN
        '
        Me.LBNEN.Font = New System.Drawing.Font("ＭＳ ゴシック", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.LBNEN.Location = New System.Drawing.Point(14, 14)
        Me.LBNEN.Name = "LBNEN"
        Me.LBNEN.Size = New System.Drawing.Size(47, 27)
        Me.LBNEN.TabIndex = 155
        Me.LBNEN.Text = "年度"
        Me.LBNEN.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'OKButton
        '
        Me.OKButton.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.OKButton.Font = New System.Drawing.Font("ＭＳ ゴシック", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.OKButton.Location = New System.Drawing.Point(849, 533)
        Me.OKButton.Name = "OKButton"
        Me.OKButton.Size = New System.Drawing.Size(212, 84)
        Me.OKButton.TabIndex = 158
        Me.OKButton.Text = "伝票更新"
        Me.OKButton.UseVisualStyleBackColor = False
        '
        'Row_Chk
        '
        Me.Row_Chk.Appearance = System.Windows.Forms.Appearance.Button
        Me.Row_Chk.BackColor = System.Drawing.Color.LightGoldenrodYellow
        Me.Row_Chk.Location = New System.Drawing.Point(14, 513)
        Me.Row_Chk.Name = "Row_Chk"
        Me.Row_Chk.Size = New System.Drawing.Size(203, 27)
        Me.Row_Chk.TabIndex = 161
        Me.Row_Chk.Text = "列選択モード"
        Me.Row_Chk.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.Row_Chk.UseVisualStyleBackColor = False
        '
        'LBL0
        '
        Me.LBL0.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.LBL0.ForeColor = System.Drawing.Color.Red
        Me.LBL0.Location = New System.Drawing.Point(245, 501)
        Me.LBL0.Name = "LBL0"
        Me.LBL0.Size = New System.Drawing.Size(302, 51)
        Me.LBL0.TabIndex = 162
        Me.LBL0.Text = "情報行を削除する時は、[列選択モード]を[行選択モード]にして下さい。"
        Me.LBL0.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TName
        '
        Me.TName.Font = New System.Drawing.Font("ＭＳ ゴシック", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.TName.Location = New System.Drawing.Point(341, 15)
        Me.TName.MaxLength = 40
        Me.TName.Name = "TName"
        Me.TName.Size = New System.Drawing.Size(383, 23)
        Me.TName.TabIndex = 163
        Me.TName.Text = "1234567890123456789012345678901234567890"
        '
        'LBL1
        '
        Me.LBL1.Font = New System.Drawing.Font("ＭＳ ゴシック", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.LBL1.Location = New System.Drawing.Point(343, 44)
        Me.LBL1.Name = "LBL1"
        Me.LBL1.Size = New System.Drawing.Size(131, 25)
        Me.LBL1.TabIndex = 165
        Me.LBL1.Text = "前年繰越金額"
        Me.LBL1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TZenKuri
        '
        Me.TZenKuri.Font = New System.Drawing.Font("ＭＳ ゴシック", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.TZenKuri.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.TZenKuri.Location = New System.Drawing.Point(481, 44)
        Me.TZenKuri.MaxLength = 11
        Me.TZenKuri.Name = "TZenKuri"
        Me.TZenKuri.Size = New System.Drawing.Size(110, 23)
        Me.TZenKuri.TabIndex = 164
        Me.TZenKuri.Text = "12345678901"
        '
        'LBL4
        '
        Me.LBL4.Font = New System.Drawing.Font("ＭＳ ゴシック", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.LBL4.Location = New System.Drawing.Point(1034, 497)
        Me.LBL4.Name = "LBL4"
        Me.LBL4.Size = New System.Drawing.Size(98, 27)
        Me.LBL4.TabIndex = 171
        Me.LBL4.Text = "差引残額"
        Me.LBL4.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TJiKuri
        '
        Me.TJiKuri.Font = New System.Drawing.Font("ＭＳ ゴシック", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.TJiKuri.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.TJiKuri.Location = New System.Drawing.Point(1126, 496)
        Me.TJiKuri.MaxLength = 11
        Me.TJiKuri.Name = "TJiKuri"
        Me.TJiKuri.Size = New System.Drawing.Size(110, 23)
        Me.TJiKuri.TabIndex = 170
        Me.TJiKuri.Text = "12345678901"
        '
        'LBL3
        '
        Me.LBL3.Font = New System.Drawing.Font("ＭＳ ゴシック", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.LBL3.Location = New System.Drawing.Point(800, 499)
        Me.LBL3.Name = "LBL3"
        Me.LBL3.Size = New System.Drawing.Size(97, 27)
        Me.LBL3.TabIndex = 169
        Me.LBL3.Text = "支出金額"
        Me.LBL3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TOutGak
        '
        Me.TOutGak.Font = New System.Drawing.Font("ＭＳ ゴシック", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.TOutGak.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.TOutGak.Location = New System.Drawing.Point(904, 501)
        Me.TOutGak.MaxLength = 11
        Me.TOutGak.Name = "TOutGak"
        Me.TOutGak.Size = New System.Drawing.Size(110, 23)
        Me.TOutGak.TabIndex = 168
        Me.TOutGak.Text = "12345678901"
        '
        'LBL2
        '
        Me.LBL2.Font = New System.Drawing.Font("ＭＳ ゴシック", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.LBL2.Location = New System.Drawing.Point(568, 496)
        Me.LBL2.Name = "LBL2"
        Me.LBL2.Size = New System.Drawing.Size(90, 27)
        Me.LBL2.TabIndex = 167
        Me.LBL2.Text = "収入金額"
        Me.LBL2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TInGak
        '
        Me.TInGak.Font = New System.Drawing.Font("ＭＳ ゴシック", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.TInGak.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.TInGak.Location = New System.Drawing.Point(665, 499)
        Me.TInGak.MaxLength = 11
        Me.TInGak.Name = "TInGak"
        Me.TInGak.Size = New System.Drawing.Size(110, 23)
        Me.TInGak.TabIndex = 166
        Me.TInGak.Text = "12345678901"
        '
        'GP1
        '
        Me.GP1.BackColor = System.Drawing.Color.AliceBlue
        Me.GP1.Controls.Add(Me.KACLSButton)
        Me.GP1.Controls.Add(Me.Kan_LIst)
        Me.GP1.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.GP1.Location = New System.Drawing.Point(640, 47)
        Me.GP1.Name = "GP1"
        Me.GP1.Size = New System.Drawing.Size(264, 296)
        Me.GP1.TabIndex = 173
        Me.GP1.TabStop = False
        Me.GP1.Text = "費目一覧"
        '
        'KACLSButton
        '
        Me.KACLSButton.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.KACLSButton.Location = New System.Drawing.Point(7, 254)
        Me.KACLSButton.Name = "KACLSButton"
        Me.KACLSButton.Size = New System.Drawing.Size(250, 31)
        Me.KACLSButton.TabIndex = 1
        Me.KACLSButton.Text = "閉じる"
        Me.KACLSButton.UseVisualStyleBackColor = False
        '
        'Kan_LIst
        '
        Me.Kan_LIst.FormattingEnabled = True
        Me.Kan_LIst.ItemHeight = 12
        Me.Kan_LIst.Location = New System.Drawing.Point(7, 16)
        Me.Kan_LIst.Name = "Kan_LIst"
        Me.Kan_LIst.Size = New System.Drawing.Size(249, 232)
        Me.Kan_LIst.TabIndex = 0
        '
        'GP2
        '
        Me.GP2.BackColor = System.Drawing.Color.AliceBlue
        Me.GP2.Controls.Add(Me.KOCLSButton)
        Me.GP2.Controls.Add(Me.Kou_LIst)
        Me.GP2.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.GP2.Location = New System.Drawing.Point(904, 43)
        Me.GP2.Name = "GP2"
        Me.GP2.Size = New System.Drawing.Size(264, 296)
        Me.GP2.TabIndex = 174
        Me.GP2.TabStop = False
        Me.GP2.Text = "説明一覧"
        '
        'KOCLSButton
        '
        Me.KOCLSButton.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.KOCLSButton.Location = New System.Drawing.Point(7, 254)
        Me.KOCLSButton.Name = "KOCLSButton"
        Me.KOCLSButton.Size = New System.Drawing.Size(250, 31)
        Me.KOCLSButton.TabIndex = 1
        Me.KOCLSButton.Text = "閉じる"
        Me.KOCLSButton.UseVisualStyleBackColor = False
        '
        'Kou_LIst
        '
        Me.Kou_LIst.FormattingEnabled = True
        Me.Kou_LIst.ItemHeight = 12
        Me.Kou_LIst.Location = New System.Drawing.Point(7, 16)
        Me.Kou_LIst.Name = "Kou_LIst"
        Me.Kou_LIst.Size = New System.Drawing.Size(249, 232)
        Me.Kou_LIst.TabIndex = 0
        '
        'MonthCalendar
        '
        Me.MonthCalendar.Font = New System.Drawing.Font("ＭＳ ゴシック", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.MonthCalendar.Location = New System.Drawing.Point(99, 134)
        Me.MonthCalendar.Margin = New System.Windows.Forms.Padding(10, 9, 10, 9)
        Me.MonthCalendar.Name = "MonthCalendar"
        Me.MonthCalendar.TabIndex = 175
        '
        'LButton
        '
        Me.LButton.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.LButton.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.LButton.Location = New System.Drawing.Point(731, 10)
        Me.LButton.Name = "LButton"
        Me.LButton.Size = New System.Drawing.Size(147, 31)
        Me.LButton.TabIndex = 176
        Me.LButton.Text = "前年参照"
        Me.LButton.UseVisualStyleBackColor = False
        '
        'PanelFrame
        '
        Me.PanelFrame.BackColor = System.Drawing.Color.FromArgb(CType(CType(220, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.PanelFrame.Controls.Add(Me.LBL20)
        Me.PanelFrame.Controls.Add(Me.ClsButton)
        Me.PanelFrame.Controls.Add(Me.LLBMSG)
        Me.PanelFrame.Controls.Add(Me.LMeidat)
        Me.PanelFrame.Location = New System.Drawing.Point(122, 124)
        Me.PanelFrame.Name = "PanelFrame"
        Me.PanelFrame.Size = New System.Drawing.Size(1076, 418)
        Me.PanelFrame.TabIndex = 177
        '
        'LBL20
        '
        Me.LBL20.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.LBL20.ForeColor = System.Drawing.Color.Blue
        Me.LBL20.Location = New System.Drawing.Point(8, 358)
        Me.LBL20.Name = "LBL20"
        Me.LBL20.Size = New System.Drawing.Size(694, 35)
        Me.LBL20.TabIndex = 163
        Me.LBL20.Text = "情報行のクリックで、今年の最終行へ情報をコピー出来ます。"
        Me.LBL20.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'ClsButton
        '
        Me.ClsButton.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.ClsButton.Font = New System.Drawing.Font("ＭＳ ゴシック", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ClsButton.Location = New System.Drawing.Point(849, 360)
        Me.ClsButton.Name = "ClsButton"
        Me.ClsButton.Size = New System.Drawing.Size(212, 42)
        Me.ClsButton.TabIndex = 27
        Me.ClsButton.Text = "戻 る"
        Me.ClsButton.UseVisualStyleBackColor = False
        '
        'LLBMSG
        '
        Me.LLBMSG.BackColor = System.Drawing.Color.FromArgb(CType(CType(220, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.LLBMSG.Location = New System.Drawing.Point(8, 6)
        Me.LLBMSG.Name = "LLBMSG"
        Me.LLBMSG.Size = New System.Drawing.Size(138, 14)
        Me.LLBMSG.TabIndex = 23
        Me.LLBMSG.Text = "前年参照"
        '
        'LMeidat
        '
        Me.LMeidat.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.LMeidat.Location = New System.Drawing.Point(10, 25)
        Me.LMeidat.Name = "LMeidat"
        Me.LMeidat.RowTemplate.Height = 21
        Me.LMeidat.Size = New System.Drawing.Size(1051, 329)
        Me.LMeidat.TabIndex = 22
        '
        'LB4
        '
        Me.LB4.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.LB4.ForeColor = System.Drawing.Color.Fuchsia
        Me.LB4.Location = New System.Drawing.Point(247, 543)
        Me.LB4.Name = "LB4"
        Me.LB4.Size = New System.Drawing.Size(302, 20)
        Me.LB4.TabIndex = 179
        Me.LB4.Text = "削除行の選択は、右クリックします。"
        Me.LB4.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'LB5
        '
        Me.LB5.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.LB5.ForeColor = System.Drawing.Color.Blue
        Me.LB5.Location = New System.Drawing.Point(16, 47)
        Me.LB5.Name = "LB5"
        Me.LB5.Size = New System.Drawing.Size(302, 20)
        Me.LB5.TabIndex = 180
        Me.LB5.Text = "[起票日]の部分クリックでカレンダを表示"
        Me.LB5.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'meidat
        '
        Me.meidat.AllowUserToOrderColumns = True
        Me.meidat.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.meidat.Location = New System.Drawing.Point(17, 73)
        Me.meidat.Name = "meidat"
        Me.meidat.RowTemplate.Height = 21
        Me.meidat.Size = New System.Drawing.Size(1289, 417)
        Me.meidat.TabIndex = 178
        '
        'LBCOL
        '
        Me.LBCOL.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.LBCOL.Location = New System.Drawing.Point(119, 576)
        Me.LBCOL.Name = "LBCOL"
        Me.LBCOL.Size = New System.Drawing.Size(77, 27)
        Me.LBCOL.TabIndex = 181
        Me.LBCOL.Text = "COL"
        Me.LBCOL.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'LBROW
        '
        Me.LBROW.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.LBROW.Location = New System.Drawing.Point(15, 576)
        Me.LBROW.Name = "LBROW"
        Me.LBROW.Size = New System.Drawing.Size(76, 27)
        Me.LBROW.TabIndex = 182
        Me.LBROW.Text = "ROW"
        Me.LBROW.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Formm02
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1342, 628)
        Me.Controls.Add(Me.LBROW)
        Me.Controls.Add(Me.LBCOL)
        Me.Controls.Add(Me.LB5)
        Me.Controls.Add(Me.PanelFrame)
        Me.Controls.Add(Me.LB4)
        Me.Controls.Add(Me.LButton)
        Me.Controls.Add(Me.MonthCalendar)
        Me.Controls.Add(Me.GP2)
        Me.Controls.Add(Me.GP1)
        Me.Controls.Add(Me.LBL4)
        Me.Controls.Add(Me.TJiKuri)
        Me.Controls.Add(Me.LBL3)
        Me.Controls.Add(Me.TOutGak)
        Me.Controls.Add(Me.LBL2)
        Me.Controls.Add(Me.TInGak)
        Me.Controls.Add(Me.LBL1)
        Me.Controls.Add(Me.TZenKuri)
        Me.Controls.Add(Me.TName)
        Me.Controls.Add(Me.LBL0)
        Me.Controls.Add(Me.Row_Chk)
        Me.Controls.Add(Me.OKButton)
        Me.Controls.Add(Me.THani)
        Me.Controls.Add(Me.TNendo)
        Me.Controls.Add(Me.LBNEN)
        Me.Controls.Add(Me.EndButton)
        Me.Controls.Add(Me.ManuButton)
        Me.Controls.Add(Me.hpbutton)
        Me.Controls.Add(Me.meidat)
        Me.MinimizeBox = False
        Me.Name = "Formm02"
        Me.Text = "伝票入力(出納)"
        Me.GP1.ResumeLayout(False)
        Me.GP2.ResumeLayout(False)
        Me.PanelFrame.ResumeLayout(False)
        CType(Me.LMeidat, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.meidat, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
#Region " Windows フォーム デザイナーで生成されたコード "

    Friend WithEvents ManuButton As System.Windows.Forms.Button
    Friend WithEvents hpbutton As System.Windows.Forms.Label
    Friend WithEvents EndButton As System.Windows.Forms.Button
    Friend WithEvents THani As System.Windows.Forms.TextBox
    Friend WithEvents TNendo As System.Windows.Forms.TextBox
#End Region

End Class
