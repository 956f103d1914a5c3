''' <summary>
''' 起動画面。Formmenu_Load が作成・表示・破棄する。Load で InitApplication を呼び、
''' フォルダ、両データベースとテーブルを作成する。失敗したときは続行できないので終了する。
''' </summary>
Public Class Initform
    Inherits System.Windows.Forms.Form

    Private LBTitle As New Label
    Private LBVer As New Label

    Public Sub New()
        ' The version text is read from the executing assembly's own metadata, so it changes with
        ' the build's assembly version and needs no edit here.
        Dim vs As System.Version = System.Reflection.Assembly.GetExecutingAssembly.GetName.Version
        With LBTitle
            .Font = New System.Drawing.Font("ＭＳ ゴシック", 20.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
            .Location = New System.Drawing.Point(20, 30)
            .Size = New System.Drawing.Size(360, 40)
            .Text = "自治会会計"
            .TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        End With
        With LBVer
            .Font = New System.Drawing.Font("ＭＳ ゴシック", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
            .Location = New System.Drawing.Point(20, 80)
            .Size = New System.Drawing.Size(360, 24)
            .Text = "Ver " & vs.ToString
            .TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        End With
        Me.ClientSize = New System.Drawing.Size(400, 130)
        Me.FormBorderStyle = FormBorderStyle.None
        Me.StartPosition = FormStartPosition.CenterScreen
        Me.Controls.Add(LBTitle)
        Me.Controls.Add(LBVer)
    End Sub

    Private Sub Initform_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Any non-zero result from InitApplication means setup failed, and End then stops the
        ' whole process at once without raising the other forms' closing events, so no later code
        ' runs against databases that are missing.
        If InitApplication() <> 0 Then
            MsgBox("データベースを準備できません。" & vbLf & "処理を終了します。", MsgBoxStyle.Critical, "エラー")
            End
        End If
    End Sub
End Class
