Imports System.IO
''' <summary>
''' データ保存：自治会管理.mdb を選んだフォルダへ複写し、保存先を BackUPFolder（登録番号 0）に記憶する。
''' </summary>
Public Class LBASBackUP
    Inherits System.Windows.Forms.Form

    Friend WithEvents TMoto As New TextBox
    Friend WithEvents TSaki As New TextBox
    Friend WithEvents RefButton As New Button
    Friend WithEvents OKButton As New Button
    Friend WithEvents EndButton As New Button
    Private LBL1 As New Label
    Private LBL2 As New Label
    ''' <summary>
    ''' This holds the backup record for the form. Load fills 元フォルダ and MHDB from the current
    ''' connection settings and 先フォルダ from the stored record, and OKButton_Click writes the record
    ''' back.
    ''' </summary>
    Private L_DA As LBasType.DBBackUP_F

    Public Sub New()
        Dim Fnt As New System.Drawing.Font("ＭＳ ゴシック", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Dim I As Integer = 0
        ' The label, box, label and box are stacked 30 pixels apart starting at y=15 (15, 45, 75,
        ' 105), each 560 wide. TSaki is then narrowed to 460 so RefButton fits beside it at x=490.
        For Each C As Control In New Control() {LBL1, TMoto, LBL2, TSaki}
            C.Font = Fnt
            C.Location = New System.Drawing.Point(20, 15 + I * 30)
            C.Size = New System.Drawing.Size(560, 23)
            I = I + 1
        Next
        LBL1.Text = "データベース"
        LBL2.Text = "保存先フォルダ"
        TMoto.ReadOnly = True
        TSaki.Size = New System.Drawing.Size(460, 23)
        For Each B As Button In New Button() {RefButton, OKButton, EndButton}
            B.Font = Fnt
            B.Size = New System.Drawing.Size(100, 40)
        Next
        RefButton.Location = New System.Drawing.Point(490, 100)
        RefButton.Size = New System.Drawing.Size(90, 28)
        RefButton.Text = "参 照"
        OKButton.Location = New System.Drawing.Point(360, 145)
        OKButton.Text = "保 存"
        EndButton.Location = New System.Drawing.Point(480, 145)
        EndButton.Text = "戻 る"
        Me.ClientSize = New System.Drawing.Size(600, 200)
        Me.FormBorderStyle = FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.StartPosition = FormStartPosition.CenterParent
        Me.Text = "データ保存"
        Me.Controls.AddRange(New Control() {LBL1, TMoto, LBL2, TSaki, RefButton, OKButton, EndButton})
    End Sub

    Private Sub LBASBackUP_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim MDBCN As FormSrv.MDBDB_F
        Call FormSrv.Access_JetSET(MDBCN)
        ' The record is cleared before the read and again when DBBackUP_Ginput returns anything
        ' but 0, so a failed read leaves no partial values behind and the destination box starts
        ' empty.
        Call DBBackUP_Clear(L_DA)
        If DBBackUP_Ginput(L_DA) <> 0 Then
            Call DBBackUP_Clear(L_DA)
        End If
        ' The source is set after the stored record is read, so it always follows the current
        ' connection settings and never the saved record.
        L_DA.元フォルダ = Trim(MDBCN.DBPATH)
        L_DA.MHDB = Trim(MDBCN.MSourceName)
        TMoto.Text = L_DA.元フォルダ & "\" & L_DA.MHDB
        TSaki.Text = Trim(L_DA.先フォルダ)
    End Sub

    Private Sub RefButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles RefButton.Click
        Using Dlg As New FolderBrowserDialog
            Dlg.SelectedPath = Trim(TSaki.Text)
            If Dlg.ShowDialog(Me) = DialogResult.OK Then
                TSaki.Text = Dlg.SelectedPath
            End If
        End Using
    End Sub

    Private Sub OKButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles OKButton.Click
        Dim Saki As String = Trim(TSaki.Text)
        ' A typed path is accepted as well as one from the dialog, so both an empty entry and a
        ' folder that does not exist are refused here, before any copy starts.
        If Len(Saki) = 0 OrElse Directory.Exists(Saki) = False Then
            MsgBox("保存先フォルダを確認して下さい。", MsgBoxStyle.Exclamation, "メッセージ")
            TSaki.Focus()
            Exit Sub
        End If
        Try
            ' The True argument overwrites a file of the same name, so saving again to one folder
            ' replaces the earlier copy.
            File.Copy(TMoto.Text, Path.Combine(Saki, L_DA.MHDB), True)
        Catch ex As Exception
            MsgBox(ex.Message & vbLf & "保存できませんでした。", MsgBoxStyle.Exclamation, "メッセージ")
            Exit Sub
        End Try
        ' The existence check reads into DA, a separate variable, so L_DA keeps the new 先フォルダ. A
        ' result of 0 updates the stored record and any other value inserts a new one.
        Dim DA As LBasType.DBBackUP_F = L_DA
        L_DA.先フォルダ = Saki
        If DBBackUP_Ginput(DA) = 0 Then
            Call DBBackUP_GUPD(L_DA)
        Else
            Call DBBackUP_GINS(L_DA)
        End If
        MsgBox("[" & Saki & "] に保存しました。", MsgBoxStyle.Information, "メッセージ")
    End Sub

    Private Sub EndButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles EndButton.Click
        Me.Close()
    End Sub
End Class
