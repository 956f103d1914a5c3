<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Form002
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
        Me.OKButton = New System.Windows.Forms.Button
        Me.ManuButton = New System.Windows.Forms.Button
        Me.TNendo = New System.Windows.Forms.TextBox
        Me.LBNEN = New System.Windows.Forms.Label
        Me.THani = New System.Windows.Forms.TextBox
        Me.INOUT_Chk = New System.Windows.Forms.CheckBox
        Me.LBL2 = New System.Windows.Forms.Label
        Me.TYosan = New System.Windows.Forms.TextBox
        Me.LBL3 = New System.Windows.Forms.Label
        Me.TKessan = New System.Windows.Forms.TextBox
        Me.LBTitle = New System.Windows.Forms.Label
        Me.TMoney = New System.Windows.Forms.TextBox
        CType(Me.meidat, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'meidat
        '
        Me.meidat.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.meidat.Location = New System.Drawing.Point(31, 104)
        Me.meidat.Name = "meidat"
        Me.meidat.RowTemplate.Height = 21
        Me.meidat.Size = New System.Drawing.Size(850, 292)
        Me.meidat.TabIndex = 21
        '
        'hpbutton
        '
        Me.hpbutton.BackColor = System.Drawing.Color.Aqua
        Me.hpbutton.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.hpbutton.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.hpbutton.Font = New System.Drawing.Font("ＭＳ ゴシック", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.hpbutton.ForeColor = System.Drawing.Color.Blue
        Me.hpbutton.Location = New System.Drawing.Point(770, 18)
        Me.hpbutton.Name = "hpbutton"
        Me.hpbutton.Size = New System.Drawing.Size(111, 22)
        Me.hpbutton.TabIndex = 22
        Me.hpbutton.Text = "FORM002"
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
        'OKButton
        '
        Me.OKButton.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.OKButton.Font = New System.Drawing.Font("ＭＳ ゴシック", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.OKButton.Location = New System.Drawing.Point(497, 410)
        Me.OKButton.Name = "OKButton"
        Me.OKButton.Size = New System.Drawing.Size(182, 84)
        Me.OKButton.TabIndex = 45
        Me.OKButton.Text = "更 新"
        Me.OKButton.UseVisualStyleBackColor = False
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
        'LBL2
        '
        Me.LBL2.Font = New System.Drawing.Font("ＭＳ ゴシック", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.LBL2.Location = New System.Drawing.Point(97, 412)
        Me.LBL2.Name = "LBL2"
        Me.LBL2.Size = New System.Drawing.Size(61, 27)
        Me.LBL2.TabIndex = 160
        Me.LBL2.Text = "予算額"
        Me.LBL2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TYosan
        '
        Me.TYosan.BackColor = System.Drawing.Color.White
        Me.TYosan.Font = New System.Drawing.Font("ＭＳ ゴシック", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.TYosan.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.TYosan.Location = New System.Drawing.Point(164, 414)
        Me.TYosan.MaxLength = 11
        Me.TYosan.Name = "TYosan"
        Me.TYosan.Size = New System.Drawing.Size(95, 23)
        Me.TYosan.TabIndex = 159
        Me.TYosan.Text = "12345678901"
        '
        'LBL3
        '
        Me.LBL3.Font = New System.Drawing.Font("ＭＳ ゴシック", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.LBL3.Location = New System.Drawing.Point(294, 414)
        Me.LBL3.Name = "LBL3"
        Me.LBL3.Size = New System.Drawing.Size(61, 27)
        Me.LBL3.TabIndex = 162
        Me.LBL3.Text = "決算額"
        Me.LBL3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TKessan
        '
        Me.TKessan.Font = New System.Drawing.Font("ＭＳ ゴシック", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.TKessan.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.TKessan.Location = New System.Drawing.Point(361, 416)
        Me.TKessan.MaxLength = 11
        Me.TKessan.Name = "TKessan"
        Me.TKessan.Size = New System.Drawing.Size(95, 23)
        Me.TKessan.TabIndex = 161
        Me.TKessan.Text = "12345678901"
        '
        'LBTitle
        '
        Me.LBTitle.Font = New System.Drawing.Font("ＭＳ ゴシック", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.LBTitle.Location = New System.Drawing.Point(444, 58)
        Me.LBTitle.Name = "LBTitle"
        Me.LBTitle.Size = New System.Drawing.Size(120, 27)
        Me.LBTitle.TabIndex = 164
        Me.LBTitle.Text = "[支出] 予算額"
        Me.LBTitle.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'TMoney
        '
        Me.TMoney.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.TMoney.Font = New System.Drawing.Font("ＭＳ ゴシック", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.TMoney.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.TMoney.Location = New System.Drawing.Point(570, 60)
        Me.TMoney.MaxLength = 11
        Me.TMoney.Name = "TMoney"
        Me.TMoney.ReadOnly = True
        Me.TMoney.Size = New System.Drawing.Size(95, 23)
        Me.TMoney.TabIndex = 163
        Me.TMoney.Text = "12345678901"
        '
        'Form002
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.Linen
        Me.ClientSize = New System.Drawing.Size(915, 516)
        Me.Controls.Add(Me.LBTitle)
        Me.Controls.Add(Me.TMoney)
        Me.Controls.Add(Me.LBL3)
        Me.Controls.Add(Me.TKessan)
        Me.Controls.Add(Me.LBL2)
        Me.Controls.Add(Me.TYosan)
        Me.Controls.Add(Me.INOUT_Chk)
        Me.Controls.Add(Me.THani)
        Me.Controls.Add(Me.TNendo)
        Me.Controls.Add(Me.LBNEN)
        Me.Controls.Add(Me.ManuButton)
        Me.Controls.Add(Me.EndButton)
        Me.Controls.Add(Me.hpbutton)
        Me.Controls.Add(Me.meidat)
        Me.Controls.Add(Me.OKButton)
        Me.MinimizeBox = False
        Me.Name = "Form002"
        Me.Text = "予算額入力"
        CType(Me.meidat, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents meidat As System.Windows.Forms.DataGridView
    Friend WithEvents hpbutton As System.Windows.Forms.Label
    Friend WithEvents EndButton As System.Windows.Forms.Button
    Friend WithEvents OKButton As System.Windows.Forms.Button
    Friend WithEvents ManuButton As System.Windows.Forms.Button
    Friend WithEvents TNendo As System.Windows.Forms.TextBox
    Friend WithEvents LBNEN As System.Windows.Forms.Label
    Friend WithEvents THani As System.Windows.Forms.TextBox
    Friend WithEvents INOUT_Chk As System.Windows.Forms.CheckBox
    Friend WithEvents LBL2 As System.Windows.Forms.Label
    Friend WithEvents TYosan As System.Windows.Forms.TextBox
    Friend WithEvents LBL3 As System.Windows.Forms.Label
    Friend WithEvents TKessan As System.Windows.Forms.TextBox
    Friend WithEvents LBTitle As System.Windows.Forms.Label
    Friend WithEvents TMoney As System.Windows.Forms.TextBox
End Class
