Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Imports CrystalDecisions.Windows.Forms
'==============================================================================
'　　　帳票表示：印刷テーブル（自治会一時.mdb）を rpt ファイルでプレビューする
'==============================================================================
Module Report
    ''' <summary>
    ''' G_PATH & reportDirectry & RptName を読み込み、一時データベースの TblName を当てて、
    ''' 倍率 Zoom(%) のプレビュー画面に表示する。0=OK、それ以外=エラー（メッセージ表示）。
    ''' </summary>
    Public Function Report_Out(ByVal RptName As String, ByVal Zoom As Integer, ByVal TblName As String) As Integer
        Dim MDBCN As FormSrv.MDBDB_F
        Try
            Call FormSrv.Access_JetSET(MDBCN)
            Dim Doc As New ReportDocument
            ' The three parts are joined as given, with no separator inserted between them.
            Doc.Load(G_PATH & reportDirectry & RptName)
            Dim LogOn As New TableLogOnInfo
            ' For an Access source the log-on ServerName holds the database file path, so the
            ' report's table reads from the temporary database instead of the location saved in
            ' the .rpt.
            LogOn.ConnectionInfo.ServerName = Trim(MDBCN.DBPATH) & "\" & Trim(MDBCN.WKMSourceName)
            ' Only the named table is redirected, and a name that is not in the report makes this
            ' call fail into the Catch.
            Doc.Database.Tables(TblName).ApplyLogOnInfo(LogOn)
            Using Preview As New Form, Viewer As New CrystalReportViewer
                Viewer.Dock = DockStyle.Fill
                Viewer.ReportSource = Doc
                Viewer.Zoom(Zoom)
                ' Mid drops the first character for the title, so a name passed as "\X.rpt" shows
                ' as "X.rpt".
                Preview.Text = Mid(RptName, 2)
                Preview.Size = New Size(1000, 700)
                Preview.StartPosition = FormStartPosition.CenterScreen
                Preview.Controls.Add(Viewer)
                Preview.ShowDialog()
            End Using
            Return 0
        Catch ex As Exception
            MsgBox(ex.Message & vbLf & "[" & RptName & "] を表示できません。", MsgBoxStyle.Exclamation, "メッセージ")
            Return 1
        End Try
    End Function
End Module
