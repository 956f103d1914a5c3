<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormP04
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
        Me.ManuButton = New System.Windows.Forms.Button()
        Me.hpbutton = New System.Windows.Forms.Label()
        Me.EndButton = New System.Windows.Forms.Button()
        Me.PriButton = New System.Windows.Forms.Button()
        Me.THani = New System.Windows.Forms.TextBox()
        Me.TNendo = New System.Windows.Forms.TextBox()
        Me.LBNEN = New System.Windows.Forms.Label()
        Me.OKButton = New System.Windows.Forms.Button()
        Me.meidat = New System.Windows.Forms.DataGridView()
        Me.UPDButton = New System.Windows.Forms.Button()
        Me.Row_Chk = New System.Windows.Forms.CheckBox()
        Me.LBL0 = New System.Windows.Forms.Label()
        Me.TName = New System.Windows.Forms.TextBox()
        Me.TitleGroup = New System.Windows.Forms.GroupBox()
        Me.Title_Chk1 = New System.Windows.Forms.RadioButton()
        Me.Title_Chk0 = New System.Windows.Forms.RadioButton()
        Me.LBL1 = New System.Windows.Forms.GroupBox()
        Me.INOUT_Chk = New System.Windows.Forms.CheckBox()
        Me.StopButton = New System.Windows.Forms.Button()
        CType(Me.meidat, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TitleGroup.SuspendLayout()
        Me.LBL1.SuspendLayout()
        Me.SuspendLayout()
        '
        'ManuButton
        '
        Me.ManuButton.BackColor = System.Drawing.Color.LightCoral
        Me.ManuButton.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ManuButton.Location = New System.Drawing.Point(791, 14)
        Me.ManuButton.Name = "ManuButton"
        Me.ManuButton.Size = New System.Drawing.Size(113, 27)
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
        Me.hpbutton.Location = New System.Drawing.Point(923, 16)
        Me.hpbutton.Name = "hpbutton"
        Me.hpbutton.Size = New System.Drawing.Size(111, 22)
        Me.hpbutton.TabIndex = 147
        Me.hpbutton.Text = "FORMP04"
        Me.hpbutton.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'EndButton
        '
        Me.EndButton.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.EndButton.Font = New System.Drawing.Font("ＭＳ ゴシック", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.EndButton.Location = New System.Drawing.Point(852, 448)
        Me.EndButton.Name = "EndButton"
        Me.EndButton.Size = New System.Drawing.Size(182, 78)
        Me.EndButton.TabIndex = 153
        Me.EndButton.Text = "戻 る"
        Me.EndButton.UseVisualStyleBackColor = False
        '
        'PriButton
        '
        Me.PriButton.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.PriButton.Font = New System.Drawing.Font("ＭＳ ゴシック", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.PriButton.Location = New System.Drawing.Point(852, 364)
        Me.PriButton.Name = "PriButton"
        Me.PriButton.Size = New System.Drawing.Size(182, 78)
        Me.PriButton.TabIndex = 154
        Me.PriButton.Text = "印　刷"
        Me.PriButton.UseVisualStyleBackColor = False
        '
        'THani
        '
        Me.THani.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.THani.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.THani.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.THani.Location = New System.Drawing.Point(105, 17)
        Me.THani.MaxLength = 100
        Me.THani.Name = "THani"
        Me.THani.ReadOnly = True
        Me.THani.Size = New System.Drawing.Size(178, 20)
        Me.THani.TabIndex = 157
        Me.THani.Text = "2014/04/01 ～ 2015/03/31"
        '
        'TNendo
        '
        Me.TNendo.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.TNendo.Font = New System.Drawing.Font("ＭＳ ゴシック", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.TNendo.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.TNendo.Location = New System.Drawing.Point(58, 16)
        Me.TNendo.MaxLength = 4
        Me.TNendo.Name = "TNendo"
        Me.TNendo.ReadOnly = True
        Me.TNendo.Size = New System.Drawing.Size(41, 23)
        Me.TNendo.TabIndex = 156
        Me.TNendo.Text = "1234"
        '
        'LBNEN
        '
        Me.LBNEN.Font = New System.Drawing.Font("ＭＳ ゴシック", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.LBNEN.Location = New System.Drawing.Point(12, 14)
        Me.LBNEN.Name = "LBNEN"
        Me.LBNEN.Size = New System.Drawing.Size(40, 27)
        Me.LBNEN.TabIndex = 155
        Me.LBNEN.Text = "年度"
        Me.LBNEN.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'OKButton
        '
        Me.OKButton.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.OKButton.Font = New System.Drawing.Font("ＭＳ ゴシック", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.OKButton.Location = New System.Drawing.Point(854, 57)
        Me.OKButton.Name = "OKButton"
        Me.OKButton.Size = New System.Drawing.Size(182, 63)
        Me.OKButton.TabIndex = 158
        Me.OKButton.Text = "決算書新規作成"
        Me.OKButton.UseVisualStyleBackColor = False
        '
        'meidat
        '
        Me.meidat.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.meidat.Location = New System.Drawing.Point(12, 54)
        Me.meidat.Name = "meidat"
        Me.meidat.RowTemplate.Height = 21
        Me.meidat.Size = New System.Drawing.Size(828, 472)
        Me.meidat.TabIndex = 159
        '
        'UPDButton
        '
        Me.UPDButton.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.UPDButton.Font = New System.Drawing.Font("ＭＳ ゴシック", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.UPDButton.Location = New System.Drawing.Point(854, 126)
        Me.UPDButton.Name = "UPDButton"
        Me.UPDButton.Size = New System.Drawing.Size(182, 63)
        Me.UPDButton.TabIndex = 160
        Me.UPDButton.Text = "決算書編集更新"
        Me.UPDButton.UseVisualStyleBackColor = False
        '
        'Row_Chk
        '
        Me.Row_Chk.Appearance = System.Windows.Forms.Appearance.Button
        Me.Row_Chk.BackColor = System.Drawing.Color.LightGoldenrodYellow
        Me.Row_Chk.Location = New System.Drawing.Point(12, 535)
        Me.Row_Chk.Name = "Row_Chk"
        Me.Row_Chk.Size = New System.Drawing.Size(174, 27)
        Me.Row_Chk.TabIndex = 161
        Me.Row_Chk.Text = "列選択モード"
        Me.Row_Chk.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.Row_Chk.UseVisualStyleBackColor = False
        '
        'LBL0
        '
        Me.LBL0.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.LBL0.ForeColor = System.Drawing.Color.Red
        Me.LBL0.Location = New System.Drawing.Point(202, 538)
        Me.LBL0.Name = "LBL0"
        Me.LBL0.Size = New System.Drawing.Size(476, 20)
        Me.LBL0.TabIndex = 162
        Me.LBL0.Text = "情報行を削除する時は、[列選択モード]を[行選択モード]にして下さい。"
        Me.LBL0.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TName
        '
        Me.TName.Font = New System.Drawing.Font("ＭＳ ゴシック", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.TName.Location = New System.Drawing.Point(289, 14)
        Me.TName.MaxLength = 40
        Me.TName.Name = "TName"
        Me.TName.Size = New System.Drawing.Size(329, 23)
        Me.TName.TabIndex = 163
        Me.TName.Text = "1234567890123456789012345678901234567890"
        '
        'TitleGroup
        '
        Me.TitleGroup.Controls.Add(Me.Title_Chk1)
        Me.TitleGroup.Controls.Add(Me.Title_Chk0)
        Me.TitleGroup.Location = New System.Drawing.Point(854, 193)
        Me.TitleGroup.Name = "TitleGroup"
        Me.TitleGroup.Size = New System.Drawing.Size(180, 47)
        Me.TitleGroup.TabIndex = 166
        Me.TitleGroup.TabStop = False
        Me.TitleGroup.Text = "年度表示"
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
        'LBL1
        '
        Me.LBL1.Controls.Add(Me.INOUT_Chk)
        Me.LBL1.Location = New System.Drawing.Point(862, 246)
        Me.LBL1.Name = "LBL1"
        Me.LBL1.Size = New System.Drawing.Size(172, 52)
        Me.LBL1.TabIndex = 169
        Me.LBL1.TabStop = False
        Me.LBL1.Text = "収入・支出 [改頁] 出力"
        '
        'INOUT_Chk
        '
        Me.INOUT_Chk.Appearance = System.Windows.Forms.Appearance.Button
        Me.INOUT_Chk.BackColor = System.Drawing.Color.Wheat
        Me.INOUT_Chk.Font = New System.Drawing.Font("ＭＳ ゴシック", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.INOUT_Chk.Location = New System.Drawing.Point(12, 17)
        Me.INOUT_Chk.Name = "INOUT_Chk"
        Me.INOUT_Chk.Size = New System.Drawing.Size(150, 29)
        Me.INOUT_Chk.TabIndex = 168
        Me.INOUT_Chk.Text = "OFF"
        Me.INOUT_Chk.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.INOUT_Chk.UseVisualStyleBackColor = False
        '
        'StopButton
        '
        Me.StopButton.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.StopButton.Font = New System.Drawing.Font("ＭＳ ゴシック", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.StopButton.Location = New System.Drawing.Point(852, 304)
        Me.StopButton.Name = "StopButton"
        Me.StopButton.Size = New System.Drawing.Size(182, 54)
        Me.StopButton.TabIndex = 170
        Me.StopButton.Text = "中　止"
        Me.StopButton.UseVisualStyleBackColor = False
        '
        'FormP04
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1058, 574)
        Me.Controls.Add(Me.StopButton)
        Me.Controls.Add(Me.LBL1)
        Me.Controls.Add(Me.TitleGroup)
        Me.Controls.Add(Me.TName)
        Me.Controls.Add(Me.LBL0)
        Me.Controls.Add(Me.Row_Chk)
        Me.Controls.Add(Me.UPDButton)
        Me.Controls.Add(Me.meidat)
        Me.Controls.Add(Me.OKButton)
        Me.Controls.Add(Me.THani)
        Me.Controls.Add(Me.TNendo)
        Me.Controls.Add(Me.LBNEN)
        Me.Controls.Add(Me.PriButton)
        Me.Controls.Add(Me.EndButton)
        Me.Controls.Add(Me.ManuButton)
        Me.Controls.Add(Me.hpbutton)
        Me.MinimizeBox = False
        Me.Name = "FormP04"
        Me.Text = "決算書出力"
        CType(Me.meidat, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TitleGroup.ResumeLayout(False)
        Me.LBL1.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents ManuButton As System.Windows.Forms.Button
    Friend WithEvents hpbutton As System.Windows.Forms.Label
    Friend WithEvents EndButton As System.Windows.Forms.Button
    Friend WithEvents PriButton As System.Windows.Forms.Button
    Friend WithEvents THani As System.Windows.Forms.TextBox
    Friend WithEvents TNendo As System.Windows.Forms.TextBox
    Friend WithEvents LBNEN As System.Windows.Forms.Label
    Friend WithEvents OKButton As System.Windows.Forms.Button
    Friend WithEvents meidat As System.Windows.Forms.DataGridView
    Friend WithEvents UPDButton As System.Windows.Forms.Button
    Friend WithEvents Row_Chk As System.Windows.Forms.CheckBox
    Friend WithEvents LBL0 As System.Windows.Forms.Label
    Friend WithEvents TName As System.Windows.Forms.TextBox
    Friend WithEvents TitleGroup As System.Windows.Forms.GroupBox
    Friend WithEvents Title_Chk1 As System.Windows.Forms.RadioButton
    Friend WithEvents Title_Chk0 As System.Windows.Forms.RadioButton
    Friend WithEvents LBL1 As System.Windows.Forms.GroupBox
    Friend WithEvents INOUT_Chk As System.Windows.Forms.CheckBox
    Friend WithEvents StopButton As System.Windows.Forms.Button

End Class
