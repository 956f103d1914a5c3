<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Forms02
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
        Me.hpbutton = New System.Windows.Forms.Label
        Me.EndButton = New System.Windows.Forms.Button
        Me.Del_Chk = New System.Windows.Forms.CheckBox
        Me.TrName = New System.Windows.Forms.TextBox
        Me.LBL1 = New System.Windows.Forms.Label
        Me.OKButton = New System.Windows.Forms.Button
        Me.LBACT = New System.Windows.Forms.Label
        Me.ManuButton = New System.Windows.Forms.Button
        Me.SuspendLayout()
        'hpbutton
        Me.hpbutton.BackColor = System.Drawing.Color.Aqua
        Me.hpbutton.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.hpbutton.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.hpbutton.Font = New System.Drawing.Font("ＭＳ ゴシック", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.hpbutton.ForeColor = System.Drawing.Color.Blue
        Me.hpbutton.Location = New System.Drawing.Point(600, 9)
        Me.hpbutton.Name = "hpbutton"
        Me.hpbutton.Size = New System.Drawing.Size(111, 22)
        Me.hpbutton.TabIndex = 22
        Me.hpbutton.Text = "Forms02"
        Me.hpbutton.TextAlign = System.Drawing.ContentAlignment.TopCenter
        'EndButton
        Me.EndButton.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.EndButton.Font = New System.Drawing.Font("ＭＳ ゴシック", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.EndButton.Location = New System.Drawing.Point(547, 165)
        Me.EndButton.Name = "EndButton"
        Me.EndButton.Size = New System.Drawing.Size(182, 84)
        Me.EndButton.TabIndex = 26
        Me.EndButton.Text = "戻 る"
        Me.EndButton.UseVisualStyleBackColor = False
        'Del_Chk
        Me.Del_Chk.Font = New System.Drawing.Font("ＭＳ ゴシック", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Del_Chk.Location = New System.Drawing.Point(600, 66)
        Me.Del_Chk.Name = "Del_Chk"
        Me.Del_Chk.Size = New System.Drawing.Size(92, 29)
        Me.Del_Chk.TabIndex = 27
        Me.Del_Chk.Text = "削　除"
        Me.Del_Chk.UseVisualStyleBackColor = True
        'TrName
        Me.TrName.Font = New System.Drawing.Font("ＭＳ ゴシック", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.TrName.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.TrName.Location = New System.Drawing.Point(168, 72)
        Me.TrName.MaxLength = 40
        Me.TrName.Name = "TrName"
        Me.TrName.Size = New System.Drawing.Size(334, 23)
        Me.TrName.TabIndex = 82
        Me.TrName.Text = "1234567890123456789012345678901234567890"
        'LBL1
        Me.LBL1.Font = New System.Drawing.Font("ＭＳ ゴシック", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.LBL1.Location = New System.Drawing.Point(38, 68)
        Me.LBL1.Name = "LBL1"
        Me.LBL1.Size = New System.Drawing.Size(104, 27)
        Me.LBL1.TabIndex = 78
        Me.LBL1.Text = "自治会名称"
        Me.LBL1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        'OKButton
        Me.OKButton.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.OKButton.Font = New System.Drawing.Font("ＭＳ ゴシック", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.OKButton.Location = New System.Drawing.Point(320, 165)
        Me.OKButton.Name = "OKButton"
        Me.OKButton.Size = New System.Drawing.Size(182, 84)
        Me.OKButton.TabIndex = 95
        Me.OKButton.Text = "更 新"
        Me.OKButton.UseVisualStyleBackColor = False
        'LBACT
        Me.LBACT.BackColor = System.Drawing.Color.MediumSpringGreen
        Me.LBACT.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.LBACT.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.LBACT.Font = New System.Drawing.Font("ＭＳ ゴシック", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.LBACT.ForeColor = System.Drawing.Color.Blue
        Me.LBACT.Location = New System.Drawing.Point(381, 10)
        Me.LBACT.Name = "LBACT"
        Me.LBACT.Size = New System.Drawing.Size(90, 22)
        Me.LBACT.TabIndex = 100
        Me.LBACT.Text = "更 新"
        Me.LBACT.TextAlign = System.Drawing.ContentAlignment.TopCenter
        'ManuButton
        Me.ManuButton.BackColor = System.Drawing.Color.LightCoral
        Me.ManuButton.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ManuButton.Location = New System.Drawing.Point(480, 6)
        Me.ManuButton.Name = "ManuButton"
        Me.ManuButton.Size = New System.Drawing.Size(113, 27)
        Me.ManuButton.TabIndex = 140
        Me.ManuButton.Text = "HELP"
        Me.ManuButton.UseVisualStyleBackColor = False
        'Forms02
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(776, 302)
        Me.Controls.Add(Me.ManuButton)
        Me.Controls.Add(Me.LBACT)
        Me.Controls.Add(Me.OKButton)
        Me.Controls.Add(Me.TrName)
        Me.Controls.Add(Me.LBL1)
        Me.Controls.Add(Me.Del_Chk)
        Me.Controls.Add(Me.EndButton)
        Me.Controls.Add(Me.hpbutton)
        Me.MinimizeBox = False
        Me.Name = "Forms02"
        Me.Text = "自治会名称 保守"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents hpbutton As System.Windows.Forms.Label
    Friend WithEvents EndButton As System.Windows.Forms.Button
    Friend WithEvents Del_Chk As System.Windows.Forms.CheckBox
    Friend WithEvents TrName As System.Windows.Forms.TextBox
    Friend WithEvents LBL1 As System.Windows.Forms.Label
    Friend WithEvents OKButton As System.Windows.Forms.Button
    Friend WithEvents LBACT As System.Windows.Forms.Label
    Friend WithEvents ManuButton As System.Windows.Forms.Button
End Class
