<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Forms01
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
        Me.TStart = New System.Windows.Forms.TextBox()
        Me.TEnd = New System.Windows.Forms.TextBox()
        Me.Tcode = New System.Windows.Forms.TextBox()
        Me.AddButton = New System.Windows.Forms.Button()
        Me.UpdButton = New System.Windows.Forms.Button()
        Me.DelButton = New System.Windows.Forms.Button()
        Me.EndButton = New System.Windows.Forms.Button()
        Me.ClsButton = New System.Windows.Forms.Button()
        Me.meidat = New System.Windows.Forms.DataGridView()
        Me.hpbutton = New System.Windows.Forms.Label()
        Me.Labe0 = New System.Windows.Forms.Label()
        Me.Labe1 = New System.Windows.Forms.Label()
        Me.Labe2 = New System.Windows.Forms.Label()
        Me.Labe3 = New System.Windows.Forms.Label()
        Me.TWago = New System.Windows.Forms.TextBox()
        Me.TSei = New System.Windows.Forms.TextBox()
        Me.Labe4 = New System.Windows.Forms.Label()
        Me.ManuButton = New System.Windows.Forms.Button()
        CType(Me.meidat, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'TStart
        '
        Me.TStart.Font = New System.Drawing.Font("ＭＳ ゴシック", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.TStart.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.TStart.Location = New System.Drawing.Point(154, 87)
        Me.TStart.MaxLength = 10
        Me.TStart.Name = "TStart"
        Me.TStart.Size = New System.Drawing.Size(88, 23)
        Me.TStart.TabIndex = 0
        Me.TStart.Text = "2013/11/01"
        '
        'TEnd
        '
        Me.TEnd.Font = New System.Drawing.Font("ＭＳ ゴシック", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.TEnd.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.TEnd.Location = New System.Drawing.Point(335, 87)
        Me.TEnd.MaxLength = 10
        Me.TEnd.Name = "TEnd"
        Me.TEnd.Size = New System.Drawing.Size(88, 23)
        Me.TEnd.TabIndex = 1
        Me.TEnd.Text = "2013/11/01"
        '
        'Tcode
        '
        Me.Tcode.Font = New System.Drawing.Font("ＭＳ ゴシック", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Tcode.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.Tcode.Location = New System.Drawing.Point(155, 36)
        Me.Tcode.MaxLength = 1
        Me.Tcode.Name = "Tcode"
        Me.Tcode.Size = New System.Drawing.Size(17, 23)
        Me.Tcode.TabIndex = 2
        Me.Tcode.Text = "1"
        Me.Tcode.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'AddButton
        '
        Me.AddButton.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.AddButton.Font = New System.Drawing.Font("ＭＳ ゴシック", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.AddButton.Location = New System.Drawing.Point(514, 165)
        Me.AddButton.Name = "AddButton"
        Me.AddButton.Size = New System.Drawing.Size(114, 63)
        Me.AddButton.TabIndex = 5
        Me.AddButton.Text = "追 加"
        Me.AddButton.UseVisualStyleBackColor = False
        '
        'UpdButton
        '
        Me.UpdButton.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.UpdButton.Font = New System.Drawing.Font("ＭＳ ゴシック", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.UpdButton.Location = New System.Drawing.Point(514, 234)
        Me.UpdButton.Name = "UpdButton"
        Me.UpdButton.Size = New System.Drawing.Size(114, 63)
        Me.UpdButton.TabIndex = 6
        Me.UpdButton.Text = "変 更"
        Me.UpdButton.UseVisualStyleBackColor = False
        '
        'DelButton
        '
        Me.DelButton.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.DelButton.Font = New System.Drawing.Font("ＭＳ ゴシック", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.DelButton.Location = New System.Drawing.Point(514, 303)
        Me.DelButton.Name = "DelButton"
        Me.DelButton.Size = New System.Drawing.Size(114, 63)
        Me.DelButton.TabIndex = 7
        Me.DelButton.Text = "削 除"
        Me.DelButton.UseVisualStyleBackColor = False
        '
        'EndButton
        '
        Me.EndButton.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.EndButton.Font = New System.Drawing.Font("ＭＳ ゴシック", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.EndButton.Location = New System.Drawing.Point(514, 372)
        Me.EndButton.Name = "EndButton"
        Me.EndButton.Size = New System.Drawing.Size(114, 63)
        Me.EndButton.TabIndex = 8
        Me.EndButton.Text = "戻 る"
        Me.EndButton.UseVisualStyleBackColor = False
        '
        'ClsButton
        '
        Me.ClsButton.BackColor = System.Drawing.Color.White
        Me.ClsButton.Font = New System.Drawing.Font("ＭＳ ゴシック", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ClsButton.Location = New System.Drawing.Point(511, 82)
        Me.ClsButton.Name = "ClsButton"
        Me.ClsButton.Size = New System.Drawing.Size(114, 48)
        Me.ClsButton.TabIndex = 9
        Me.ClsButton.Text = "クリア"
        Me.ClsButton.UseVisualStyleBackColor = False
        '
        'meidat
        '
        Me.meidat.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.meidat.Location = New System.Drawing.Point(47, 166)
        Me.meidat.Name = "meidat"
        Me.meidat.RowTemplate.Height = 21
        Me.meidat.Size = New System.Drawing.Size(440, 269)
        Me.meidat.TabIndex = 10
        '
        'hpbutton
        '
        Me.hpbutton.BackColor = System.Drawing.Color.Aqua
        Me.hpbutton.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.hpbutton.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.hpbutton.Font = New System.Drawing.Font("ＭＳ ゴシック", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.hpbutton.ForeColor = System.Drawing.Color.Blue
        Me.hpbutton.Location = New System.Drawing.Point(515, 16)
        Me.hpbutton.Name = "hpbutton"
        Me.hpbutton.Size = New System.Drawing.Size(111, 22)
        Me.hpbutton.TabIndex = 11
        Me.hpbutton.Text = "FormS01"
        Me.hpbutton.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Labe0
        '
        Me.Labe0.Font = New System.Drawing.Font("ＭＳ ゴシック", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Labe0.Location = New System.Drawing.Point(44, 35)
        Me.Labe0.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Labe0.Name = "Labe0"
        Me.Labe0.Size = New System.Drawing.Size(83, 21)
        Me.Labe0.TabIndex = 12
        Me.Labe0.Text = "登録No"
        Me.Labe0.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Labe1
        '
        Me.Labe1.Font = New System.Drawing.Font("ＭＳ ゴシック", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Labe1.Location = New System.Drawing.Point(192, 36)
        Me.Labe1.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Labe1.Name = "Labe1"
        Me.Labe1.Size = New System.Drawing.Size(120, 20)
        Me.Labe1.TabIndex = 13
        Me.Labe1.Text = "和暦名(元号)"
        Me.Labe1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Labe2
        '
        Me.Labe2.Font = New System.Drawing.Font("ＭＳ ゴシック", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Labe2.Location = New System.Drawing.Point(44, 85)
        Me.Labe2.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Labe2.Name = "Labe2"
        Me.Labe2.Size = New System.Drawing.Size(83, 27)
        Me.Labe2.TabIndex = 14
        Me.Labe2.Text = "施行範囲"
        Me.Labe2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Labe3
        '
        Me.Labe3.Font = New System.Drawing.Font("ＭＳ ゴシック", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Labe3.Location = New System.Drawing.Point(270, 83)
        Me.Labe3.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Labe3.Name = "Labe3"
        Me.Labe3.Size = New System.Drawing.Size(42, 27)
        Me.Labe3.TabIndex = 15
        Me.Labe3.Text = "～"
        Me.Labe3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'TWago
        '
        Me.TWago.Font = New System.Drawing.Font("ＭＳ ゴシック", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.TWago.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.TWago.Location = New System.Drawing.Point(335, 33)
        Me.TWago.MaxLength = 10
        Me.TWago.Name = "TWago"
        Me.TWago.Size = New System.Drawing.Size(88, 23)
        Me.TWago.TabIndex = 16
        Me.TWago.Text = "1234567890"
        '
        'TSei
        '
        Me.TSei.Font = New System.Drawing.Font("ＭＳ ゴシック", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.TSei.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.TSei.Location = New System.Drawing.Point(381, 126)
        Me.TSei.MaxLength = 4
        Me.TSei.Name = "TSei"
        Me.TSei.ReadOnly = True
        Me.TSei.Size = New System.Drawing.Size(42, 23)
        Me.TSei.TabIndex = 17
        Me.TSei.Text = "1234"
        '
        'Labe4
        '
        Me.Labe4.Font = New System.Drawing.Font("ＭＳ ゴシック", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Labe4.Location = New System.Drawing.Point(257, 127)
        Me.Labe4.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Labe4.Name = "Labe4"
        Me.Labe4.Size = New System.Drawing.Size(55, 20)
        Me.Labe4.TabIndex = 18
        Me.Labe4.Text = "西暦"
        Me.Labe4.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'ManuButton
        '
        Me.ManuButton.BackColor = System.Drawing.Color.LightCoral
        Me.ManuButton.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ManuButton.Location = New System.Drawing.Point(513, 39)
        Me.ManuButton.Name = "ManuButton"
        Me.ManuButton.Size = New System.Drawing.Size(113, 27)
        Me.ManuButton.TabIndex = 143
        Me.ManuButton.Text = "HELP"
        Me.ManuButton.UseVisualStyleBackColor = False
        '
        'Forms01
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(673, 507)
        Me.Controls.Add(Me.ManuButton)
        Me.Controls.Add(Me.Labe4)
        Me.Controls.Add(Me.TSei)
        Me.Controls.Add(Me.TWago)
        Me.Controls.Add(Me.Labe3)
        Me.Controls.Add(Me.Labe2)
        Me.Controls.Add(Me.Labe1)
        Me.Controls.Add(Me.Labe0)
        Me.Controls.Add(Me.hpbutton)
        Me.Controls.Add(Me.meidat)
        Me.Controls.Add(Me.ClsButton)
        Me.Controls.Add(Me.EndButton)
        Me.Controls.Add(Me.DelButton)
        Me.Controls.Add(Me.UpdButton)
        Me.Controls.Add(Me.AddButton)
        Me.Controls.Add(Me.Tcode)
        Me.Controls.Add(Me.TEnd)
        Me.Controls.Add(Me.TStart)
        Me.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.MinimizeBox = False
        Me.Name = "Forms01"
        Me.Text = "和暦保守"
        CType(Me.meidat, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents TStart As System.Windows.Forms.TextBox
    Friend WithEvents TEnd As System.Windows.Forms.TextBox
    Friend WithEvents Tcode As System.Windows.Forms.TextBox
    Friend WithEvents AddButton As System.Windows.Forms.Button
    Friend WithEvents UpdButton As System.Windows.Forms.Button
    Friend WithEvents DelButton As System.Windows.Forms.Button
    Friend WithEvents EndButton As System.Windows.Forms.Button
    Friend WithEvents ClsButton As System.Windows.Forms.Button
    Friend WithEvents meidat As System.Windows.Forms.DataGridView
    Friend WithEvents hpbutton As System.Windows.Forms.Label
    Friend WithEvents Labe0 As System.Windows.Forms.Label
    Friend WithEvents Labe1 As System.Windows.Forms.Label
    Friend WithEvents Labe2 As System.Windows.Forms.Label
    Friend WithEvents Labe3 As System.Windows.Forms.Label
    Friend WithEvents TWago As System.Windows.Forms.TextBox
    Friend WithEvents TSei As System.Windows.Forms.TextBox
    Friend WithEvents Labe4 As System.Windows.Forms.Label
    Friend WithEvents ManuButton As System.Windows.Forms.Button
End Class
