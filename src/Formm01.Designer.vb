<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Formm01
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
        Me.meidat = New System.Windows.Forms.DataGridView
        Me.hpbutton = New System.Windows.Forms.Label
        Me.EndButton = New System.Windows.Forms.Button
        Me.Del_Chk = New System.Windows.Forms.CheckBox
        Me.PanelFrame = New System.Windows.Forms.Panel
        Me.lbhlp = New System.Windows.Forms.Label
        Me.Kou_List = New System.Windows.Forms.ListBox
        Me.Kan_List = New System.Windows.Forms.ListBox
        Me.TName2 = New System.Windows.Forms.TextBox
        Me.LBL7 = New System.Windows.Forms.Label
        Me.Tcode2 = New System.Windows.Forms.TextBox
        Me.LBL6 = New System.Windows.Forms.Label
        Me.Kuri_Chk = New System.Windows.Forms.CheckBox
        Me.LBL5 = New System.Windows.Forms.Label
        Me.LBL4 = New System.Windows.Forms.Label
        Me.Out_Chk = New System.Windows.Forms.CheckBox
        Me.LBL3 = New System.Windows.Forms.Label
        Me.TKessan = New System.Windows.Forms.TextBox
        Me.LBL2 = New System.Windows.Forms.Label
        Me.TYosan = New System.Windows.Forms.TextBox
        Me.TName = New System.Windows.Forms.TextBox
        Me.Tcode = New System.Windows.Forms.TextBox
        Me.LBL1 = New System.Windows.Forms.Label
        Me.LBL0 = New System.Windows.Forms.Label
        Me.OKButton = New System.Windows.Forms.Button
        Me.ClsButton = New System.Windows.Forms.Button
        Me.LBACT = New System.Windows.Forms.Label
        Me.NewButton = New System.Windows.Forms.Button
        Me.ManuButton = New System.Windows.Forms.Button
        Me.TNendo = New System.Windows.Forms.TextBox
        Me.LBNEN = New System.Windows.Forms.Label
        Me.THani = New System.Windows.Forms.TextBox
        Me.INOUT_Chk = New System.Windows.Forms.CheckBox
        Me.BKanPanel = New System.Windows.Forms.Panel
        Me.KaClsButton = New System.Windows.Forms.Button
        Me.BKan_List = New System.Windows.Forms.ListBox
        Me.BKouPanel = New System.Windows.Forms.Panel
        Me.KoClsButton = New System.Windows.Forms.Button
        Me.BKou_List = New System.Windows.Forms.ListBox
        Me.KanButton = New System.Windows.Forms.Button
        Me.KouButton = New System.Windows.Forms.Button
        CType(Me.meidat, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelFrame.SuspendLayout()
        Me.BKanPanel.SuspendLayout()
        Me.BKouPanel.SuspendLayout()
        Me.SuspendLayout()
        '
        'meidat
        '
        Me.meidat.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.meidat.Location = New System.Drawing.Point(31, 145)
        Me.meidat.Name = "meidat"
        Me.meidat.RowTemplate.Height = 21
        Me.meidat.Size = New System.Drawing.Size(850, 251)
        Me.meidat.TabIndex = 21
        '
        'hpbutton
        '
        Me.hpbutton.BackColor = System.Drawing.Color.Aqua
        Me.hpbutton.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.hpbutton.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.hpbutton.Font = New System.Drawing.Font("ＭＳ ゴシック", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.hpbutton.ForeColor = System.Drawing.Color.Blue
        Me.hpbutton.Location = New System.Drawing.Point(768, 19)
        Me.hpbutton.Name = "hpbutton"
        Me.hpbutton.Size = New System.Drawing.Size(111, 22)
        Me.hpbutton.TabIndex = 22
        Me.hpbutton.Text = "FORMM01"
        Me.hpbutton.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'EndButton
        '
        Me.EndButton.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.EndButton.Font = New System.Drawing.Font("ＭＳ ゴシック", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.EndButton.Location = New System.Drawing.Point(697, 410)
        Me.EndButton.Name = "EndButton"
        Me.EndButton.Size = New System.Drawing.Size(182, 84)
        Me.EndButton.TabIndex = 26
        Me.EndButton.Text = "戻 る"
        Me.EndButton.UseVisualStyleBackColor = False
        '
        'Del_Chk
        '
        Me.Del_Chk.Font = New System.Drawing.Font("ＭＳ ゴシック", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Del_Chk.Location = New System.Drawing.Point(29, 410)
        Me.Del_Chk.Name = "Del_Chk"
        Me.Del_Chk.Size = New System.Drawing.Size(92, 29)
        Me.Del_Chk.TabIndex = 27
        Me.Del_Chk.Text = "削　除"
        Me.Del_Chk.UseVisualStyleBackColor = True
        '
        'PanelFrame
        '
        Me.PanelFrame.BackColor = System.Drawing.Color.AntiqueWhite
        Me.PanelFrame.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PanelFrame.Controls.Add(Me.KouButton)
        Me.PanelFrame.Controls.Add(Me.KanButton)
        Me.PanelFrame.Controls.Add(Me.lbhlp)
        Me.PanelFrame.Controls.Add(Me.Kou_List)
        Me.PanelFrame.Controls.Add(Me.Kan_List)
        Me.PanelFrame.Controls.Add(Me.TName2)
        Me.PanelFrame.Controls.Add(Me.LBL7)
        Me.PanelFrame.Controls.Add(Me.Tcode2)
        Me.PanelFrame.Controls.Add(Me.LBL6)
        Me.PanelFrame.Controls.Add(Me.Kuri_Chk)
        Me.PanelFrame.Controls.Add(Me.LBL5)
        Me.PanelFrame.Controls.Add(Me.LBL4)
        Me.PanelFrame.Controls.Add(Me.Out_Chk)
        Me.PanelFrame.Controls.Add(Me.LBL3)
        Me.PanelFrame.Controls.Add(Me.TKessan)
        Me.PanelFrame.Controls.Add(Me.LBL2)
        Me.PanelFrame.Controls.Add(Me.TYosan)
        Me.PanelFrame.Controls.Add(Me.TName)
        Me.PanelFrame.Controls.Add(Me.Tcode)
        Me.PanelFrame.Controls.Add(Me.LBL1)
        Me.PanelFrame.Controls.Add(Me.LBL0)
        Me.PanelFrame.Controls.Add(Me.OKButton)
        Me.PanelFrame.Controls.Add(Me.ClsButton)
        Me.PanelFrame.Location = New System.Drawing.Point(74, 112)
        Me.PanelFrame.Name = "PanelFrame"
        Me.PanelFrame.Size = New System.Drawing.Size(786, 336)
        Me.PanelFrame.TabIndex = 43
        '
        'lbhlp
        '
        Me.lbhlp.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lbhlp.ForeColor = System.Drawing.Color.Blue
        Me.lbhlp.Location = New System.Drawing.Point(212, 126)
        Me.lbhlp.Name = "lbhlp"
        Me.lbhlp.Size = New System.Drawing.Size(332, 12)
        Me.lbhlp.TabIndex = 66
        Me.lbhlp.Text = "[F1]キーにて費目名称を説明名称にコピーします。"
        Me.lbhlp.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Kou_List
        '
        Me.Kou_List.Font = New System.Drawing.Font("ＭＳ ゴシック", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Kou_List.FormattingEnabled = True
        Me.Kou_List.ItemHeight = 16
        Me.Kou_List.Location = New System.Drawing.Point(554, 39)
        Me.Kou_List.Name = "Kou_List"
        Me.Kou_List.Size = New System.Drawing.Size(215, 260)
        Me.Kou_List.TabIndex = 65
        '
        'Kan_List
        '
        Me.Kan_List.Font = New System.Drawing.Font("ＭＳ ゴシック", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Kan_List.FormattingEnabled = True
        Me.Kan_List.ItemHeight = 16
        Me.Kan_List.Location = New System.Drawing.Point(553, 39)
        Me.Kan_List.Name = "Kan_List"
        Me.Kan_List.Size = New System.Drawing.Size(216, 260)
        Me.Kan_List.TabIndex = 64
        '
        'TName2
        '
        Me.TName2.Font = New System.Drawing.Font("ＭＳ ゴシック", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.TName2.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.TName2.Location = New System.Drawing.Point(211, 98)
        Me.TName2.MaxLength = 40
        Me.TName2.Name = "TName2"
        Me.TName2.Size = New System.Drawing.Size(327, 23)
        Me.TName2.TabIndex = 63
        Me.TName2.Text = "1234567890123456789012345678901234567890"
        '
        'LBL7
        '
        Me.LBL7.Font = New System.Drawing.Font("ＭＳ ゴシック", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.LBL7.Location = New System.Drawing.Point(130, 97)
        Me.LBL7.Name = "LBL7"
        Me.LBL7.Size = New System.Drawing.Size(73, 27)
        Me.LBL7.TabIndex = 62
        Me.LBL7.Text = "説明名称"
        Me.LBL7.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Tcode2
        '
        Me.Tcode2.Font = New System.Drawing.Font("ＭＳ ゴシック", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Tcode2.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.Tcode2.Location = New System.Drawing.Point(92, 101)
        Me.Tcode2.MaxLength = 2
        Me.Tcode2.Name = "Tcode2"
        Me.Tcode2.Size = New System.Drawing.Size(24, 23)
        Me.Tcode2.TabIndex = 61
        Me.Tcode2.Text = "12"
        '
        'LBL6
        '
        Me.LBL6.Font = New System.Drawing.Font("ＭＳ ゴシック", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.LBL6.Location = New System.Drawing.Point(25, 99)
        Me.LBL6.Name = "LBL6"
        Me.LBL6.Size = New System.Drawing.Size(60, 27)
        Me.LBL6.TabIndex = 60
        Me.LBL6.Text = "説明No"
        Me.LBL6.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Kuri_Chk
        '
        Me.Kuri_Chk.Appearance = System.Windows.Forms.Appearance.Button
        Me.Kuri_Chk.BackColor = System.Drawing.Color.White
        Me.Kuri_Chk.Location = New System.Drawing.Point(487, 151)
        Me.Kuri_Chk.Name = "Kuri_Chk"
        Me.Kuri_Chk.Size = New System.Drawing.Size(51, 20)
        Me.Kuri_Chk.TabIndex = 59
        Me.Kuri_Chk.Text = "否"
        Me.Kuri_Chk.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.Kuri_Chk.UseVisualStyleBackColor = False
        '
        'LBL5
        '
        Me.LBL5.Font = New System.Drawing.Font("ＭＳ ゴシック", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.LBL5.Location = New System.Drawing.Point(280, 146)
        Me.LBL5.Name = "LBL5"
        Me.LBL5.Size = New System.Drawing.Size(169, 27)
        Me.LBL5.TabIndex = 58
        Me.LBL5.Text = "前年繰越費目と連携"
        Me.LBL5.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'LBL4
        '
        Me.LBL4.Font = New System.Drawing.Font("ＭＳ ゴシック", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.LBL4.Location = New System.Drawing.Point(25, 146)
        Me.LBL4.Name = "LBL4"
        Me.LBL4.Size = New System.Drawing.Size(178, 27)
        Me.LBL4.TabIndex = 57
        Me.LBL4.Text = "[説明名称]の出力有無"
        Me.LBL4.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Out_Chk
        '
        Me.Out_Chk.Appearance = System.Windows.Forms.Appearance.Button
        Me.Out_Chk.BackColor = System.Drawing.Color.White
        Me.Out_Chk.Location = New System.Drawing.Point(211, 151)
        Me.Out_Chk.Name = "Out_Chk"
        Me.Out_Chk.Size = New System.Drawing.Size(51, 20)
        Me.Out_Chk.TabIndex = 56
        Me.Out_Chk.Text = "無"
        Me.Out_Chk.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.Out_Chk.UseVisualStyleBackColor = False
        '
        'LBL3
        '
        Me.LBL3.Font = New System.Drawing.Font("ＭＳ ゴシック", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.LBL3.Location = New System.Drawing.Point(212, 182)
        Me.LBL3.Name = "LBL3"
        Me.LBL3.Size = New System.Drawing.Size(68, 27)
        Me.LBL3.TabIndex = 55
        Me.LBL3.Text = "決算額"
        Me.LBL3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TKessan
        '
        Me.TKessan.Font = New System.Drawing.Font("ＭＳ ゴシック", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.TKessan.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.TKessan.Location = New System.Drawing.Point(288, 186)
        Me.TKessan.MaxLength = 11
        Me.TKessan.Name = "TKessan"
        Me.TKessan.Size = New System.Drawing.Size(95, 23)
        Me.TKessan.TabIndex = 54
        Me.TKessan.Text = "12345678902"
        '
        'LBL2
        '
        Me.LBL2.Font = New System.Drawing.Font("ＭＳ ゴシック", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.LBL2.Location = New System.Drawing.Point(26, 182)
        Me.LBL2.Name = "LBL2"
        Me.LBL2.Size = New System.Drawing.Size(68, 27)
        Me.LBL2.TabIndex = 53
        Me.LBL2.Text = "予算額"
        Me.LBL2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TYosan
        '
        Me.TYosan.Font = New System.Drawing.Font("ＭＳ ゴシック", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.TYosan.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.TYosan.Location = New System.Drawing.Point(102, 186)
        Me.TYosan.MaxLength = 11
        Me.TYosan.Name = "TYosan"
        Me.TYosan.Size = New System.Drawing.Size(95, 23)
        Me.TYosan.TabIndex = 52
        Me.TYosan.Text = "12345678902"
        '
        'TName
        '
        Me.TName.Font = New System.Drawing.Font("ＭＳ ゴシック", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.TName.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.TName.Location = New System.Drawing.Point(211, 43)
        Me.TName.MaxLength = 40
        Me.TName.Name = "TName"
        Me.TName.Size = New System.Drawing.Size(327, 23)
        Me.TName.TabIndex = 51
        Me.TName.Text = "1234567890123456789012345678901234567890"
        '
        'Tcode
        '
        Me.Tcode.Font = New System.Drawing.Font("ＭＳ ゴシック", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Tcode.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.Tcode.Location = New System.Drawing.Point(92, 43)
        Me.Tcode.MaxLength = 2
        Me.Tcode.Name = "Tcode"
        Me.Tcode.Size = New System.Drawing.Size(24, 23)
        Me.Tcode.TabIndex = 50
        Me.Tcode.Text = "12"
        '
        'LBL1
        '
        Me.LBL1.Font = New System.Drawing.Font("ＭＳ ゴシック", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.LBL1.Location = New System.Drawing.Point(130, 39)
        Me.LBL1.Name = "LBL1"
        Me.LBL1.Size = New System.Drawing.Size(73, 27)
        Me.LBL1.TabIndex = 47
        Me.LBL1.Text = "費目名称"
        Me.LBL1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'LBL0
        '
        Me.LBL0.Font = New System.Drawing.Font("ＭＳ ゴシック", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.LBL0.Location = New System.Drawing.Point(25, 41)
        Me.LBL0.Name = "LBL0"
        Me.LBL0.Size = New System.Drawing.Size(60, 27)
        Me.LBL0.TabIndex = 46
        Me.LBL0.Text = "費目No"
        Me.LBL0.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'OKButton
        '
        Me.OKButton.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.OKButton.Font = New System.Drawing.Font("ＭＳ ゴシック", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.OKButton.Location = New System.Drawing.Point(135, 241)
        Me.OKButton.Name = "OKButton"
        Me.OKButton.Size = New System.Drawing.Size(132, 70)
        Me.OKButton.TabIndex = 45
        Me.OKButton.Text = "登 録"
        Me.OKButton.UseVisualStyleBackColor = False
        '
        'ClsButton
        '
        Me.ClsButton.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.ClsButton.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ClsButton.Location = New System.Drawing.Point(283, 239)
        Me.ClsButton.Name = "ClsButton"
        Me.ClsButton.Size = New System.Drawing.Size(132, 72)
        Me.ClsButton.TabIndex = 44
        Me.ClsButton.Text = "閉じる"
        Me.ClsButton.UseVisualStyleBackColor = False
        '
        'LBACT
        '
        Me.LBACT.BackColor = System.Drawing.Color.MediumSpringGreen
        Me.LBACT.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.LBACT.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.LBACT.Font = New System.Drawing.Font("ＭＳ ゴシック", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.LBACT.ForeColor = System.Drawing.Color.Blue
        Me.LBACT.Location = New System.Drawing.Point(789, 99)
        Me.LBACT.Name = "LBACT"
        Me.LBACT.Size = New System.Drawing.Size(90, 22)
        Me.LBACT.TabIndex = 44
        Me.LBACT.Text = "登 録"
        Me.LBACT.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'NewButton
        '
        Me.NewButton.BackColor = System.Drawing.Color.Aqua
        Me.NewButton.Font = New System.Drawing.Font("ＭＳ ゴシック", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.NewButton.Location = New System.Drawing.Point(29, 99)
        Me.NewButton.Name = "NewButton"
        Me.NewButton.Size = New System.Drawing.Size(132, 28)
        Me.NewButton.TabIndex = 46
        Me.NewButton.Text = "新 規"
        Me.NewButton.UseVisualStyleBackColor = False
        '
        'ManuButton
        '
        Me.ManuButton.BackColor = System.Drawing.Color.LightCoral
        Me.ManuButton.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ManuButton.Location = New System.Drawing.Point(768, 43)
        Me.ManuButton.Name = "ManuButton"
        Me.ManuButton.Size = New System.Drawing.Size(113, 27)
        Me.ManuButton.TabIndex = 144
        Me.ManuButton.Text = "HELP"
        Me.ManuButton.UseVisualStyleBackColor = False
        '
        'TNendo
        '
        Me.TNendo.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.TNendo.Font = New System.Drawing.Font("ＭＳ ゴシック", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.TNendo.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.TNendo.Location = New System.Drawing.Point(74, 22)
        Me.TNendo.MaxLength = 4
        Me.TNendo.Name = "TNendo"
        Me.TNendo.ReadOnly = True
        Me.TNendo.Size = New System.Drawing.Size(41, 23)
        Me.TNendo.TabIndex = 146
        Me.TNendo.Text = "1234"
        '
        'LBNEN
        '
        Me.LBNEN.Font = New System.Drawing.Font("ＭＳ ゴシック", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.LBNEN.Location = New System.Drawing.Point(26, 20)
        Me.LBNEN.Name = "LBNEN"
        Me.LBNEN.Size = New System.Drawing.Size(40, 27)
        Me.LBNEN.TabIndex = 145
        Me.LBNEN.Text = "年度"
        Me.LBNEN.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'THani
        '
        Me.THani.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.THani.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.THani.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.THani.Location = New System.Drawing.Point(119, 23)
        Me.THani.MaxLength = 100
        Me.THani.Name = "THani"
        Me.THani.ReadOnly = True
        Me.THani.Size = New System.Drawing.Size(178, 20)
        Me.THani.TabIndex = 147
        Me.THani.Text = "2014/04/01 ～ 2015/03/31"
        '
        'INOUT_Chk
        '
        Me.INOUT_Chk.Appearance = System.Windows.Forms.Appearance.Button
        Me.INOUT_Chk.BackColor = System.Drawing.Color.PowderBlue
        Me.INOUT_Chk.CheckAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.INOUT_Chk.Font = New System.Drawing.Font("ＭＳ ゴシック", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.INOUT_Chk.ForeColor = System.Drawing.Color.Black
        Me.INOUT_Chk.Location = New System.Drawing.Point(30, 59)
        Me.INOUT_Chk.Name = "INOUT_Chk"
        Me.INOUT_Chk.Size = New System.Drawing.Size(105, 25)
        Me.INOUT_Chk.TabIndex = 148
        Me.INOUT_Chk.Text = "収 入"
        Me.INOUT_Chk.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.INOUT_Chk.UseVisualStyleBackColor = False
        '
        'BKanPanel
        '
        Me.BKanPanel.BackColor = System.Drawing.Color.NavajoWhite
        Me.BKanPanel.Controls.Add(Me.KaClsButton)
        Me.BKanPanel.Controls.Add(Me.BKan_List)
        Me.BKanPanel.Location = New System.Drawing.Point(595, 19)
        Me.BKanPanel.Name = "BKanPanel"
        Me.BKanPanel.Size = New System.Drawing.Size(224, 305)
        Me.BKanPanel.TabIndex = 67
        '
        'KaClsButton
        '
        Me.KaClsButton.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.KaClsButton.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.KaClsButton.Location = New System.Drawing.Point(50, 269)
        Me.KaClsButton.Name = "KaClsButton"
        Me.KaClsButton.Size = New System.Drawing.Size(132, 29)
        Me.KaClsButton.TabIndex = 67
        Me.KaClsButton.Text = "閉じる"
        Me.KaClsButton.UseVisualStyleBackColor = False
        '
        'BKan_List
        '
        Me.BKan_List.Font = New System.Drawing.Font("ＭＳ ゴシック", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.BKan_List.FormattingEnabled = True
        Me.BKan_List.ItemHeight = 16
        Me.BKan_List.Location = New System.Drawing.Point(4, 3)
        Me.BKan_List.Name = "BKan_List"
        Me.BKan_List.Size = New System.Drawing.Size(215, 260)
        Me.BKan_List.TabIndex = 66
        '
        'BKouPanel
        '
        Me.BKouPanel.BackColor = System.Drawing.Color.AntiqueWhite
        Me.BKouPanel.Controls.Add(Me.KoClsButton)
        Me.BKouPanel.Controls.Add(Me.BKou_List)
        Me.BKouPanel.Location = New System.Drawing.Point(718, 44)
        Me.BKouPanel.Name = "BKouPanel"
        Me.BKouPanel.Size = New System.Drawing.Size(224, 305)
        Me.BKouPanel.TabIndex = 68
        '
        'KoClsButton
        '
        Me.KoClsButton.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.KoClsButton.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.KoClsButton.Location = New System.Drawing.Point(50, 269)
        Me.KoClsButton.Name = "KoClsButton"
        Me.KoClsButton.Size = New System.Drawing.Size(132, 29)
        Me.KoClsButton.TabIndex = 67
        Me.KoClsButton.Text = "閉じる"
        Me.KoClsButton.UseVisualStyleBackColor = False
        '
        'BKou_List
        '
        Me.BKou_List.Font = New System.Drawing.Font("ＭＳ ゴシック", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.BKou_List.FormattingEnabled = True
        Me.BKou_List.ItemHeight = 16
        Me.BKou_List.Location = New System.Drawing.Point(4, 3)
        Me.BKou_List.Name = "BKou_List"
        Me.BKou_List.Size = New System.Drawing.Size(215, 260)
        Me.BKou_List.TabIndex = 66
        '
        'KanButton
        '
        Me.KanButton.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.KanButton.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.KanButton.Location = New System.Drawing.Point(29, 10)
        Me.KanButton.Name = "KanButton"
        Me.KanButton.Size = New System.Drawing.Size(132, 21)
        Me.KanButton.TabIndex = 68
        Me.KanButton.Text = "費目サンプル"
        Me.KanButton.UseVisualStyleBackColor = False
        '
        'KouButton
        '
        Me.KouButton.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.KouButton.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.KouButton.Location = New System.Drawing.Point(29, 73)
        Me.KouButton.Name = "KouButton"
        Me.KouButton.Size = New System.Drawing.Size(132, 21)
        Me.KouButton.TabIndex = 69
        Me.KouButton.Text = "説明サンプル"
        Me.KouButton.UseVisualStyleBackColor = False
        '
        'Formm01
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.Linen
        Me.ClientSize = New System.Drawing.Size(915, 516)
        Me.Controls.Add(Me.BKouPanel)
        Me.Controls.Add(Me.BKanPanel)
        Me.Controls.Add(Me.PanelFrame)
        Me.Controls.Add(Me.INOUT_Chk)
        Me.Controls.Add(Me.THani)
        Me.Controls.Add(Me.TNendo)
        Me.Controls.Add(Me.LBNEN)
        Me.Controls.Add(Me.ManuButton)
        Me.Controls.Add(Me.NewButton)
        Me.Controls.Add(Me.LBACT)
        Me.Controls.Add(Me.Del_Chk)
        Me.Controls.Add(Me.EndButton)
        Me.Controls.Add(Me.hpbutton)
        Me.Controls.Add(Me.meidat)
        Me.MinimizeBox = False
        Me.Name = "Formm01"
        Me.Text = "費目マスタ 保守"
        CType(Me.meidat, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelFrame.ResumeLayout(False)
        Me.PanelFrame.PerformLayout()
        Me.BKanPanel.ResumeLayout(False)
        Me.BKouPanel.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents meidat As System.Windows.Forms.DataGridView
    Friend WithEvents hpbutton As System.Windows.Forms.Label
    Friend WithEvents EndButton As System.Windows.Forms.Button
    Friend WithEvents Del_Chk As System.Windows.Forms.CheckBox
    Friend WithEvents PanelFrame As System.Windows.Forms.Panel
    Friend WithEvents LBL0 As System.Windows.Forms.Label
    Friend WithEvents OKButton As System.Windows.Forms.Button
    Friend WithEvents ClsButton As System.Windows.Forms.Button
    Friend WithEvents TName As System.Windows.Forms.TextBox
    Friend WithEvents Tcode As System.Windows.Forms.TextBox
    Friend WithEvents LBACT As System.Windows.Forms.Label
    Friend WithEvents NewButton As System.Windows.Forms.Button
    Friend WithEvents ManuButton As System.Windows.Forms.Button
    Friend WithEvents TNendo As System.Windows.Forms.TextBox
    Friend WithEvents LBNEN As System.Windows.Forms.Label
    Friend WithEvents THani As System.Windows.Forms.TextBox
    Friend WithEvents INOUT_Chk As System.Windows.Forms.CheckBox
    Friend WithEvents LBL3 As System.Windows.Forms.Label
    Friend WithEvents TKessan As System.Windows.Forms.TextBox
    Friend WithEvents LBL2 As System.Windows.Forms.Label
    Friend WithEvents TYosan As System.Windows.Forms.TextBox
    Friend WithEvents LBL4 As System.Windows.Forms.Label
    Friend WithEvents Out_Chk As System.Windows.Forms.CheckBox
    Friend WithEvents Kuri_Chk As System.Windows.Forms.CheckBox
    Friend WithEvents LBL5 As System.Windows.Forms.Label
    Friend WithEvents Tcode2 As System.Windows.Forms.TextBox
    Friend WithEvents LBL6 As System.Windows.Forms.Label
    Friend WithEvents TName2 As System.Windows.Forms.TextBox
    Friend WithEvents LBL7 As System.Windows.Forms.Label
    Friend WithEvents LBL1 As System.Windows.Forms.Label
    Friend WithEvents Kou_List As System.Windows.Forms.ListBox
    Friend WithEvents Kan_List As System.Windows.Forms.ListBox
    Friend WithEvents lbhlp As System.Windows.Forms.Label
    Friend WithEvents BKanPanel As System.Windows.Forms.Panel
    Friend WithEvents KaClsButton As System.Windows.Forms.Button
    Friend WithEvents BKan_List As System.Windows.Forms.ListBox
    Friend WithEvents BKouPanel As System.Windows.Forms.Panel
    Friend WithEvents KoClsButton As System.Windows.Forms.Button
    Friend WithEvents BKou_List As System.Windows.Forms.ListBox
    Friend WithEvents KouButton As System.Windows.Forms.Button
    Friend WithEvents KanButton As System.Windows.Forms.Button
End Class
