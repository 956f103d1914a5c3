' Creates, drops, counts and numbers rows in the program's OleDb database tables, one function per
' table and task. Each *X_Open function takes a table name, or its own default when the name is
' blank. It asks Table_JChk about the table. On a nonzero answer it returns 0 and drops the table
' only when act is nonzero. Otherwise it sends CREATE TABLE and then index statements through
' OLEexSQL, and each step runs only while the previous result is 0. The count, MAX and MIN
' functions fill a local MDBDB_F with Access_JetSET, open a fresh OleDbConnection from its
' MDB_DBConection, read one row and close it, so no connection or module state lasts between
' calls. Error messages containing "見つかりません" or "Could not find file" are answered quietly with a
' default value, and any other error shows a message box first.
Option Strict Off
Option Explicit On
Module LBasDB00
    ' *******************************************************************************************
    '   修正履歴
    '
    '   2019/01/28 作成
    '
    ' *******************************************************************************************
    ' *************************************
    '           BackUP掛け
    ' *************************************
    ' **************************************************************
    '   テーブル オープン
    ' **************************************************************
    Public Function JichiuBackX_OPen(ByVal TblName As String, ByVal act As Integer) As Integer
        ' Handles the table named by TblName, or "BackUPFolder" when the name is blank. Returns 0
        ' whenever Table_JChk answers nonzero, whether or not a drop ran. Otherwise returns the
        ' result of the first create step that failed, or 0 when every step succeeded.
        Dim SQL As String = ""
        Dim TAB As String = ""
        Dim MDB_NAME As String = ""
        Dim fm As Integer
        Dim Nc As Long = 0
        JichiuBackX_OPen = 0
        JichiuBackX_OPen = 0
        ' Trim makes a name of only spaces count as blank, so "   " also selects the default
        ' table.
        If Len(Trim(TblName)) > 0 Then
            TAB = TblName
        Else
            TAB = "BackUPFolder"
        End If
        ' The same MDB_NAME variable is handed to Table_JChk and then to every OLEexSQL call
        ' below, so drop and create target whatever it holds after this call.
        Nc = Table_JChk(TAB, MDB_NAME)
        ' A nonzero answer ends the function before any CREATE runs. The drop's result goes into
        ' fm and is never returned, so the caller gets 0 either way.
        If Nc <> 0 Then
            JichiuBackX_OPen = 0
            If act <> 0 Then
                ' The table name is wrapped in square brackets here, while the CREATE and INDEX
                ' statements below use it bare.
                SQL = "DROP TABLE [" & TAB & "];"
                fm = OLEexSQL(SQL, MDB_NAME)
            End If
            Exit Function
        End If
        'テーブルを新規作成する。
        SQL = "CREATE TABLE " & TAB & " ("
        SQL = SQL & " 登録番号    SmallInt"
        SQL = SQL & ",元フォルダ  char(100)"
        SQL = SQL & ",MHDB  char(50)"
        SQL = SQL & ",先フォルダ  char(100)"
        SQL = SQL & ")"
        ' fm carries the first nonzero result forward, because each later step is guarded by fm =
        ' 0.
        fm = OLEexSQL(SQL, MDB_NAME)
        If (fm = 0) Then
            ' WITH PRIMARY makes this unique index on 登録番号 the table's primary key, so two rows
            ' with the same number cannot both be stored.
            SQL = "CREATE UNIQUE INDEX theIndex ON " & TAB & " (登録番号) WITH PRIMARY"
            fm = OLEexSQL(SQL, MDB_NAME)
        End If
        If (fm <> 0) Then
            ' The message text comes from the VB Err object, not from fm. It is shown only when
            ' some create or index step gave a nonzero result.
            MsgBox(Str(Err.Number) & ":" & Err.Description & vbCr & "テーブル '" & TAB & "' を作成できませんでした。", MsgBoxStyle.Information)
        End If
        JichiuBackX_OPen = fm
    End Function

    ' *************************************
    '           出納明細マスタ
    ' *************************************
    ' *************************************
    '   出納明細マスタ 件数
    ' *************************************
    Public Function JichiD000_Max(ByVal TblName As String) As Long
        ' Counts every row of TblName across all years. A blank name skips the query entirely and
        ' returns 0, which is the same value returned for a missing file.
        Dim TYD As MDBDB_F
        Dim strSQL As String
        Dim TAB As String
        Dim oCmd As OleDb.OleDbCommand
        Dim oConnection As OleDb.OleDbConnection
        Dim oDR As OleDb.OleDbDataReader
        Dim EFG As Integer = 0
        Dim MCD As String = ""
        Dim Nc As Long

        ' Access_JetSET fills TYD, and its MDB_DBConection is the connection string for the
        ' OleDbConnection opened below.
        Call Access_JetSET(TYD)
        Nc = 0
        If Len(Trim(TblName)) > 0 Then
            TAB = TblName
            ' No WHERE clause is used here, unlike JichiD001_Max, so rows of every 年度 are counted.
            strSQL = "SELECT Count(*) AS 件数 FROM " & TAB
            Try
                oConnection = New _
                  OleDb.OleDbConnection(TYD.MDB_DBConection)
                oCmd = New OleDb.OleDbCommand(strSQL, oConnection)
                ' A CommandTimeout of 0 makes the command wait without limit, so a long count is
                ' never cut off by a timeout.
                oCmd.CommandTimeout = 0
                oConnection.Open()
                oDR = oCmd.ExecuteReader()
                ' An aggregate without GROUP BY returns one row, so Read normally succeeds. A NULL
                ' in 件数 leaves Nc at 0.
                If oDR.Read = True Then
                    If IsDBNull(oDR("件数")) = False Then
                        Nc = CLng(oDR("件数"))
                    End If
                End If
                oDR.Close()
                oConnection.Close()
                ' The command is detached from its connection and transaction after both reader
                ' and connection are closed.
                With oCmd
                    .Connection = Nothing
                    .Transaction = Nothing
                End With
                TYD.ER_String = ""
            Catch ex As Exception
                EFG = -1
                TYD.ER_String = ex.Message
                ' Both the Japanese "not found" text and the English file message are treated as a
                ' missing file. Either one returns the default count quietly.
                If (InStr(TYD.ER_String, "見つかりません") <> 0) Or (InStr(TYD.ER_String, "Could not find file") <> 0) Then
                    Nc = 0
                Else
                    ' Every other error shows its message and table name in a box. Nc is still
                    ' returned afterward, so the caller sees 0 with no separate error flag.
                    Windows.Forms.MessageBox.Show(TYD.ER_String & vbLf & " テーブル '" + TAB & " エラー", "エラー", Windows.Forms.MessageBoxButtons.OK, MessageBoxIcon.Error)
                End If
                ' When the failure happened in Open, oDR is still Nothing and only the connection
                ' is closed.
                If oDR IsNot Nothing Then oDR.Close()
                If oConnection IsNot Nothing Then oConnection.Close()
            End Try
        End If
        JichiD000_Max = Nc
    End Function
    ' *************************************
    '   出納明細マスタ 削除
    ' *************************************
    Public Function JichiD000_UPDEL(ByVal TblName As String) As Integer
        ' Deletes every row of TblName with no year filter. A blank name returns 1 without
        ' touching the database.
        Dim TYD As MDBDB_F
        Dim MCD As String = ""
        Dim TAB As String = ""
        Dim SQL As String
        Dim fm As Integer = 0
        Call Access_JetSET(TYD)
        If Len(Trim(TblName)) > 0 Then
            TAB = TblName
            ' Any text in TblName goes straight into the statement, so the caller decides exactly
            ' which table is emptied.
            SQL = "DELETE FROM " & TAB
            fm = OLEexSQL(SQL, MCD)
        Else
            ' The 1 is nonzero, like the failure results the create functions check OLEexSQL
            ' against, so callers can treat the blank-name case as not done.
            fm = 1
        End If
        JichiD000_UPDEL = fm
    End Function
    ' *************************************
    '           出納明細マスタ
    ' *************************************
    ' *************************************
    '   出納明細マスタ 件数
    ' *************************************
    Public Function JichiD001_Max(ByVal TblName As String, ByVal DA As 明細_F) As Long
        ' Counts the rows of one 年度 in TblName, or in 出納明細 when the name is blank. It starts from
        ' -1, so a missing file gives -1 while an empty year gives 0.
        Dim TYD As MDBDB_F
        Dim strSQL As String
        Dim TAB As String
        Dim oCmd As OleDb.OleDbCommand
        Dim oConnection As OleDb.OleDbConnection
        Dim oDR As OleDb.OleDbDataReader
        Dim EFG As Integer = 0
        Dim MCD As String = ""
        Dim Nc As Long

        Call Access_JetSET(TYD)
        ' -1 also survives a non-missing error after its message box, because nothing in the Catch
        ' branch changes Nc then.
        Nc = -1
        If Len(Trim(TblName)) > 0 Then
            TAB = TblName
        Else
            TAB = "出納明細"
        End If
        strSQL = "SELECT Count(*) AS 件数 FROM " & TAB
        ' The year is appended as text. For example, DA.年度 = 31 gives "SELECT Count(*) AS 件数 FROM
        ' 出納明細 WHERE 年度 = 31".
        strSQL = strSQL & " WHERE 年度 = " & CStr(DA.年度)
        Try
            oConnection = New _
              OleDb.OleDbConnection(TYD.MDB_DBConection)
            oCmd = New OleDb.OleDbCommand(strSQL, oConnection)
            oCmd.CommandTimeout = 0
            oConnection.Open()
            oDR = oCmd.ExecuteReader()
            If oDR.Read = True Then
                If IsDBNull(oDR("件数")) = False Then
                    ' Count(*) is never NULL, so for a year with no rows this line stores 0 and
                    ' replaces the -1 start value.
                    Nc = CLng(oDR("件数"))
                End If
            End If
            oDR.Close()
            oConnection.Close()
            With oCmd
                .Connection = Nothing
                .Transaction = Nothing
            End With
            TYD.ER_String = ""
        Catch ex As Exception
            EFG = -1
            TYD.ER_String = ex.Message
            ' The missing-file case sets the same -1 the function started with, so it stays
            ' distinct from a genuine count of 0.
            If (InStr(TYD.ER_String, "見つかりません") <> 0) Or (InStr(TYD.ER_String, "Could not find file") <> 0) Then
                Nc = -1
            Else
                Windows.Forms.MessageBox.Show(TYD.ER_String & vbLf & " テーブル '" + TAB & " エラー", "エラー", Windows.Forms.MessageBoxButtons.OK, MessageBoxIcon.Error)
            End If
            If oDR IsNot Nothing Then oDR.Close()
            If oConnection IsNot Nothing Then oConnection.Close()
        End Try
        JichiD001_Max = Nc
    End Function
    ' *************************************
    '   出納明細マスタ 最終NO
    ' *************************************
    Public Function JichiD001_MaxNO(ByVal TblName As String, ByVal DA As 明細_F, ByVal Para As Long) As Long
        ' Computes the next 登録番号 for DA.年度 by adding Para to the year's largest stored number. It
        ' filters on 年度 because the primary key built in JichiD001X_Open is (年度,登録番号), so
        ' numbering restarts in each year.
        Dim TYD As MDBDB_F
        Dim strSQL As String
        Dim TAB As String
        Dim oCmd As OleDb.OleDbCommand
        Dim oConnection As OleDb.OleDbConnection
        Dim oDR As OleDb.OleDbDataReader
        Dim EFG As Integer = 0
        Dim MCD As String = ""
        Dim Nc As Long

        Call Access_JetSET(TYD)
        ' -1 is the value left when the file is missing or when Read returns no row.
        Nc = -1
        If Len(Trim(TblName)) > 0 Then
            TAB = TblName
        Else
            TAB = "出納明細"
        End If
        ' MAX skips no rows by itself; the WHERE below limits it to one year, and an empty year
        ' makes MAX return NULL.
        strSQL = "SELECT MAX(登録番号) AS 最終番号 FROM " & TAB
        strSQL = strSQL & " WHERE 年度 = " & CStr(DA.年度)
        Try
            oConnection = New _
              OleDb.OleDbConnection(TYD.MDB_DBConection)
            oCmd = New OleDb.OleDbCommand(strSQL, oConnection)
            oCmd.CommandTimeout = 0
            oConnection.Open()
            oDR = oCmd.ExecuteReader()
            If oDR.Read = True Then
                If IsDBNull(oDR("最終番号")) = False Then
                    ' CLng is needed because the column is declared Int in JichiD001X_Open, and
                    ' the result is returned as a Long.
                    Nc = CLng(oDR("最終番号"))
                Else
                    Nc = 0
                End If
            End If
            oDR.Close()
            oConnection.Close()
            With oCmd
                .Connection = Nothing
                .Transaction = Nothing
            End With
            TYD.ER_String = ""
        Catch ex As Exception
            EFG = -1
            TYD.ER_String = ex.Message
            ' This branch only restates -1. Any other error also keeps -1 after the message box.
            If (InStr(TYD.ER_String, "見つかりません") <> 0) Or (InStr(TYD.ER_String, "Could not find file") <> 0) Then
                Nc = -1
            Else
                Windows.Forms.MessageBox.Show(TYD.ER_String & vbLf & " テーブル '" + TAB & " エラー", "エラー", Windows.Forms.MessageBoxButtons.OK, MessageBoxIcon.Error)
            End If
            If oDR IsNot Nothing Then oDR.Close()
            If oConnection IsNot Nothing Then oConnection.Close()
        End Try
        ' With no rows for the year MAX returns NULL and Nc is set to 0, so the result is Para.
        ' For example, Para = 1 gives 1, while a stored maximum of 15 gives 16. A missing file,
        ' or any other error after its message box, leaves -1 and gives Para - 1.
        JichiD001_MaxNO = Nc + Para
    End Function
    ' *************************************
    '   出納明細マスタ 開始日
    ' *************************************
    Public Function 出納_開始日(ByVal DA As 明細_F) As Date
        ' Returns the earliest 起票日 recorded for DA.年度 in the fixed table 出納明細; no table name can
        ' be passed. The result is preset to the string "00:00:00", which Option Strict Off
        ' converts to a Date holding midnight and no date. That value remains when the year has no
        ' rows or the query fails.
        Dim TYD As MDBDB_F
        Dim strSQL As String
        Dim TAB As String
        Dim oCmd As OleDb.OleDbCommand
        Dim oConnection As OleDb.OleDbConnection
        Dim oDR As OleDb.OleDbDataReader
        Dim EFG As Integer = 0
        Dim MCD As String = ""
        Call Access_JetSET(TYD)
        出納_開始日 = "00:00:00"

        TAB = "出納明細"

        ' MIN over a year with no rows returns NULL. The IsDBNull check then keeps the preset
        ' value instead of calling CDate on DBNull.
        strSQL = "SELECT MIN(起票日) AS 開始日 FROM " & TAB
        strSQL = strSQL & " WHERE 年度 = " & CStr(DA.年度)
        Try
            oConnection = New _
              OleDb.OleDbConnection(TYD.MDB_DBConection)
            oCmd = New OleDb.OleDbCommand(strSQL, oConnection)
            oCmd.CommandTimeout = 0
            oConnection.Open()
            oDR = oCmd.ExecuteReader()
            If oDR.Read = True Then
                If IsDBNull(oDR("開始日")) = False Then
                    出納_開始日 = CDate(oDR("開始日"))
                End If
            End If
            oDR.Close()
            oConnection.Close()
            With oCmd
                .Connection = Nothing
                .Transaction = Nothing
            End With
            TYD.ER_String = ""
        Catch ex As Exception
            EFG = -1
            TYD.ER_String = ex.Message
            ' A missing file resets the same preset value, so the caller sees the same Date as for
            ' an empty year.
            If (InStr(TYD.ER_String, "見つかりません") <> 0) Or (InStr(TYD.ER_String, "Could not find file") <> 0) Then
                出納_開始日 = "00:00:00"
            Else
                ' After this message the preset value is still returned, so an error and an empty
                ' year give the same Date.
                Windows.Forms.MessageBox.Show(TYD.ER_String & vbLf & " テーブル '" + TAB & " エラー", "エラー", Windows.Forms.MessageBoxButtons.OK, MessageBoxIcon.Error)
            End If
            If oDR IsNot Nothing Then oDR.Close()
            If oConnection IsNot Nothing Then oConnection.Close()
        End Try
    End Function
    ' **************************************************************
    '   テーブル オープン
    ' **************************************************************
    Public Function JichiD001X_Open(ByVal TblName As String, ByVal act As Integer) As Integer
        ' Same create-or-drop flow as JichiuBackX_OPen, applied to the ledger detail table
        ' (default 出納明細) with one primary and two secondary indexes.
        Dim SQL As String = ""
        Dim TAB As String = ""
        Dim MDB_NAME As String = ""
        Dim MDB_NAME1 As String = ""
        Dim IND_NAME As String = ""
        Dim fm As Integer
        Dim Nc As Long = 0
        JichiD001X_Open = 0
        JichiD001X_Open = 0
        If Len(Trim(TblName)) > 0 Then
            TAB = TblName
        Else
            TAB = "出納明細"
        End If
        ' Table_JChk's answer decides between dropping (or doing nothing) and building the table
        ' below.
        Nc = Table_JChk(TAB, MDB_NAME)
        If Nc <> 0 Then
            JichiD001X_Open = 0
            If act <> 0 Then
                SQL = "DROP TABLE [" & TAB & "];"
                fm = OLEexSQL(SQL, MDB_NAME)
            End If
            Exit Function
        End If
        'テーブルを新規作成する。
        SQL = "CREATE TABLE " & TAB & " ("
        ' 年度 and 入出 are SmallInt while 登録番号 is Int, so numbers within a year can exceed the
        ' SmallInt range.
        SQL = SQL & " 年度         SmallInt"
        SQL = SQL & ",入出         SmallInt"
        SQL = SQL & ",登録番号     Int"
        SQL = SQL & ",起票日       DateTime"
        SQL = SQL & ",確定日       DateTime"
        SQL = SQL & ",款           SmallInt"
        SQL = SQL & ",項           SmallInt"
        SQL = SQL & ",摘要         char(200)"
        SQL = SQL & ",収入金額     Int"
        SQL = SQL & ",支出金額     Int"
        SQL = SQL & ",差引残額     Int"
        SQL = SQL & ",更新担当者   SmallInt"
        SQL = SQL & ",最終更新日付       DateTime"
        ' The closing parenthesis is written on the last column line in this and the later create
        ' functions.
        SQL = SQL & ",初回データ登録日    DateTime)"
        fm = OLEexSQL(SQL, MDB_NAME)
        If (fm = 0) Then
            IND_NAME = TAB
            ' Registration numbers only need to be unique within a year, which is why
            ' JichiD001_MaxNO takes MAX per 年度.
            SQL = "CREATE UNIQUE INDEX theIndex ON " & IND_NAME & " (年度,登録番号) WITH PRIMARY"
            fm = OLEexSQL(SQL, MDB_NAME)
        End If
        ' Each index step runs only if every step before it returned 0. When a later step fails,
        ' the table is left with only the earlier indexes.
        If (fm = 0) Then
            IND_NAME = TAB
            ' Index1 and Index2 both begin with 年度 and 入出 and then add 起票日 or 確定日 respectively.
            SQL = "CREATE INDEX Index1 ON " & IND_NAME & " (年度,入出,起票日)"
            fm = OLEexSQL(SQL, MDB_NAME)
        End If
        If (fm = 0) Then
            IND_NAME = TAB
            SQL = "CREATE INDEX Index2 ON " & IND_NAME & " (年度,入出,確定日)"
            fm = OLEexSQL(SQL, MDB_NAME)
        End If
        If (fm <> 0) Then
            ' One message covers a failure at any of the four steps, and it does not name which
            ' step failed.
            MsgBox(Str(Err.Number) & ":" & Err.Description & vbCr & "テーブル '" & TAB & "' を作成できませんでした。", MsgBoxStyle.Information)
        End If
        JichiD001X_Open = fm
    End Function
    ' *************************************
    '           費目マスタ
    ' *************************************
    ' *************************************
    '   費目マスタ 件数
    ' *************************************
    Public Function JichiH001_Max(ByVal TblName As String, ByVal DA As 費目_F) As Long
        ' Counts one year's rows in the 費目マスタ table or TblName. It returns -1 for a missing file,
        ' as JichiD001_Max does.
        Dim TYD As MDBDB_F
        Dim strSQL As String
        Dim TAB As String
        Dim oCmd As OleDb.OleDbCommand
        Dim oConnection As OleDb.OleDbConnection
        Dim oDR As OleDb.OleDbDataReader
        Dim EFG As Integer = 0
        Dim MCD As String = ""
        Dim Nc As Long

        Call Access_JetSET(TYD)
        ' -1 remains for a missing file or any other error, because Count(*) replaces it on every
        ' successful read.
        Nc = -1
        If Len(Trim(TblName)) > 0 Then
            TAB = TblName
        Else
            TAB = "費目マスタ"
        End If
        strSQL = "SELECT Count(*) AS 件数 FROM " & TAB
        ' Rows of every 入出, 款 and 項 in the year are counted together.
        strSQL = strSQL & " WHERE 年度 = " & CStr(DA.年度)
        Try
            oConnection = New _
              OleDb.OleDbConnection(TYD.MDB_DBConection)
            oCmd = New OleDb.OleDbCommand(strSQL, oConnection)
            oCmd.CommandTimeout = 0
            oConnection.Open()
            oDR = oCmd.ExecuteReader()
            If oDR.Read = True Then
                If IsDBNull(oDR("件数")) = False Then
                    Nc = CLng(oDR("件数"))
                End If
            End If
            oDR.Close()
            oConnection.Close()
            With oCmd
                .Connection = Nothing
                .Transaction = Nothing
            End With
            TYD.ER_String = ""
        Catch ex As Exception
            EFG = -1
            TYD.ER_String = ex.Message
            If (InStr(TYD.ER_String, "見つかりません") <> 0) Or (InStr(TYD.ER_String, "Could not find file") <> 0) Then
                Nc = -1
            Else
                Windows.Forms.MessageBox.Show(TYD.ER_String & vbLf & " テーブル '" + TAB & " エラー", "エラー", Windows.Forms.MessageBoxButtons.OK, MessageBoxIcon.Error)
            End If
            If oDR IsNot Nothing Then oDR.Close()
            If oConnection IsNot Nothing Then oConnection.Close()
        End Try
        JichiH001_Max = Nc
    End Function
    ' *************************************
    '   費目マスタ 最終番号
    ' *************************************
    Public Function JichiH001_MaxNo(ByRef DA As 費目_F, ByVal Para As Integer) As Integer
        ' Finds the next 款 or 項 number for DA and writes it back into DA, which is passed ByRef.
        ' The return value is a status rather than the number: 0 when a row was read, 1 when Read
        ' found none, -1 after an exception.
        Dim TYD As MDBDB_F
        Dim strSQL As String
        Dim TAB As String
        Dim oCmd As OleDb.OleDbCommand
        Dim oConnection As OleDb.OleDbConnection
        Dim oDR As OleDb.OleDbDataReader
        Dim EFG As Integer = 0
        Dim MCD As String = ""
        Dim Nc As Integer

        Call Access_JetSET(TYD)
        ' Nc starts at 0, so a NULL MAX, meaning no matching rows, yields Para as the first
        ' number.
        Nc = 0
        ' The table name is fixed; this function takes no TblName.
        TAB = "費目マスタ"
        strSQL = "SELECT "
        ' H_LEVEL 0 selects the largest 款 and H_LEVEL 1 the largest 項. No other value adds
        ' anything to the select list.
        Select Case DA.H_LEVEL
            Case 0
                strSQL = strSQL & " MAX(款) AS 最終番号"
            Case 1
                strSQL = strSQL & " MAX(項) AS 最終番号"
        End Select

        strSQL = strSQL & " FROM " & TAB
        strSQL = strSQL & " WHERE 年度 = " & CStr(DA.年度)
        ' The second Select Case narrows level 1 to one 款. For example, with H_LEVEL 1 and DA.款 =
        ' 3, only 項 values under 款 3 in that 年度 and 入出 are compared.
        strSQL = strSQL & " AND 入出 =" & CStr(DA.入出)
        Select Case DA.H_LEVEL
            Case 0
            Case 1
                strSQL = strSQL & " AND 款 =" & CStr(DA.款)
            Case 2
        End Select
        Try
            oConnection = New _
              OleDb.OleDbConnection(TYD.MDB_DBConection)
            oCmd = New OleDb.OleDbCommand(strSQL, oConnection)
            oCmd.CommandTimeout = 0
            oConnection.Open()
            oDR = oCmd.ExecuteReader()
            ' EFG is set to 1 before Read, so a reader that returns no row leaves status 1 and DA
            ' unchanged.
            EFG = 1
            If oDR.Read = True Then
                EFG = 0
                If IsDBNull(oDR("最終番号")) = False Then
                    ' CInt fits the SmallInt columns. Nc is an Integer here, unlike the Long used
                    ' by the count functions.
                    Nc = CInt(oDR("最終番号"))
                End If
            End If
            oDR.Close()
            oConnection.Close()
            With oCmd
                .Connection = Nothing
                .Transaction = Nothing
            End With
            TYD.ER_String = ""
        Catch ex As Exception
            ' Any exception sets status -1, which stops the write to DA below.
            EFG = -1
            TYD.ER_String = ex.Message
            If (InStr(TYD.ER_String, "見つかりません") <> 0) Or (InStr(TYD.ER_String, "Could not find file") <> 0) Then
                ' -99 is assigned, but because EFG is -1 it never reaches DA or the caller.
                Nc = -99
            Else
                Windows.Forms.MessageBox.Show(TYD.ER_String & vbLf & " テーブル '" + TAB & " エラー", "エラー", Windows.Forms.MessageBoxButtons.OK, MessageBoxIcon.Error)
            End If
            If oDR IsNot Nothing Then oDR.Close()
            If oConnection IsNot Nothing Then oConnection.Close()
        End Try
        ' DA is written only when status is 0. For example, if the largest 項 is 4 and Para is 1,
        ' DA.項 becomes 5, while DA.款 stays as the caller set it.
        If EFG = 0 Then
            Select Case DA.H_LEVEL
                ' H_LEVEL 2 is listed only to leave DA unchanged.
                Case 2
                Case 0
                    DA.款 = Nc + Para
                Case 1
                    DA.項 = Nc + Para
            End Select

        End If
        JichiH001_MaxNo = EFG
    End Function
    ' *************************************
    '   費目マスタ 削除
    ' *************************************
    Public Function JichiH001_UPDEL(ByVal TblName As String, ByVal DA As 費目_F) As Integer
        ' Deletes every row of one 年度 from TblName, or from 費目マスタ when the name is blank, across
        ' all 入出, 款 and 項 values.
        Dim TYD As MDBDB_F
        Dim MCD As String = ""
        Dim TAB As String = ""
        Dim SQL As String
        Dim fm As Integer = 0
        Call Access_JetSET(TYD)

        If Len(Trim(TblName)) > 0 Then
            TAB = TblName
        Else
            TAB = "費目マスタ"
        End If
        SQL = "DELETE FROM " & TAB
        ' Only 年度 is filtered, so both the 款 and 項 level rows of that year are removed together.
        SQL = SQL & " WHERE 年度 = " & CStr(DA.年度)
        ' The OLEexSQL result is returned unchanged to the caller.
        fm = OLEexSQL(SQL, MCD)
        JichiH001_UPDEL = fm
    End Function
    ' **************************************************************
    '   実績書内訳　テーブル オープン
    ' **************************************************************
    Public Function JichiH001X_Open(ByVal TblName As String, ByVal act As Integer) As Integer
        ' Builds the 費目マスタ table, or TblName, with the same drop-or-create flow. Its key holds
        ' both 款 and 項 levels in one table.
        Dim SQL As String = ""
        Dim TAB As String = ""
        Dim MDB_NAME As String = ""
        Dim MDB_NAME1 As String = ""
        Dim IND_NAME As String = ""
        Dim fm As Integer
        Dim Nc As Long = 0
        JichiH001X_Open = 0
        JichiH001X_Open = 0
        If Len(Trim(TblName)) > 0 Then
            TAB = TblName
        Else
            TAB = "費目マスタ"
        End If
        Nc = Table_JChk(TAB, MDB_NAME)
        If Nc <> 0 Then
            JichiH001X_Open = 0
            If act <> 0 Then
                SQL = "DROP TABLE [" & TAB & "];"
                fm = OLEexSQL(SQL, MDB_NAME)
            End If
            Exit Function
        End If
        'テーブルを新規作成する。
        SQL = "CREATE TABLE " & TAB & " ("
        SQL = SQL & " 年度          SmallInt"
        SQL = SQL & ",入出          SmallInt"
        SQL = SQL & ",款            SmallInt"
        SQL = SQL & ",項            SmallInt"
        SQL = SQL & ",款費目名      char(80)"
        SQL = SQL & ",項費目名      char(80)"
        SQL = SQL & ",予算額        Int"
        SQL = SQL & ",決算額        Int"
        SQL = SQL & ",出力         SmallInt"
        SQL = SQL & ",前年繰越費目 SmallInt"
        SQL = SQL & ",更新担当者   SmallInt"
        SQL = SQL & ",最終更新日付       DateTime"
        SQL = SQL & ",初回データ登録日    DateTime)"
        fm = OLEexSQL(SQL, MDB_NAME)
        If (fm = 0) Then
            IND_NAME = TAB
            ' The primary key (年度,入出,款,項) lets several 項 share one 款 within a year and 入出.
            ' JichiH001_MaxNo relies on that when it takes MAX(項) for a single 款.
            SQL = "CREATE UNIQUE INDEX theIndex ON " & IND_NAME & " (年度,入出,款,項) WITH PRIMARY"
            fm = OLEexSQL(SQL, MDB_NAME)
        End If
        If (fm = 0) Then
            IND_NAME = TAB
            ' Index1 orders rows by 款費目名 within each year and 入出. It runs only if the primary key
            ' step returned 0.
            SQL = "CREATE INDEX Index1 ON " & IND_NAME & " (年度,入出,款費目名)"
            fm = OLEexSQL(SQL, MDB_NAME)
        End If
        If (fm <> 0) Then
            MsgBox(Str(Err.Number) & ":" & Err.Description & vbCr & "テーブル '" & TAB & "' を作成できませんでした。", MsgBoxStyle.Information)
        End If
        JichiH001X_Open = fm
    End Function
    ' *************************************
    '           担当者マスタ
    ' *************************************
    ' *************************************
    '   担当者マスタ 最終番号
    ' *************************************
    Public Function JichiH002_MaxNo(ByVal TblName As String, ByVal DA As 担当_F, ByVal Para As Integer) As Integer
        ' Returns the next 担当NO for DA.年度 as the stored maximum plus Para. Unlike JichiH001_MaxNo,
        ' it hands back the number itself and leaves DA alone.
        Dim TYD As MDBDB_F
        Dim strSQL As String
        Dim TAB As String
        Dim oCmd As OleDb.OleDbCommand
        Dim oConnection As OleDb.OleDbConnection
        Dim oDR As OleDb.OleDbDataReader
        Dim EFG As Integer = 0
        Dim MCD As String = ""
        Dim Nc As Integer

        Call Access_JetSET(TYD)
        ' With no rows for the year, MAX is NULL, Nc stays 0, and the result is Para. For example,
        ' Para = 1 gives 1, while a stored maximum of 7 gives 8.
        Nc = 0
        If Len(Trim(TblName)) > 0 Then
            TAB = TblName
        Else
            TAB = "担当者マスタ"
        End If
        strSQL = "SELECT MAX(担当NO) AS 最終番号"
        strSQL = strSQL & " FROM " & TAB
        strSQL = strSQL & " WHERE 年度 = " & CStr(DA.年度)
        Try
            oConnection = New _
              OleDb.OleDbConnection(TYD.MDB_DBConection)
            oCmd = New OleDb.OleDbCommand(strSQL, oConnection)
            oCmd.CommandTimeout = 0
            oConnection.Open()
            oDR = oCmd.ExecuteReader()

            If oDR.Read = True Then
                If IsDBNull(oDR("最終番号")) = False Then
                    Nc = CInt(oDR("最終番号"))
                End If
            End If
            oDR.Close()
            oConnection.Close()
            With oCmd
                .Connection = Nothing
                .Transaction = Nothing
            End With
            TYD.ER_String = ""
        Catch ex As Exception
            EFG = -1
            TYD.ER_String = ex.Message
            If (InStr(TYD.ER_String, "見つかりません") <> 0) Or (InStr(TYD.ER_String, "Could not find file") <> 0) Then
                ' A missing file makes Nc -99, so the result is -99 + Para. For example, Para = 1
                ' returns -98, which is negative and cannot be mistaken for a real number.
                Nc = -99
            Else
                ' Other errors leave Nc at 0 after the message box, so they return Para as if the
                ' year were empty.
                Windows.Forms.MessageBox.Show(TYD.ER_String & vbLf & " テーブル '" + TAB & " エラー", "エラー", Windows.Forms.MessageBoxButtons.OK, MessageBoxIcon.Error)
            End If
            If oDR IsNot Nothing Then oDR.Close()
            If oConnection IsNot Nothing Then oConnection.Close()
        End Try
        ' Integer arithmetic, with both Nc and Para declared Integer.
        JichiH002_MaxNo = Nc + Para
    End Function
    ' *************************************
    '   担当者マスタ 件数
    ' *************************************
    Public Function JichiH002_Max(ByVal TblName As String, ByVal DA As 担当_F) As Long
        ' Counts one year's rows in 担当者マスタ or TblName. It returns -1 for a missing file, so a
        ' caller can tell that apart from a year with no staff.
        Dim TYD As MDBDB_F
        Dim strSQL As String
        Dim TAB As String
        Dim oCmd As OleDb.OleDbCommand
        Dim oConnection As OleDb.OleDbConnection
        Dim oDR As OleDb.OleDbDataReader
        Dim EFG As Integer = 0
        Dim MCD As String = ""
        Dim Nc As Long

        Call Access_JetSET(TYD)
        Nc = -1
        If Len(Trim(TblName)) > 0 Then
            TAB = TblName
        Else
            TAB = "担当者マスタ"
        End If
        strSQL = "SELECT Count(*) AS 件数 FROM " & TAB
        ' As in the other yearly counts, only 年度 is filtered.
        strSQL = strSQL & " WHERE 年度 = " & CStr(DA.年度)
        Try
            oConnection = New _
              OleDb.OleDbConnection(TYD.MDB_DBConection)
            oCmd = New OleDb.OleDbCommand(strSQL, oConnection)
            oCmd.CommandTimeout = 0
            oConnection.Open()
            oDR = oCmd.ExecuteReader()
            If oDR.Read = True Then
                If IsDBNull(oDR("件数")) = False Then
                    Nc = CLng(oDR("件数"))
                End If
            End If
            oDR.Close()
            oConnection.Close()
            With oCmd
                .Connection = Nothing
                .Transaction = Nothing
            End With
            TYD.ER_String = ""
        Catch ex As Exception
            EFG = -1
            TYD.ER_String = ex.Message
            If (InStr(TYD.ER_String, "見つかりません") <> 0) Or (InStr(TYD.ER_String, "Could not find file") <> 0) Then
                Nc = -1
            Else
                Windows.Forms.MessageBox.Show(TYD.ER_String & vbLf & " テーブル '" + TAB & " エラー", "エラー", Windows.Forms.MessageBoxButtons.OK, MessageBoxIcon.Error)
            End If
            If oDR IsNot Nothing Then oDR.Close()
            If oConnection IsNot Nothing Then oConnection.Close()
        End Try
        JichiH002_Max = Nc
    End Function
    ' *************************************
    '   担当者マスタ 削除
    ' *************************************
    Public Function JichiH002_UPDEL(ByVal TblName As String, ByVal DA As 担当_F) As Integer
        ' Deletes one person for a year. 年度 and 担当NO together form the primary key from
        ' JichiH002X_Open, so at most one row matches.
        Dim TYD As MDBDB_F
        Dim MCD As String = ""
        Dim TAB As String = ""
        Dim SQL As String
        Dim fm As Integer = 0
        Call Access_JetSET(TYD)

        If Len(Trim(TblName)) > 0 Then
            TAB = TblName
        Else
            TAB = "担当者マスタ"
        End If
        SQL = "DELETE FROM " & TAB
        SQL = SQL & " WHERE 年度 = " & CStr(DA.年度)
        ' Both conditions are always added. An unset DA.担当NO is sent as whatever value the field
        ' holds, not skipped.
        SQL = SQL & " AND 担当NO =" & CStr(DA.担当NO)
        fm = OLEexSQL(SQL, MCD)
        JichiH002_UPDEL = fm
    End Function
    ' **************************************************************
    '   テーブル オープン
    ' **************************************************************
    Public Function JichiH002X_Open(ByVal TblName As String, ByVal act As Integer) As Integer
        ' Builds the staff table (default 担当者マスタ) with the same drop-or-create flow, keyed per
        ' year and with name indexes.
        Dim SQL As String = ""
        Dim TAB As String = ""
        Dim MDB_NAME As String = ""
        Dim MDB_NAME1 As String = ""
        Dim IND_NAME As String = ""
        Dim fm As Integer
        Dim Nc As Long = 0
        JichiH002X_Open = 0
        JichiH002X_Open = 0
        If Len(Trim(TblName)) > 0 Then
            TAB = TblName
        Else
            TAB = "担当者マスタ"
        End If
        Nc = Table_JChk(TAB, MDB_NAME)
        If Nc <> 0 Then
            JichiH002X_Open = 0
            If act <> 0 Then
                SQL = "DROP TABLE [" & TAB & "];"
                fm = OLEexSQL(SQL, MDB_NAME)
            End If
            Exit Function
        End If
        'テーブルを新規作成する。
        SQL = "CREATE TABLE " & TAB & " ("
        SQL = SQL & " 年度          SmallInt"
        SQL = SQL & ",担当NO        SmallInt"
        ' The char widths cap each text value stored in the name, address and phone columns.
        SQL = SQL & ",カナ名        char(30)"
        SQL = SQL & ",担当者名      char(30)"
        SQL = SQL & ",郵便番号      char(10)"
        SQL = SQL & ",住所1         char(30)"
        SQL = SQL & ",住所2         char(30)"
        SQL = SQL & ",住所3         char(30)"
        SQL = SQL & ",自宅電話      char(15)"
        SQL = SQL & ",携帯電話      char(15)"
        SQL = SQL & ",更新担当者        SmallInt"
        SQL = SQL & ",最終更新日付      DateTime"
        SQL = SQL & ",初回データ登録日  DateTime)"
        fm = OLEexSQL(SQL, MDB_NAME)
        If (fm = 0) Then
            IND_NAME = TAB
            ' (年度,担当NO) as the primary key means staff numbers restart each year, consistent with
            ' JichiH002_MaxNo filtering MAX by 年度.
            SQL = "CREATE UNIQUE INDEX theIndex ON " & IND_NAME & " (年度,担当NO) WITH PRIMARY"
            fm = OLEexSQL(SQL, MDB_NAME)
        End If
        If (fm = 0) Then
            IND_NAME = TAB
            ' Index1 on 担当者名 and Index2 on カナ名 are not unique, so two people may share a name.
            SQL = "CREATE INDEX Index1 ON " & IND_NAME & " (担当者名)"
            fm = OLEexSQL(SQL, MDB_NAME)
        End If
        If (fm = 0) Then
            IND_NAME = TAB
            SQL = "CREATE INDEX Index2 ON " & IND_NAME & " (カナ名)"
            fm = OLEexSQL(SQL, MDB_NAME)
        End If

        If (fm <> 0) Then
            MsgBox(Str(Err.Number) & ":" & Err.Description & vbCr & "テーブル '" & TAB & "' を作成できませんでした。", MsgBoxStyle.Information)
        End If
        JichiH002X_Open = fm
    End Function
    ' *************************************
    '           予算対象年度テーブル open
    ' *************************************
    ' **************************************************************
    '   対象年度　テーブル オープン
    ' **************************************************************
    Public Function JichiH003X_Open(ByVal TblName As String, ByVal act As Integer) As Integer
        ' Builds the 対象年度 table, or TblName, holding one row per year with its start date, end
        ' date and NOW_FLG.
        Dim SQL As String = ""
        Dim TAB As String = ""
        Dim MDB_NAME As String = ""
        Dim MDB_NAME1 As String = ""
        Dim IND_NAME As String = ""
        Dim fm As Integer
        Dim Nc As Long = 0
        JichiH003X_Open = 0
        JichiH003X_Open = 0
        If Len(Trim(TblName)) > 0 Then
            TAB = TblName
        Else
            TAB = "対象年度"
        End If
        Nc = Table_JChk(TAB, MDB_NAME)
        If Nc <> 0 Then
            JichiH003X_Open = 0
            If act <> 0 Then
                SQL = "DROP TABLE [" & TAB & "];"
                fm = OLEexSQL(SQL, MDB_NAME)
            End If
            Exit Function
        End If
        'テーブルを新規作成する。
        SQL = "CREATE TABLE " & TAB & " ("
        SQL = SQL & " 年度          SmallInt"
        SQL = SQL & ",開始年月日    DateTime"
        SQL = SQL & ",終了年月日    DateTime"
        SQL = SQL & ",NOW_FLG       SmallInt"
        SQL = SQL & ",更新担当者   SmallInt"
        SQL = SQL & ",最終更新日付       DateTime"
        SQL = SQL & ",初回データ登録日    DateTime)"

        fm = OLEexSQL(SQL, MDB_NAME)
        If (fm = 0) Then
            IND_NAME = TAB
            ' Keying on 年度 alone allows exactly one row per year.
            SQL = "CREATE UNIQUE INDEX theIndex ON " & IND_NAME & " (年度) WITH PRIMARY"
            fm = OLEexSQL(SQL, MDB_NAME)
        End If
        If (fm <> 0) Then
            MsgBox(Str(Err.Number) & ":" & Err.Description & vbCr & "テーブル '" & TAB & "' を作成できませんでした。", MsgBoxStyle.Information)
        End If
        JichiH003X_Open = fm
    End Function
    ' *************************************
    '           繰越テーブル open
    ' *************************************
    ' **************************************************************
    '   繰越情報　テーブル オープン
    ' **************************************************************
    Public Function JichiH004X_Open(ByVal TblName As String, ByVal act As Integer) As Integer
        ' Builds the 繰越情報 table, or TblName, with one row per year. Each row stores the amount
        ' carried in, the income, the spending and the amount carried out.
        Dim SQL As String = ""
        Dim TAB As String = ""
        Dim MDB_NAME As String = ""
        Dim MDB_NAME1 As String = ""
        Dim IND_NAME As String = ""
        Dim fm As Integer
        Dim Nc As Long = 0
        JichiH004X_Open = 0
        JichiH004X_Open = 0
        If Len(Trim(TblName)) > 0 Then
            TAB = TblName
        Else
            TAB = "繰越情報"
        End If
        Nc = Table_JChk(TAB, MDB_NAME)
        If Nc <> 0 Then
            JichiH004X_Open = 0
            If act <> 0 Then
                SQL = "DROP TABLE [" & TAB & "];"
                fm = OLEexSQL(SQL, MDB_NAME)
            End If
            Exit Function
        End If
        'テーブルを新規作成する。
        SQL = "CREATE TABLE " & TAB & " ("
        ' All amount columns are Int. Nothing in this schema links 翌年繰越額 of one year to 前年繰越額 of
        ' the next.
        SQL = SQL & " 年度         SmallInt"
        SQL = SQL & ",前年繰越額   Int"
        SQL = SQL & ",収入額       Int"
        SQL = SQL & ",支出額       Int"
        SQL = SQL & ",翌年繰越額   Int"
        SQL = SQL & ",更新担当者   SmallInt"
        SQL = SQL & ",最終更新日付       DateTime"
        SQL = SQL & ",初回データ登録日    DateTime)"
        fm = OLEexSQL(SQL, MDB_NAME)
        If (fm = 0) Then
            IND_NAME = TAB
            ' The primary key on 年度 allows one carry-over row per year.
            SQL = "CREATE UNIQUE INDEX theIndex ON " & IND_NAME & " (年度) WITH PRIMARY"
            fm = OLEexSQL(SQL, MDB_NAME)
        End If
        If (fm <> 0) Then
            MsgBox(Str(Err.Number) & ":" & Err.Description & vbCr & "テーブル '" & TAB & "' を作成できませんでした。", MsgBoxStyle.Information)
        End If
        JichiH004X_Open = fm
    End Function
    ' *************************************
    '           団体名称
    ' *************************************
    ' **************************************************************
    '   自治会名称　テーブル オープン
    ' **************************************************************
    Public Function JichiH005X_Open(ByVal TblName As String, ByVal act As Integer) As Integer
        ' Builds the 自治会名称 table, or TblName, keyed by 登録番号 with one 自治会名 per row.
        Dim SQL As String = ""
        Dim TAB As String = ""
        Dim MDB_NAME As String = ""
        Dim MDB_NAME1 As String = ""
        Dim IND_NAME As String = ""
        Dim fm As Integer
        Dim Nc As Long = 0
        JichiH005X_Open = 0
        JichiH005X_Open = 0
        If Len(Trim(TblName)) > 0 Then
            TAB = TblName
        Else
            TAB = "自治会名称"
        End If
        Nc = Table_JChk(TAB, MDB_NAME)
        If Nc <> 0 Then
            JichiH005X_Open = 0
            If act <> 0 Then
                SQL = "DROP TABLE [" & TAB & "];"
                fm = OLEexSQL(SQL, MDB_NAME)
            End If
            Exit Function
        End If
        'テーブルを新規作成する。
        SQL = "CREATE TABLE " & TAB & " ("
        SQL = SQL & " 登録番号      SmallInt"
        SQL = SQL & ",自治会名      char(100)"
        SQL = SQL & ",更新担当者   SmallInt"
        SQL = SQL & ",最終更新日付       DateTime"
        SQL = SQL & ",初回データ登録日    DateTime)"
        fm = OLEexSQL(SQL, MDB_NAME)
        If (fm = 0) Then
            IND_NAME = TAB
            ' The key is 登録番号 rather than 年度, so this table is not split by year.
            SQL = "CREATE UNIQUE INDEX theIndex ON " & IND_NAME & " (登録番号) WITH PRIMARY"
            fm = OLEexSQL(SQL, MDB_NAME)
        End If
        If (fm <> 0) Then
            MsgBox(Str(Err.Number) & ":" & Err.Description & vbCr & "テーブル '" & TAB & "' を作成できませんでした。", MsgBoxStyle.Information)
        End If
        JichiH005X_Open = fm
    End Function
    ' *************************************
    '           頁行数
    ' *************************************
    ' **************************************************************
    '   頁行数　テーブル オープン
    ' **************************************************************
    Public Function JichiH006X_Open(ByVal TblName As String, ByVal act As Integer) As Integer
        ' Builds the 頁行数 table, or TblName, which maps a 登録番号 to a 行数 value.
        Dim SQL As String = ""
        Dim TAB As String = ""
        Dim MDB_NAME As String = ""
        Dim MDB_NAME1 As String = ""
        Dim IND_NAME As String = ""
        Dim fm As Integer
        Dim Nc As Long = 0
        JichiH006X_Open = 0
        JichiH006X_Open = 0
        If Len(Trim(TblName)) > 0 Then
            TAB = TblName
        Else
            TAB = "頁行数"
        End If
        Nc = Table_JChk(TAB, MDB_NAME)
        If Nc <> 0 Then
            JichiH006X_Open = 0
            If act <> 0 Then
                SQL = "DROP TABLE [" & TAB & "];"
                fm = OLEexSQL(SQL, MDB_NAME)
            End If
            Exit Function
        End If
        'テーブルを新規作成する。
        SQL = "CREATE TABLE " & TAB & " ("
        SQL = SQL & " 登録番号  SmallInt"
        ' 行数 is SmallInt, so it holds only values within the SmallInt range.
        SQL = SQL & ",行数      SmallInt"
        SQL = SQL & ",更新担当者   SmallInt"
        SQL = SQL & ",最終更新日付       DateTime"
        SQL = SQL & ",初回データ登録日    DateTime)"
        fm = OLEexSQL(SQL, MDB_NAME)
        If (fm = 0) Then
            IND_NAME = TAB
            SQL = "CREATE UNIQUE INDEX theIndex ON " & IND_NAME & " (登録番号) WITH PRIMARY"
            fm = OLEexSQL(SQL, MDB_NAME)
        End If
        If (fm <> 0) Then
            MsgBox(Str(Err.Number) & ":" & Err.Description & vbCr & "テーブル '" & TAB & "' を作成できませんでした。", MsgBoxStyle.Information)
        End If
        JichiH006X_Open = fm
    End Function
    ' *************************************
    '           予算書
    ' *************************************
    ' **************************************************************
    '   予算書　テーブル オープン
    ' **************************************************************
    Public Function JichiH011X_Open(ByVal TblName As String, ByVal act As Integer) As Integer
        ' Builds the 予算書 table, or TblName, with the same drop-or-create flow, storing one budget
        ' line per row.
        Dim SQL As String = ""
        Dim TAB As String = ""
        Dim MDB_NAME As String = ""
        Dim MDB_NAME1 As String = ""
        Dim IND_NAME As String = ""
        Dim fm As Integer
        Dim Nc As Long = 0
        JichiH011X_Open = 0
        JichiH011X_Open = 0
        If Len(Trim(TblName)) > 0 Then
            TAB = TblName
        Else
            TAB = "予算書"
        End If
        Nc = Table_JChk(TAB, MDB_NAME)
        If Nc <> 0 Then
            JichiH011X_Open = 0
            If act <> 0 Then
                SQL = "DROP TABLE [" & TAB & "];"
                fm = OLEexSQL(SQL, MDB_NAME)
            End If
            Exit Function
        End If
        'テーブルを新規作成する。
        SQL = "CREATE TABLE " & TAB & " ("
        SQL = SQL & " 年度          SmallInt"
        SQL = SQL & ",行番号        Int"
        SQL = SQL & ",入出          SmallInt"
        SQL = SQL & ",款            SmallInt"
        ' 款費目名 is char(40) here but char(80) in 費目マスタ, so longer names may not fit when copied
        ' into this table.
        SQL = SQL & ",款費目名      char(40)"
        SQL = SQL & ",予算額        Int"
        SQL = SQL & ",前年予算額    Int"
        SQL = SQL & ",増減          Int"
        SQL = SQL & ",説明          char(100)"
        SQL = SQL & ",更新担当者   SmallInt"
        SQL = SQL & ",最終更新日付       DateTime"
        SQL = SQL & ",初回データ登録日    DateTime)"
        fm = OLEexSQL(SQL, MDB_NAME)
        If (fm = 0) Then
            IND_NAME = TAB
            ' Rows are unique per 年度, 行番号 and 入出, so one 行番号 can hold both an income line and a
            ' spending line.
            SQL = "CREATE UNIQUE INDEX theIndex ON " & IND_NAME & " (年度,行番号,入出) WITH PRIMARY"
            fm = OLEexSQL(SQL, MDB_NAME)
        End If
        If (fm <> 0) Then
            MsgBox(Str(Err.Number) & ":" & Err.Description & vbCr & "テーブル '" & TAB & "' を作成できませんでした。", MsgBoxStyle.Information)
        End If
        JichiH011X_Open = fm
    End Function
    ' **************************************************************
    '   決算書　テーブル オープン
    ' **************************************************************
    Public Function JichiH012X_Open(ByVal TblName As String, ByVal act As Integer) As Integer
        ' Builds the 決算書 table, or TblName. It has the same key as 予算書, and 決算額 takes the place of
        ' 前年予算額.
        Dim SQL As String = ""
        Dim TAB As String = ""
        Dim MDB_NAME As String = ""
        Dim MDB_NAME1 As String = ""
        Dim IND_NAME As String = ""
        Dim fm As Integer
        Dim Nc As Long = 0
        JichiH012X_Open = 0
        JichiH012X_Open = 0
        If Len(Trim(TblName)) > 0 Then
            TAB = TblName
        Else
            TAB = "決算書"
        End If
        Nc = Table_JChk(TAB, MDB_NAME)
        If Nc <> 0 Then
            JichiH012X_Open = 0
            If act <> 0 Then
                SQL = "DROP TABLE [" & TAB & "];"
                fm = OLEexSQL(SQL, MDB_NAME)
            End If
            Exit Function
        End If
        'テーブルを新規作成する。
        SQL = "CREATE TABLE " & TAB & " ("
        SQL = SQL & " 年度          SmallInt"
        SQL = SQL & ",行番号        Int"
        SQL = SQL & ",入出          SmallInt"
        SQL = SQL & ",款            SmallInt"
        SQL = SQL & ",款費目名      char(40)"
        SQL = SQL & ",予算額        Int"
        SQL = SQL & ",決算額        Int"
        SQL = SQL & ",増減          Int"
        SQL = SQL & ",説明          char(100)"
        SQL = SQL & ",更新担当者   SmallInt"
        SQL = SQL & ",最終更新日付       DateTime"
        SQL = SQL & ",初回データ登録日    DateTime)"
        fm = OLEexSQL(SQL, MDB_NAME)
        If (fm = 0) Then
            IND_NAME = TAB
            ' The primary key matches 予算書 exactly, so a budget line and its settlement line can
            ' share 年度, 行番号 and 入出.
            SQL = "CREATE UNIQUE INDEX theIndex ON " & IND_NAME & " (年度,行番号,入出) WITH PRIMARY"
            fm = OLEexSQL(SQL, MDB_NAME)
        End If
        If (fm <> 0) Then
            MsgBox(Str(Err.Number) & ":" & Err.Description & vbCr & "テーブル '" & TAB & "' を作成できませんでした。", MsgBoxStyle.Information)
        End If
        JichiH012X_Open = fm
    End Function
    ' *************************************
    '           和暦マスタ
    ' *************************************
    ' *************************************
    '   和暦マスタ 最終番号
    ' *************************************
    Public Function 和暦_MaxNO(ByVal Para As Long) As Long
        ' Returns the largest 年号NO in the fixed 和暦マスタ table plus Para, across all rows with no
        ' year filter.
        Dim TYD As MDBDB_F
        Dim strSQL As String
        Dim TAB As String
        Dim oCmd As OleDb.OleDbCommand
        Dim oConnection As OleDb.OleDbConnection
        Dim oDR As OleDb.OleDbDataReader
        Dim EFG As Integer = 0
        Dim MCD As String = ""
        Dim Nc As Long

        EFG = 1
        Call Access_JetSET(TYD)
        ' Nc stays 0 for an empty table, a missing file and any other error. All three return
        ' Para, so for example Para = 1 returns 1 in each case.
        Nc = 0
        TAB = "和暦マスタ"
        strSQL = "SELECT MAX(年号NO) AS 最終番号"
        strSQL = strSQL & " FROM " & TAB
        Try
            oConnection = New _
              OleDb.OleDbConnection(TYD.MDB_DBConection)
            oCmd = New OleDb.OleDbCommand(strSQL, oConnection)
            oCmd.CommandTimeout = 0
            oConnection.Open()
            oDR = oCmd.ExecuteReader()
            If oDR.Read = True Then
                EFG = 0
                If IsDBNull(oDR("最終番号")) = False Then
                    ' CLng widens the SmallInt column so it can be added to the Long Para.
                    Nc = CLng(oDR("最終番号"))
                End If
            End If
            oDR.Close()
            oConnection.Close()
            With oCmd
                .Connection = Nothing
                .Transaction = Nothing
            End With
            TYD.ER_String = ""
        Catch ex As Exception
            EFG = -1
            TYD.ER_String = ex.Message
            If (InStr(TYD.ER_String, "見つかりません") <> 0) Or (InStr(TYD.ER_String, "Could not find file") <> 0) Then
                Nc = 0
            Else
                Windows.Forms.MessageBox.Show(TYD.ER_String & vbLf & " テーブル '" + TAB & " エラー", "エラー", Windows.Forms.MessageBoxButtons.OK, MessageBoxIcon.Error)
            End If
            If oDR IsNot Nothing Then oDR.Close()
            If oConnection IsNot Nothing Then oConnection.Close()
        End Try
        和暦_MaxNO = Nc + Para
    End Function
    ' **************************************************************
    '   和暦マスタ　テーブル オープン
    ' **************************************************************
    Public Function 和暦X_Open(ByVal TblName As String, ByVal act As Integer) As Integer
        ' Builds the 和暦マスタ table, or TblName, keyed by 年号NO, with the same drop-or-create flow as
        ' the other *X_Open functions.
        Dim SQL As String = ""
        Dim TAB As String = ""
        Dim MDB_NAME As String = ""
        Dim MDB_NAME1 As String = ""
        Dim IND_NAME As String = ""
        Dim fm As Integer
        Dim Nc As Long = 0
        和暦X_Open = 0
        和暦X_Open = 0
        If Len(Trim(TblName)) > 0 Then
            TAB = TblName
        Else
            TAB = "和暦マスタ"
        End If
        Nc = Table_JChk(TAB, MDB_NAME)
        If Nc <> 0 Then
            和暦X_Open = 0
            If act <> 0 Then
                SQL = "DROP TABLE [" & TAB & "];"
                fm = OLEexSQL(SQL, MDB_NAME)
            End If
            Exit Function
        End If
        'テーブルを新規作成する。
        SQL = "CREATE TABLE " & TAB & " ("
        ' This first column has no leading space, unlike the other create functions; the space
        ' after the opening parenthesis is what separates it.
        SQL = SQL & "年号NO SmallInt"
        SQL = SQL & ",和暦名  char(10)"
        SQL = SQL & ",開始西暦 Datetime"
        SQL = SQL & ",終了西暦 Datetime"
        SQL = SQL & ",西暦 SmallInt"
        SQL = SQL & ",予備  char(10)"
        SQL = SQL & ",最終更新日付       DateTime"
        SQL = SQL & ",初回データ登録日   DateTime"
        SQL = SQL & ")"
        fm = OLEexSQL(SQL, MDB_NAME)
        If (fm = 0) Then
            IND_NAME = TAB
            ' 年号NO is the primary key, which is why 和暦_MaxNO takes MAX over the whole table.
            SQL = "CREATE UNIQUE INDEX theIndex ON " & IND_NAME & " (年号NO) WITH PRIMARY"
            fm = OLEexSQL(SQL, MDB_NAME)
        End If
        If (fm <> 0) Then
            MsgBox(Str(Err.Number) & ":" & Err.Description & vbCr & "テーブル '" & TAB & "' を作成できませんでした。", MsgBoxStyle.Information)
        End If
        和暦X_Open = fm
    End Function
    ' *************************************
    '           日付マスタ
    ' *************************************
    ' **************************************************************
    '   年度日付　テーブル オープン
    ' **************************************************************
    Public Function JichiH050X_Open(ByVal TblName As String, ByVal act As Integer) As Integer
        ' Builds the 年度日付 table, or TblName, which holds one 年月日 per 年度.
        Dim SQL As String = ""
        Dim TAB As String = ""
        Dim MDB_NAME As String = ""
        Dim MDB_NAME1 As String = ""
        Dim IND_NAME As String = ""
        Dim fm As Integer
        Dim Nc As Long = 0
        JichiH050X_Open = 0
        JichiH050X_Open = 0
        If Len(Trim(TblName)) > 0 Then
            TAB = TblName
        Else
            TAB = "年度日付"
        End If
        Nc = Table_JChk(TAB, MDB_NAME)
        If Nc <> 0 Then
            JichiH050X_Open = 0
            If act <> 0 Then
                SQL = "DROP TABLE [" & TAB & "];"
                fm = OLEexSQL(SQL, MDB_NAME)
            End If
            Exit Function
        End If
        'テーブルを新規作成する。
        SQL = "CREATE TABLE " & TAB & " ("
        SQL = SQL & " 年度      SmallInt"
        SQL = SQL & ",年月日    DateTime"
        SQL = SQL & ",更新担当者   SmallInt"
        SQL = SQL & ",最終更新日付       DateTime"
        SQL = SQL & ",初回データ登録日    DateTime)"

        fm = OLEexSQL(SQL, MDB_NAME)
        If (fm = 0) Then
            IND_NAME = TAB
            ' With 年度 alone as the primary key, a second date for the same year is rejected.
            SQL = "CREATE UNIQUE INDEX theIndex ON " & IND_NAME & " (年度) WITH PRIMARY"
            fm = OLEexSQL(SQL, MDB_NAME)
        End If
        If (fm <> 0) Then
            MsgBox(Str(Err.Number) & ":" & Err.Description & vbCr & "テーブル '" & TAB & "' を作成できませんでした。", MsgBoxStyle.Information)
        End If
        JichiH050X_Open = fm
    End Function
End Module
