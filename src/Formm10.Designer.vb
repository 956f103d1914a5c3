<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Formm10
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
        Me.EndButton = New System.Windows.Forms.Button()
        Me.ManuButton = New System.Windows.Forms.Button()
        Me.hpbutton = New System.Windows.Forms.Label()
        Me.PanelFrame = New System.Windows.Forms.Panel()
        Me.OKButton = New System.Windows.Forms.Button()
        Me.Tednendo = New System.Windows.Forms.TextBox()
        Me.TStnendo = New System.Windows.Forms.TextBox()
        Me.LBL1 = New System.Windows.Forms.Label()
        Me.LBL0 = New System.Windows.Forms.Label()
        Me.LBNen1 = New System.Windows.Forms.Label()
        Me.TNendo = New System.Windows.Forms.TextBox()
        Me.LBNEN = New System.Windows.Forms.Label()
        Me.ClsButton = New System.Windows.Forms.Button()
        Me.NewButton = New System.Windows.Forms.Button()
        Me.LBACT = New System.Windows.Forms.Label()
        Me.Del_Chk = New System.Windows.Forms.CheckBox()
        Me.meidat = New System.Windows.Forms.DataGridView()
        Me.PanelFrame.SuspendLayout()
        CType(Me.meidat, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'EndButton
        '
        Me.EndButton.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.EndButton.Font = New System.Drawing.Font("ＭＳ ゴシック", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.EndButton.Location = New System.Drawing.Point(405, 329)
        Me.EndButton.Name = "EndButton"
        Me.EndButton.Size = New System.Drawing.Size(132, 70)
        Me.EndButton.TabIndex = 154
        Me.EndButton.Text = "戻 る"
        Me.EndButton.UseVisualStyleBackColor = False
        '
        'ManuButton
        '
        Me.ManuButton.BackColor = System.Drawing.Color.LightCoral
        Me.ManuButton.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ManuButton.Location = New System.Drawing.Point(424, 38)
        Me.ManuButton.Name = "ManuButton"
        Me.ManuButton.Size = New System.Drawing.Size(113, 27)
        Me.ManuButton.TabIndex = 157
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
        Me.hpbutton.Location = New System.Drawing.Point(424, 14)
        Me.hpbutton.Name = "hpbutton"
        Me.hpbutton.Size = New System.Drawing.Size(111, 22)
        Me.hpbutton.TabIndex = 156
        Me.hpbutton.Text = "FORMM10"
        Me.hpbutton.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'PanelFrame
        '
        Me.PanelFrame.BackColor = System.Drawing.Color.AntiqueWhite
        Me.PanelFrame.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PanelFrame.Controls.Add(Me.OKButton)
        Me.PanelFrame.Controls.Add(Me.Tednendo)
        Me.PanelFrame.Controls.Add(Me.TStnendo)
        Me.PanelFrame.Controls.Add(Me.LBL1)
        Me.PanelFrame.Controls.Add(Me.LBL0)
        Me.PanelFrame.Controls.Add(Me.LBNen1)
        Me.PanelFrame.Controls.Add(Me.TNendo)
        Me.PanelFrame.Controls.Add(Me.LBNEN)
        Me.PanelFrame.Controls.Add(Me.ClsButton)
        Me.PanelFrame.Location = New System.Drawing.Point(129, 62)
        Me.PanelFrame.Name = "PanelFrame"
        Me.PanelFrame.Size = New System.Drawing.Size(414, 241)
        Me.PanelFrame.TabIndex = 158
        '
        'OKButton
        '
        Me.OKButton.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.OKButton.Font = New System.Drawing.Font("ＭＳ ゴシック", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.OKButton.Location = New System.Drawing.Point(76, 126)
        Me.OKButton.Name = "OKButton"
        Me.OKButton.Size = New System.Drawing.Size(132, 70)
        Me.OKButton.TabIndex = 158
        Me.OKButton.Text = "登 録"
        Me.OKButton.UseVisualStyleBackColor = False
        '
        'Tednendo
        '
        Me.Tednendo.BackColor = System.Drawing.Color.White
        Me.Tednendo.Font = New System.Drawing.Font("ＭＳ ゴシック", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Tednendo.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.Tednendo.Location = New System.Drawing.Point(275, 69)
        Me.Tednendo.MaxLength = 10
        Me.Tednendo.Name = "Tednendo"
        Me.Tednendo.Size = New System.Drawing.Size(86, 23)
        Me.Tednendo.TabIndex = 157
        Me.Tednendo.Text = "2014/04/01"
        '
        'TStnendo
        '
        Me.TStnendo.BackColor = System.Drawing.Color.White
        Me.TStnendo.Font = New System.Drawing.Font("ＭＳ ゴシック", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.TStnendo.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.TStnendo.Location = New System.Drawing.Point(125, 69)
        Me.TStnendo.MaxLength = 10
        Me.TStnendo.Name = "TStnendo"
        Me.TStnendo.Size = New System.Drawing.Size(86, 23)
        Me.TStnendo.TabIndex = 156
        Me.TStnendo.Text = "2014/04/01"
        '
        'LBL1
        '
        Me.LBL1.Font = New System.Drawing.Font("ＭＳ ゴシック", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.LBL1.Location = New System.Drawing.Point(230, 69)
        Me.LBL1.Name = "LBL1"
        Me.LBL1.Size = New System.Drawing.Size(34, 27)
        Me.LBL1.TabIndex = 155
        Me.LBL1.Text = "～"
        Me.LBL1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'LBL0
        '
        Me.LBL0.Font = New System.Drawing.Font("ＭＳ ゴシック", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.LBL0.Location = New System.Drawing.Point(36, 69)
        Me.LBL0.Name = "LBL0"
        Me.LBL0.Size = New System.Drawing.Size(76, 27)
        Me.LBL0.TabIndex = 154
        Me.LBL0.Text = "日付範囲"
        Me.LBL0.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'LBNen1
        '
        Me.LBNen1.Font = New System.Drawing.Font("ＭＳ ゴシック", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.LBNen1.Location = New System.Drawing.Point(172, 20)
        Me.LBNen1.Name = "LBNen1"
        Me.LBNen1.Size = New System.Drawing.Size(28, 27)
        Me.LBNen1.TabIndex = 152
        Me.LBNen1.Text = "年"
        Me.LBNen1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TNendo
        '
        Me.TNendo.BackColor = System.Drawing.Color.White
        Me.TNendo.Font = New System.Drawing.Font("ＭＳ ゴシック", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.TNendo.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.TNendo.Location = New System.Drawing.Point(125, 20)
        Me.TNendo.MaxLength = 4
        Me.TNendo.Name = "TNendo"
        Me.TNendo.Size = New System.Drawing.Size(41, 23)
        Me.TNendo.TabIndex = 151
        Me.TNendo.Text = "1234"
        '
        'LBNEN
        '
        Me.LBNEN.Font = New System.Drawing.Font("ＭＳ ゴシック", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.LBNEN.Location = New System.Drawing.Point(36, 18)
        Me.LBNEN.Name = "LBNEN"
        Me.LBNEN.Size = New System.Drawing.Size(76, 27)
        Me.LBNEN.TabIndex = 150
        Me.LBNEN.Text = "対象年度"
        Me.LBNEN.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'ClsButton
        '
        Me.ClsButton.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.ClsButton.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ClsButton.Location = New System.Drawing.Point(229, 124)
        Me.ClsButton.Name = "ClsButton"
        Me.ClsButton.Size = New System.Drawing.Size(132, 72)
        Me.ClsButton.TabIndex = 44
        Me.ClsButton.Text = "閉じる"
        Me.ClsButton.UseVisualStyleBackColor = False
        '
        'NewButton
        '
        Me.NewButton.BackColor = System.Drawing.Color.Aqua
        Me.NewButton.Font = New System.Drawing.Font("ＭＳ ゴシック", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.NewButton.Location = New System.Drawing.Point(44, 15)
        Me.NewButton.Name = "NewButton"
        Me.NewButton.Size = New System.Drawing.Size(132, 28)
        Me.NewButton.TabIndex = 162
        Me.NewButton.Text = "新 規"
        Me.NewButton.UseVisualStyleBackColor = False
        '
        'LBACT
        '
        Me.LBACT.BackColor = System.Drawing.Color.MediumSpringGreen
        Me.LBACT.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.LBACT.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.LBACT.Font = New System.Drawing.Font("ＭＳ ゴシック", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.LBACT.ForeColor = System.Drawing.Color.Blue
        Me.LBACT.Location = New System.Drawing.Point(293, 15)
        Me.LBACT.Name = "LBACT"
        Me.LBACT.Size = New System.Drawing.Size(90, 22)
        Me.LBACT.TabIndex = 161
        Me.LBACT.Text = "登 録"
        Me.LBACT.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Del_Chk
        '
        Me.Del_Chk.Font = New System.Drawing.Font("ＭＳ ゴシック", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Del_Chk.Location = New System.Drawing.Point(44, 351)
        Me.Del_Chk.Name = "Del_Chk"
        Me.Del_Chk.Size = New System.Drawing.Size(92, 29)
        Me.Del_Chk.TabIndex = 160
        Me.Del_Chk.Text = "削　除"
        Me.Del_Chk.UseVisualStyleBackColor = True
        '
        'meidat
        '
        Me.meidat.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.meidat.Location = New System.Drawing.Point(44, 75)
        Me.meidat.Name = "meidat"
        Me.meidat.RowTemplate.Height = 21
        Me.meidat.Size = New System.Drawing.Size(491, 251)
        Me.meidat.TabIndex = 159
        '
        'Formm10
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(587, 431)
        Me.Controls.Add(Me.NewButton)
        Me.Controls.Add(Me.LBACT)
        Me.Controls.Add(Me.PanelFrame)
        Me.Controls.Add(Me.ManuButton)
        Me.Controls.Add(Me.hpbutton)
        Me.Controls.Add(Me.EndButton)
        Me.Controls.Add(Me.Del_Chk)
        Me.Controls.Add(Me.meidat)
        Me.MinimizeBox = False
        Me.Name = "Formm10"
        Me.Text = "対象年度保守"
        Me.PanelFrame.ResumeLayout(False)
        Me.PanelFrame.PerformLayout()
        CType(Me.meidat, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents EndButton As System.Windows.Forms.Button
    Friend WithEvents ManuButton As System.Windows.Forms.Button
    Friend WithEvents hpbutton As System.Windows.Forms.Label
    Friend WithEvents PanelFrame As System.Windows.Forms.Panel
    Friend WithEvents Tednendo As System.Windows.Forms.TextBox
    Friend WithEvents TStnendo As System.Windows.Forms.TextBox
    Friend WithEvents LBL1 As System.Windows.Forms.Label
    Friend WithEvents LBL0 As System.Windows.Forms.Label
    Friend WithEvents LBNen1 As System.Windows.Forms.Label
    Friend WithEvents TNendo As System.Windows.Forms.TextBox
    Friend WithEvents LBNEN As System.Windows.Forms.Label
    Friend WithEvents ClsButton As System.Windows.Forms.Button
    Friend WithEvents OKButton As System.Windows.Forms.Button
    Friend WithEvents NewButton As System.Windows.Forms.Button
    Friend WithEvents LBACT As System.Windows.Forms.Label
    Friend WithEvents Del_Chk As System.Windows.Forms.CheckBox
    Friend WithEvents meidat As System.Windows.Forms.DataGridView
End Class
