''' <summary>
''' ライセンスキー入力。呼出し側は OGATA_KEY を 0 にしてから開き、閉じた後に読む。
''' 1 = 終了、999 = ライセンス登録済み（ここで Reg_Writ に保存する）、それ以外 = 試用のまま。
''' </summary>
Public Class FormKey
    Inherits System.Windows.Forms.Form

    Friend WithEvents TKey As New TextBox
    Friend WithEvents OKButton As New Button
    Friend WithEvents TrialButton As New Button
    Friend WithEvents EndButton As New Button
    Private LBL1 As New Label

    Public Sub New()
        Dim Fnt As New System.Drawing.Font("ＭＳ ゴシック", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        With LBL1
            .Font = Fnt
            .Location = New System.Drawing.Point(20, 20)
            .Size = New System.Drawing.Size(400, 24)
            .Text = "ライセンスキーを入力して下さい。"
        End With
        With TKey
            .Font = Fnt
            .Location = New System.Drawing.Point(20, 50)
            .Size = New System.Drawing.Size(400, 23)
            ' Entry is limited to 30 characters and the IME cannot be turned on, so the key is
            ' typed as plain keyboard input.
            .MaxLength = 30
            .ImeMode = System.Windows.Forms.ImeMode.Disable
        End With
        Dim I As Integer = 0
        ' The three buttons sit in one row 140 pixels apart, with left edges at 20, 160 and 300;
        ' each is 120 wide, so the last ends at 420 inside the 440-wide client area.
        For Each B As Button In New Button() {OKButton, TrialButton, EndButton}
            B.Font = Fnt
            B.Location = New System.Drawing.Point(20 + I * 140, 90)
            B.Size = New System.Drawing.Size(120, 40)
            I = I + 1
        Next
        OKButton.Text = "登 録"
        TrialButton.Text = "試 用"
        EndButton.Text = "終 了"
        Me.ClientSize = New System.Drawing.Size(440, 150)
        Me.FormBorderStyle = FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.StartPosition = FormStartPosition.CenterParent
        Me.Text = "ライセンスキー入力"
        Me.Controls.AddRange(New Control() {LBL1, TKey, OKButton, TrialButton, EndButton})
    End Sub

    Private Sub OKButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles OKButton.Click
        ' Surrounding spaces are ignored. On a mismatch the dialog stays open and OGATA_KEY is
        ' left unchanged.
        If Trim(TKey.Text) <> GLicense Then
            MsgBox("ライセンスキーが違います。" & vbLf & "確認して下さい。", MsgBoxStyle.Exclamation, "メッセージ")
            TKey.Focus()
            Exit Sub
        End If
        ' The trimmed key, not the raw text, is kept. Both limit values are set to -1 here and the
        ' same -1 values are passed to Reg_Writ, so the saved values match the ones in memory.
        OGATA_KEYSTR = Trim(TKey.Text)
        OGATA_KEY = 999
        OGATAMAXHIMOKU = -1
        OGATAMAXMEISA = -1
        Call Reg_Writ(OGATA_KEYSTR, -1, -1)
        Me.Close()
    End Sub

    Private Sub TrialButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles TrialButton.Click
        ' Trial leaves OGATA_KEY untouched. Closing with the title-bar button has the same effect,
        ' since nothing in this class sets it on close.
        Me.Close()
    End Sub

    Private Sub EndButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles EndButton.Click
        OGATA_KEY = 1
        Me.Close()
    End Sub
End Class
