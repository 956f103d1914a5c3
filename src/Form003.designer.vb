<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Form003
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
        Me.THani = New System.Windows.Forms.TextBox()
        Me.TNendo = New System.Windows.Forms.TextBox()
        Me.LBNEN = New System.Windows.Forms.Label()
        Me.EndButton = New System.Windows.Forms.Button()
        Me.OKButton = New System.Windows.Forms.Button()
        Me.LBL1 = New System.Windows.Forms.Label()
        Me.TZenKuri = New System.Windows.Forms.TextBox()
        Me.ManuButton = New System.Windows.Forms.Button()
        Me.hpbutton = New System.Windows.Forms.Label()
        Me.LBL2 = New System.Windows.Forms.Label()
        Me.TInGak = New System.Windows.Forms.TextBox()
        Me.LBL3 = New System.Windows.Forms.Label()
        Me.TOutGak = New System.Windows.Forms.TextBox()
        Me.LBL4 = New System.Windows.Forms.Label()
        Me.TJiKuri = New System.Windows.Forms.TextBox()
        Me.LBL4R = New System.Windows.Forms.Label()
        Me.TJiKuriR = New System.Windows.Forms.TextBox()
        Me.LBL3R = New System.Windows.Forms.Label()
        Me.TOutGakR = New System.Windows.Forms.TextBox()
        Me.LBL2R = New System.Windows.Forms.Label()
        Me.TInGakR = New System.Windows.Forms.TextBox()
        Me.LBL1R = New System.Windows.Forms.Label()
        Me.TZenKuriR = New System.Windows.Forms.TextBox()
        Me.THaniR = New System.Windows.Forms.TextBox()
        Me.TNendoR = New System.Windows.Forms.TextBox()
        Me.LBNEN1 = New System.Windows.Forms.Label()
        Me.THani1 = New System.Windows.Forms.TextBox()
        Me.LBK = New System.Windows.Forms.Label()
        Me.THaniR1 = New System.Windows.Forms.TextBox()
        Me.LBKR = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'THani
        '
        Me.THani.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.THani.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.THani.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.THani.Location = New System.Drawing.Point(129, 105)
        Me.THani.MaxLength = 100
        Me.THani.Name = "THani"
        Me.THani.ReadOnly = True
        Me.THani.Size = New System.Drawing.Size(78, 20)
        Me.THani.TabIndex = 150
        Me.THani.Text = "2014/04/01"
        '
        'TNendo
        '
        Me.TNendo.BackColor = System.Drawing.SystemColors.Window
        Me.TNendo.Font = New System.Drawing.Font("ＭＳ ゴシック", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.TNendo.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.TNendo.Location = New System.Drawing.Point(84, 104)
        Me.TNendo.MaxLength = 4
        Me.TNendo.Name = "TNendo"
        Me.TNendo.Size = New System.Drawing.Size(41, 23)
        Me.TNendo.TabIndex = 149
        Me.TNendo.Text = "1234"
        '
        'LBNEN
        '
        Me.LBNEN.Font = New System.Drawing.Font("ＭＳ ゴシック", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.LBNEN.Location = New System.Drawing.Point(36, 102)
        Me.LBNEN.Name = "LBNEN"
        Me.LBNEN.Size = New System.Drawing.Size(40, 27)
        Me.LBNEN.TabIndex = 148
        Me.LBNEN.Text = "年度"
        Me.LBNEN.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'EndButton
        '
        Me.EndButton.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.EndButton.Font = New System.Drawing.Font("ＭＳ ゴシック", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.EndButton.Location = New System.Drawing.Point(521, 323)
        Me.EndButton.Name = "EndButton"
        Me.EndButton.Size = New System.Drawing.Size(132, 70)
        Me.EndButton.TabIndex = 151
        Me.EndButton.Text = "戻 る"
        Me.EndButton.UseVisualStyleBackColor = False
        '
        'OKButton
        '
        Me.OKButton.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.OKButton.Font = New System.Drawing.Font("ＭＳ ゴシック", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.OKButton.Location = New System.Drawing.Point(363, 323)
        Me.OKButton.Name = "OKButton"
        Me.OKButton.Size = New System.Drawing.Size(132, 70)
        Me.OKButton.TabIndex = 152
        Me.OKButton.Text = "更　新"
        Me.OKButton.UseVisualStyleBackColor = False
        '
        'LBL1
        '
        Me.LBL1.Font = New System.Drawing.Font("ＭＳ ゴシック", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.LBL1.Location = New System.Drawing.Point(42, 143)
        Me.LBL1.Name = "LBL1"
        Me.LBL1.Size = New System.Drawing.Size(112, 27)
        Me.LBL1.TabIndex = 154
        Me.LBL1.Text = "前年繰越金額"
        Me.LBL1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TZenKuri
        '
        Me.TZenKuri.Font = New System.Drawing.Font("ＭＳ ゴシック", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.TZenKuri.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.TZenKuri.Location = New System.Drawing.Point(170, 145)
        Me.TZenKuri.MaxLength = 11
        Me.TZenKuri.Name = "TZenKuri"
        Me.TZenKuri.Size = New System.Drawing.Size(95, 23)
        Me.TZenKuri.TabIndex = 153
        Me.TZenKuri.Text = "12345678901"
        '
        'ManuButton
        '
        Me.ManuButton.BackColor = System.Drawing.Color.LightCoral
        Me.ManuButton.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ManuButton.Location = New System.Drawing.Point(521, 43)
        Me.ManuButton.Name = "ManuButton"
        Me.ManuButton.Size = New System.Drawing.Size(113, 27)
        Me.ManuButton.TabIndex = 156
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
        Me.hpbutton.Location = New System.Drawing.Point(521, 19)
        Me.hpbutton.Name = "hpbutton"
        Me.hpbutton.Size = New System.Drawing.Size(111, 22)
        Me.hpbutton.TabIndex = 155
        Me.hpbutton.Text = "FORM003"
        Me.hpbutton.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'LBL2
        '
        Me.LBL2.Font = New System.Drawing.Font("ＭＳ ゴシック", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.LBL2.Location = New System.Drawing.Point(41, 186)
        Me.LBL2.Name = "LBL2"
        Me.LBL2.Size = New System.Drawing.Size(112, 27)
        Me.LBL2.TabIndex = 158
        Me.LBL2.Text = "収入金額"
        Me.LBL2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TInGak
        '
        Me.TInGak.Font = New System.Drawing.Font("ＭＳ ゴシック", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.TInGak.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.TInGak.Location = New System.Drawing.Point(169, 188)
        Me.TInGak.MaxLength = 11
        Me.TInGak.Name = "TInGak"
        Me.TInGak.Size = New System.Drawing.Size(95, 23)
        Me.TInGak.TabIndex = 157
        Me.TInGak.Text = "12345678901"
        '
        'LBL3
        '
        Me.LBL3.Font = New System.Drawing.Font("ＭＳ ゴシック", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.LBL3.Location = New System.Drawing.Point(41, 226)
        Me.LBL3.Name = "LBL3"
        Me.LBL3.Size = New System.Drawing.Size(112, 27)
        Me.LBL3.TabIndex = 160
        Me.LBL3.Text = "支出金額"
        Me.LBL3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TOutGak
        '
        Me.TOutGak.Font = New System.Drawing.Font("ＭＳ ゴシック", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.TOutGak.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.TOutGak.Location = New System.Drawing.Point(169, 228)
        Me.TOutGak.MaxLength = 11
        Me.TOutGak.Name = "TOutGak"
        Me.TOutGak.Size = New System.Drawing.Size(95, 23)
        Me.TOutGak.TabIndex = 159
        Me.TOutGak.Text = "12345678901"
        '
        'LBL4
        '
        Me.LBL4.Font = New System.Drawing.Font("ＭＳ ゴシック", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.LBL4.Location = New System.Drawing.Point(42, 268)
        Me.LBL4.Name = "LBL4"
        Me.LBL4.Size = New System.Drawing.Size(122, 27)
        Me.LBL4.TabIndex = 162
        Me.LBL4.Text = "次年度繰越金額"
        Me.LBL4.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TJiKuri
        '
        Me.TJiKuri.Font = New System.Drawing.Font("ＭＳ ゴシック", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.TJiKuri.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.TJiKuri.Location = New System.Drawing.Point(170, 270)
        Me.TJiKuri.MaxLength = 11
        Me.TJiKuri.Name = "TJiKuri"
        Me.TJiKuri.Size = New System.Drawing.Size(95, 23)
        Me.TJiKuri.TabIndex = 161
        Me.TJiKuri.Text = "12345678901"
        '
        'LBL4R
        '
        Me.LBL4R.Font = New System.Drawing.Font("ＭＳ ゴシック", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.LBL4R.Location = New System.Drawing.Point(360, 268)
        Me.LBL4R.Name = "LBL4R"
        Me.LBL4R.Size = New System.Drawing.Size(122, 27)
        Me.LBL4R.TabIndex = 173
        Me.LBL4R.Text = "次年度繰越金額"
        Me.LBL4R.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TJiKuriR
        '
        Me.TJiKuriR.Font = New System.Drawing.Font("ＭＳ ゴシック", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.TJiKuriR.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.TJiKuriR.Location = New System.Drawing.Point(488, 270)
        Me.TJiKuriR.MaxLength = 11
        Me.TJiKuriR.Name = "TJiKuriR"
        Me.TJiKuriR.Size = New System.Drawing.Size(95, 23)
        Me.TJiKuriR.TabIndex = 172
        Me.TJiKuriR.Text = "12345678901"
        '
        'LBL3R
        '
        Me.LBL3R.Font = New System.Drawing.Font("ＭＳ ゴシック", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.LBL3R.Location = New System.Drawing.Point(359, 226)
        Me.LBL3R.Name = "LBL3R"
        Me.LBL3R.Size = New System.Drawing.Size(112, 27)
        Me.LBL3R.TabIndex = 171
        Me.LBL3R.Text = "支出金額"
        Me.LBL3R.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TOutGakR
        '
        Me.TOutGakR.Font = New System.Drawing.Font("ＭＳ ゴシック", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.TOutGakR.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.TOutGakR.Location = New System.Drawing.Point(487, 228)
        Me.TOutGakR.MaxLength = 11
        Me.TOutGakR.Name = "TOutGakR"
        Me.TOutGakR.Size = New System.Drawing.Size(95, 23)
        Me.TOutGakR.TabIndex = 170
        Me.TOutGakR.Text = "12345678901"
        '
        'LBL2R
        '
        Me.LBL2R.Font = New System.Drawing.Font("ＭＳ ゴシック", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.LBL2R.Location = New System.Drawing.Point(359, 186)
        Me.LBL2R.Name = "LBL2R"
        Me.LBL2R.Size = New System.Drawing.Size(112, 27)
        Me.LBL2R.TabIndex = 169
        Me.LBL2R.Text = "収入金額"
        Me.LBL2R.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TInGakR
        '
        Me.TInGakR.Font = New System.Drawing.Font("ＭＳ ゴシック", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.TInGakR.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.TInGakR.Location = New System.Drawing.Point(487, 188)
        Me.TInGakR.MaxLength = 11
        Me.TInGakR.Name = "TInGakR"
        Me.TInGakR.Size = New System.Drawing.Size(95, 23)
        Me.TInGakR.TabIndex = 168
        Me.TInGakR.Text = "12345678901"
        '
        'LBL1R
        '
        Me.LBL1R.Font = New System.Drawing.Font("ＭＳ ゴシック", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.LBL1R.Location = New System.Drawing.Point(360, 143)
        Me.LBL1R.Name = "LBL1R"
        Me.LBL1R.Size = New System.Drawing.Size(112, 27)
        Me.LBL1R.TabIndex = 167
        Me.LBL1R.Text = "前年繰越金額"
        Me.LBL1R.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TZenKuriR
        '
        Me.TZenKuriR.Font = New System.Drawing.Font("ＭＳ ゴシック", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.TZenKuriR.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.TZenKuriR.Location = New System.Drawing.Point(488, 145)
        Me.TZenKuriR.MaxLength = 11
        Me.TZenKuriR.Name = "TZenKuriR"
        Me.TZenKuriR.Size = New System.Drawing.Size(95, 23)
        Me.TZenKuriR.TabIndex = 166
        Me.TZenKuriR.Text = "12345678901"
        '
        'THaniR
        '
        Me.THaniR.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.THaniR.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.THaniR.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.THaniR.Location = New System.Drawing.Point(447, 105)
        Me.THaniR.MaxLength = 100
        Me.THaniR.Name = "THaniR"
        Me.THaniR.ReadOnly = True
        Me.THaniR.Size = New System.Drawing.Size(78, 20)
        Me.THaniR.TabIndex = 165
        Me.THaniR.Text = "2014/04/01"
        '
        'TNendoR
        '
        Me.TNendoR.BackColor = System.Drawing.SystemColors.Info
        Me.TNendoR.Font = New System.Drawing.Font("ＭＳ ゴシック", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.TNendoR.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.TNendoR.Location = New System.Drawing.Point(402, 104)
        Me.TNendoR.MaxLength = 4
        Me.TNendoR.Name = "TNendoR"
        Me.TNendoR.ReadOnly = True
        Me.TNendoR.Size = New System.Drawing.Size(41, 23)
        Me.TNendoR.TabIndex = 164
        Me.TNendoR.Text = "1234"
        '
        'LBNEN1
        '
        Me.LBNEN1.Font = New System.Drawing.Font("ＭＳ ゴシック", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.LBNEN1.Location = New System.Drawing.Point(354, 102)
        Me.LBNEN1.Name = "LBNEN1"
        Me.LBNEN1.Size = New System.Drawing.Size(40, 27)
        Me.LBNEN1.TabIndex = 163
        Me.LBNEN1.Text = "年度"
        Me.LBNEN1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'THani1
        '
        Me.THani1.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.THani1.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.THani1.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.THani1.Location = New System.Drawing.Point(238, 105)
        Me.THani1.MaxLength = 100
        Me.THani1.Name = "THani1"
        Me.THani1.ReadOnly = True
        Me.THani1.Size = New System.Drawing.Size(78, 20)
        Me.THani1.TabIndex = 174
        Me.THani1.Text = "2015/03/31"
        '
        'LBK
        '
        Me.LBK.Font = New System.Drawing.Font("ＭＳ ゴシック", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.LBK.Location = New System.Drawing.Point(214, 105)
        Me.LBK.Name = "LBK"
        Me.LBK.Size = New System.Drawing.Size(20, 20)
        Me.LBK.TabIndex = 175
        Me.LBK.Text = "～"
        Me.LBK.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'THaniR1
        '
        Me.THaniR1.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.THaniR1.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.THaniR1.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.THaniR1.Location = New System.Drawing.Point(550, 105)
        Me.THaniR1.MaxLength = 100
        Me.THaniR1.Name = "THaniR1"
        Me.THaniR1.ReadOnly = True
        Me.THaniR1.Size = New System.Drawing.Size(76, 20)
        Me.THaniR1.TabIndex = 176
        Me.THaniR1.Text = "2015/03/31"
        '
        'LBKR
        '
        Me.LBKR.Font = New System.Drawing.Font("ＭＳ ゴシック", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.LBKR.Location = New System.Drawing.Point(529, 105)
        Me.LBKR.Name = "LBKR"
        Me.LBKR.Size = New System.Drawing.Size(20, 20)
        Me.LBKR.TabIndex = 177
        Me.LBKR.Text = "～"
        Me.LBKR.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Form003
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(686, 436)
        Me.Controls.Add(Me.LBKR)
        Me.Controls.Add(Me.THaniR1)
        Me.Controls.Add(Me.LBK)
        Me.Controls.Add(Me.THani1)
        Me.Controls.Add(Me.LBL4R)
        Me.Controls.Add(Me.TJiKuriR)
        Me.Controls.Add(Me.LBL3R)
        Me.Controls.Add(Me.TOutGakR)
        Me.Controls.Add(Me.LBL2R)
        Me.Controls.Add(Me.TInGakR)
        Me.Controls.Add(Me.LBL1R)
        Me.Controls.Add(Me.TZenKuriR)
        Me.Controls.Add(Me.THaniR)
        Me.Controls.Add(Me.TNendoR)
        Me.Controls.Add(Me.LBNEN1)
        Me.Controls.Add(Me.LBL4)
        Me.Controls.Add(Me.TJiKuri)
        Me.Controls.Add(Me.LBL3)
        Me.Controls.Add(Me.TOutGak)
        Me.Controls.Add(Me.LBL2)
        Me.Controls.Add(Me.TInGak)
        Me.Controls.Add(Me.ManuButton)
        Me.Controls.Add(Me.hpbutton)
        Me.Controls.Add(Me.LBL1)
        Me.Controls.Add(Me.TZenKuri)
        Me.Controls.Add(Me.EndButton)
        Me.Controls.Add(Me.OKButton)
        Me.Controls.Add(Me.THani)
        Me.Controls.Add(Me.TNendo)
        Me.Controls.Add(Me.LBNEN)
        Me.MinimizeBox = False
        Me.Name = "Form003"
        Me.Text = "次年度繰越処理"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents THani As System.Windows.Forms.TextBox
    Friend WithEvents TNendo As System.Windows.Forms.TextBox
    Friend WithEvents LBNEN As System.Windows.Forms.Label
    Friend WithEvents EndButton As System.Windows.Forms.Button
    Friend WithEvents OKButton As System.Windows.Forms.Button
    Friend WithEvents LBL1 As System.Windows.Forms.Label
    Friend WithEvents TZenKuri As System.Windows.Forms.TextBox
    Friend WithEvents ManuButton As System.Windows.Forms.Button
    Friend WithEvents hpbutton As System.Windows.Forms.Label
    Friend WithEvents LBL2 As System.Windows.Forms.Label
    Friend WithEvents TInGak As System.Windows.Forms.TextBox
    Friend WithEvents LBL3 As System.Windows.Forms.Label
    Friend WithEvents TOutGak As System.Windows.Forms.TextBox
    Friend WithEvents LBL4 As System.Windows.Forms.Label
    Friend WithEvents TJiKuri As System.Windows.Forms.TextBox
    Friend WithEvents LBL4R As System.Windows.Forms.Label
    Friend WithEvents TJiKuriR As System.Windows.Forms.TextBox
    Friend WithEvents LBL3R As System.Windows.Forms.Label
    Friend WithEvents TOutGakR As System.Windows.Forms.TextBox
    Friend WithEvents LBL2R As System.Windows.Forms.Label
    Friend WithEvents TInGakR As System.Windows.Forms.TextBox
    Friend WithEvents LBL1R As System.Windows.Forms.Label
    Friend WithEvents TZenKuriR As System.Windows.Forms.TextBox
    Friend WithEvents THaniR As System.Windows.Forms.TextBox
    Friend WithEvents TNendoR As System.Windows.Forms.TextBox
    Friend WithEvents LBNEN1 As System.Windows.Forms.Label
    Friend WithEvents THani1 As System.Windows.Forms.TextBox
    Friend WithEvents LBK As System.Windows.Forms.Label
    Friend WithEvents THaniR1 As System.Windows.Forms.TextBox
    Friend WithEvents LBKR As System.Windows.Forms.Label
End Class
