<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Form001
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
        Me.THani = New System.Windows.Forms.TextBox
        Me.TNendo = New System.Windows.Forms.TextBox
        Me.LBNEN = New System.Windows.Forms.Label
        Me.EndButton = New System.Windows.Forms.Button
        Me.OKButton = New System.Windows.Forms.Button
        Me.LBL1 = New System.Windows.Forms.Label
        Me.TZenKuri = New System.Windows.Forms.TextBox
        Me.ManuButton = New System.Windows.Forms.Button
        Me.hpbutton = New System.Windows.Forms.Label
        Me.LBL2 = New System.Windows.Forms.Label
        Me.TInGak = New System.Windows.Forms.TextBox
        Me.LBL3 = New System.Windows.Forms.Label
        Me.TOutGak = New System.Windows.Forms.TextBox
        Me.LBL4 = New System.Windows.Forms.Label
        Me.TJiKuri = New System.Windows.Forms.TextBox
        Me.KetButton = New System.Windows.Forms.Button
        Me.SuspendLayout()
        '
        'THani
        '
        Me.THani.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.THani.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.THani.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.THani.Location = New System.Drawing.Point(156, 23)
        Me.THani.MaxLength = 100
        Me.THani.Name = "THani"
        Me.THani.ReadOnly = True
        Me.THani.Size = New System.Drawing.Size(178, 20)
        Me.THani.TabIndex = 150
        Me.THani.Text = "2014/04/01 ～ 2015/03/31"
        '
        'TNendo
        '
        Me.TNendo.BackColor = System.Drawing.Color.White
        Me.TNendo.Font = New System.Drawing.Font("ＭＳ ゴシック", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.TNendo.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.TNendo.Location = New System.Drawing.Point(111, 22)
        Me.TNendo.MaxLength = 4
        Me.TNendo.Name = "TNendo"
        Me.TNendo.Size = New System.Drawing.Size(41, 23)
        Me.TNendo.TabIndex = 149
        Me.TNendo.Text = "1234"
        '
        'LBNEN
        '
        Me.LBNEN.Font = New System.Drawing.Font("ＭＳ ゴシック", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.LBNEN.Location = New System.Drawing.Point(63, 20)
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
        Me.EndButton.Location = New System.Drawing.Point(332, 243)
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
        Me.OKButton.Location = New System.Drawing.Point(174, 243)
        Me.OKButton.Name = "OKButton"
        Me.OKButton.Size = New System.Drawing.Size(132, 70)
        Me.OKButton.TabIndex = 152
        Me.OKButton.Text = "登 録"
        Me.OKButton.UseVisualStyleBackColor = False
        '
        'LBL1
        '
        Me.LBL1.Font = New System.Drawing.Font("ＭＳ ゴシック", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.LBL1.Location = New System.Drawing.Point(64, 63)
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
        Me.TZenKuri.Location = New System.Drawing.Point(192, 65)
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
        Me.ManuButton.Location = New System.Drawing.Point(353, 46)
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
        Me.hpbutton.Location = New System.Drawing.Point(353, 22)
        Me.hpbutton.Name = "hpbutton"
        Me.hpbutton.Size = New System.Drawing.Size(111, 22)
        Me.hpbutton.TabIndex = 155
        Me.hpbutton.Text = "FORM001"
        Me.hpbutton.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'LBL2
        '
        Me.LBL2.Font = New System.Drawing.Font("ＭＳ ゴシック", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.LBL2.Location = New System.Drawing.Point(63, 106)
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
        Me.TInGak.Location = New System.Drawing.Point(191, 108)
        Me.TInGak.MaxLength = 11
        Me.TInGak.Name = "TInGak"
        Me.TInGak.Size = New System.Drawing.Size(95, 23)
        Me.TInGak.TabIndex = 157
        Me.TInGak.Text = "12345678901"
        '
        'LBL3
        '
        Me.LBL3.Font = New System.Drawing.Font("ＭＳ ゴシック", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.LBL3.Location = New System.Drawing.Point(63, 146)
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
        Me.TOutGak.Location = New System.Drawing.Point(191, 148)
        Me.TOutGak.MaxLength = 11
        Me.TOutGak.Name = "TOutGak"
        Me.TOutGak.Size = New System.Drawing.Size(95, 23)
        Me.TOutGak.TabIndex = 159
        Me.TOutGak.Text = "12345678901"
        '
        'LBL4
        '
        Me.LBL4.Font = New System.Drawing.Font("ＭＳ ゴシック", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.LBL4.Location = New System.Drawing.Point(64, 188)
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
        Me.TJiKuri.Location = New System.Drawing.Point(192, 190)
        Me.TJiKuri.MaxLength = 11
        Me.TJiKuri.Name = "TJiKuri"
        Me.TJiKuri.Size = New System.Drawing.Size(95, 23)
        Me.TJiKuri.TabIndex = 161
        Me.TJiKuri.Text = "12345678901"
        '
        'KetButton
        '
        Me.KetButton.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.KetButton.Font = New System.Drawing.Font("ＭＳ ゴシック", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.KetButton.Location = New System.Drawing.Point(332, 108)
        Me.KetButton.Name = "KetButton"
        Me.KetButton.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.KetButton.Size = New System.Drawing.Size(132, 65)
        Me.KetButton.TabIndex = 163
        Me.KetButton.Text = "決算書抽出"
        Me.KetButton.UseVisualStyleBackColor = False
        '
        'Form001
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(490, 338)
        Me.Controls.Add(Me.KetButton)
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
        Me.Name = "Form001"
        Me.Text = "前年繰越額入力"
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
    Friend WithEvents KetButton As System.Windows.Forms.Button
End Class
