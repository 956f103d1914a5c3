''' <summary>
''' Creates, checks and drops the tables of one Jet database through DAO, and reads the 和暦マスタ table
''' through OLE DB. Each table routine calls DAODB_OPen to open the database named by jetDBPathname.
''' It then tries OpenRecordset on the table to learn whether the table exists. If it exists, the
''' routine drops it when act is nonzero. If it does not, the routine builds it with CREATE TABLE
''' and CREATE INDEX statements sent through DAOexSQL. Every routine opens and closes its own
''' Database handle, so nothing stays open between calls. Return codes are 0 for success and nonzero
''' for failure, and a message box reports open and create failures.
''' </summary>
Module LBASDBDAO00
    ''' <summary>
    ''' Makes sure the table TblName exists, or BackUPFolder when TblName is blank, holding one row
    ''' per 登録番号. Returns 0 on success, or the nonzero code from DAODB_OPen or DAOexSQL. With act
    ''' nonzero, an existing table is dropped and the function returns without rebuilding it, so a
    ''' fresh table needs a second call after the drop succeeds. With act zero, an existing table is
    ''' left untouched. Every *_Open routine below repeats these steps, differing only in default
    ''' name, columns and indexes.
    ''' </summary>
    Function JichiuBackDAO_OPen(ByVal TblName As String _
                                , ByVal act As Integer) As Integer
        Dim SQL1 As String = ""
        Dim SQL2 As String = ""

        Dim ER_String As String = ""

        Dim hTable As dao.Recordset
        Dim PMHDB As dao.Database

        Dim result As Integer = 0

        Dim condition As Long = 0


        Dim TableName As String = ""


        ' Each call opens its own Database handle. Every exit path below must close it, which the
        ' early returns and the final Close do.
        result = DAODB_OPen(PMHDB)

        ' DAODB_OPen has already shown its own message when opening fails, so its -1 is passed
        ' straight back to the caller.
        If result <> 0 Then
            If (Not PMHDB Is Nothing) Then
                If VALMEDEX_DBG Then
                    MsgBox("PMHDB.Close()", MsgBoxStyle.Information)
                End If
                PMHDB.Close()
                PMHDB = Nothing
            End If
            JichiuBackDAO_OPen = result
            Exit Function
        End If

        result = 0

        ' Whitespace-only names count as blank: "   " trims to length 0 and falls back to the
        ' default name. Any other text is used as given, untrimmed and unbracketed, inside the SQL
        ' statements below.
        If Len(Trim(TblName)) > 0 Then
            TableName = TblName
        Else
            TableName = "BackUPFolder"
        End If

        ' condition starts at 1, meaning the table exists. It drops to 0 only if opening the table
        ' throws, which is how a missing table is detected.
        condition = 1

        Try
            hTable = PMHDB.OpenRecordset(TableName, dao.RecordsetTypeEnum.dbOpenDynaset)
        Catch ex As Exception
            condition = 0
        End Try

        ' The recordset is needed only for the existence test. It is closed here, before any DROP
        ' or CREATE runs, so no recordset on the table stays open during the DDL.
        If Not hTable Is Nothing Then
            If VALMEDEX_DBG Then
                MsgBox("hTable.Close()", MsgBoxStyle.Information)
            End If
            hTable.Close()
            hTable = Nothing
        End If

        ' Table already exists. The result is 0 unless a requested drop fails, in which case
        ' DAOexSQL's -1 is returned, and no message is shown for a failed drop.
        If condition Then
            result = 0

            ' act is tested as a Boolean, so any nonzero value, such as 1 or -1, drops the table;
            ' 0 leaves it.
            If act Then
                SQL1 = "DROP TABLE " & TableName & ";"
                result = DAOexSQL(PMHDB, SQL1, ER_String)
            End If

            If (Not PMHDB Is Nothing) Then
                If VALMEDEX_DBG Then
                    MsgBox("PMHDB.Close()", MsgBoxStyle.Information)
                End If
                PMHDB.Close()
                PMHDB = Nothing
            End If

            JichiuBackDAO_OPen = result
            Exit Function
        End If


        ' Table is absent, so build it. Column names are written bare into the statement. SmallInt
        ' holds -32768 to 32767, so a 登録番号 outside that range cannot be stored.
        SQL1 = "CREATE TABLE " & TableName & " ("

        SQL1 = SQL1 & " 登録番号    SmallInt"
        SQL1 = SQL1 & ",元フォルダ  char(100)"
        SQL1 = SQL1 & ",MHDB  char(50)"
        SQL1 = SQL1 & ",先フォルダ  char(100)"

        SQL1 = SQL1 & ")"


        ' The primary-key index is tried only if CREATE TABLE returned 0. WITH PRIMARY makes 登録番号
        ' the table's primary key.
        result = DAOexSQL(PMHDB, SQL1, ER_String)

        If result = 0 Then
            'テーブルのインデックス

            SQL2 = "CREATE UNIQUE INDEX theIndex ON " & TableName & " (登録番号) WITH PRIMARY"
            result = DAOexSQL(PMHDB, SQL2, ER_String)

        End If

        ' 64 is the MsgBoxStyle.Information value. If CREATE TABLE succeeded but the index failed,
        ' the table remains, so a later call finds it as existing and does not retry the index.
        If result Then
            MsgBox(Str(Err.Number) + ":" + Err.Description + Chr(13) + "テーブル '" + TableName + "' を作成できませんでした。", 64)
        End If

        ' Reached after both success and failure of the create steps, so the handle is closed on
        ' this path as well.
        PMHDB.Close()
        JichiuBackDAO_OPen = result

    End Function

    ''' <summary>
    ''' Finds the 令和 row of 和暦マスタ and returns how many "/" separators its 開始西暦 text has, which is
    ''' the UBound of the split. Returns 0 when no such row is read or the query fails. Rows are
    ''' visited in 年号NO order, and the scan stops at the first row whose trimmed 和暦名 is 令和. For
    ''' example, text shaped year/month/day splits into three parts, giving 2. Text with no slash
    ''' gives 0, the same result as not found.
    ''' </summary>
    Function 和暦_chk() As Integer

        Dim MDBDB_F As MDBDB_F

        Dim err_str As String
        Dim sql_cmdrec As System.Data.OleDb.OleDbCommand
        Dim sql_readrec As System.Data.OleDb.OleDbDataReader

        Dim sql_cnn As System.Data.OleDb.OleDbConnection

        Dim sql_str As String
        Const tbl_name As String = "和暦マスタ"

        Dim 区切() As String
        Dim odt1 As Integer = 0
        Dim rtn1 As Integer = 1

        Dim 和暦_Rec As 和暦_F

        Dim 開始西暦 As Object = Nothing

        ' Access_JetSET fills MDBDB_F, whose MDB_DBConection string opens the OLE DB connection
        ' below.
        Access_JetSET(MDBDB_F)

        sql_str = " SELECT *"
        sql_str = sql_str + " FROM " + "[" + tbl_name + "]"
        sql_str = sql_str + " ORDER BY 年号NO"

        Try
            sql_cnn = New System.Data.OleDb.OleDbConnection(MDBDB_F.MDB_DBConection)
            sql_cmdrec = New System.Data.OleDb.OleDbCommand(sql_str, sql_cnn)
            ' A CommandTimeout of 0 lets the query run with no time limit.
            sql_cmdrec.CommandTimeout = 0
            sql_cnn.Open()
            sql_readrec = sql_cmdrec.ExecuteReader()

            While sql_readrec.Read()
                ' A row with a null 開始西暦 is skipped entirely, even when it is the 令和 row.
                If Not IsDBNull(sql_readrec("開始西暦")) Then
                    開始西暦 = sql_readrec("開始西暦")
                    ' 開始西暦 is held as Object, so Left and Split work on its string form. For a
                    ' date value, that string follows the current culture's date format. Rows
                    ' whose text begins with 0000 are skipped.
                    If Not VBStrings.Left(開始西暦, 4) = "0000" Then
                        区切 = Split(開始西暦, "/")
                        ' odt1 is set before the name test. When the loop exits on 令和, it
                        ' therefore holds that row's count. For any other row, the value is later
                        ' overwritten or reset to 0.
                        odt1 = UBound(区切)

                        ' 和暦名 is assigned only when it is not null. A null name leaves the
                        ' previous row's name in 和暦_Rec.
                        If Not IsDBNull(sql_readrec("和暦名")) Then
                            和暦_Rec.和暦名 = sql_readrec("和暦名")
                        End If

                        ' Exiting here is the only way rtn1 becomes 0.
                        If Trim(和暦_Rec.和暦名) = "令和" Then
                            rtn1 = 0
                            Exit While
                        End If
                    End If
                End If
            End While
            sql_readrec.Close()
            sql_cnn.Close()

            ' After closing, the command is detached from its connection and transaction. The
            ' Finally block closes the reader and connection again, and closing an already-closed
            ' OLE DB reader or connection does not throw.
            With sql_cmdrec
                .Connection = Nothing
                .Transaction = Nothing
            End With

            err_str = ""
        Catch ex As Exception
            err_str = ex.Message

            ' A missing file or table (messages containing 見つかりません or Could not find file) is
            ' passed over silently, and any other error is shown. In both cases rtn1 stays 1, so
            ' the function returns 0.
            If Not InStr(err_str, "見つかりません") = 0 Or _
                Not InStr(err_str, "Could not find file") = 0 Then

            Else
                MessageBox.Show(err_str + Chr(10) + " テーブル '" + tbl_name + " エラー", "エラー", MessageBoxButtons.OK, MessageBoxIcon.Stop)
            End If
        Finally
            ' Runs on both the success and the exception path. A reader or connection still
            ' Nothing because the exception came early is skipped.
            If Not sql_readrec Is Nothing Then sql_readrec.Close()
            If Not sql_cnn Is Nothing Then sql_cnn.Close()
        End Try

        ' rtn1 is still 1 unless the 令和 row was reached, so every other outcome returns 0
        ' regardless of odt1.
        If rtn1 Then
            odt1 = 0
        End If


        和暦_chk = odt1

    End Function
    ''' <summary>
    ''' Runs one DDL or action statement through DAO's Database.Execute. On success it returns 0
    ''' with ER_String empty. On any exception it returns -1 and puts the exception message in
    ''' ER_String. It shows nothing itself, so each caller decides whether and how to report a
    ''' failure.
    ''' </summary>
    Function DAOexSQL(ByVal HDB As dao.Database, ByVal SQL As String, ByRef ER_String As String) As Integer

        Dim result As Integer = 0

        result = 0
        ' Cleared up front so that a message from an earlier call never carries over into this
        ' one.
        ER_String = ""

        Try
            HDB.Execute(SQL)
            result = 0

            ER_String = ""

        Catch ex As Exception
            result = -1
            ER_String = ex.Message
        End Try

        DAOexSQL = result
    End Function

    ''' <summary>
    ''' Opens the Jet database at jetDBPathname with a new DAO DBEngine and hands the Database back
    ''' through DAODB. Returns 0 on success. On failure it shows a message naming the path, leaves
    ''' DAODB as Nothing and returns -1. The caller owns the returned handle and must Close it.
    ''' </summary>
    Function DAODB_OPen(ByRef DAODB As dao.Database) As Integer

        Dim DBName As String
        Dim DBEngine As dao.DBEngine
        Dim Err_String As String

        Dim Err_Code As Integer = 1

        Dim PMHDB As dao.Database

        DBName = jetDBPathname

        DBEngine = New dao.DBEngine

        Err_String = ""

        ' Cleared before the attempt, so a caller never receives a stale handle when opening
        ' fails.
        DAODB = Nothing
        Try
            PMHDB = DBEngine.OpenDatabase(DBName)
            Err_Code = 0

        Catch ex As Exception
            Err_Code = -1

            Err_String = ex.Message
        End Try

        ' At this point Err_Code is either 0 or -1, because the Try block always overwrites the
        ' starting value 1.
        If Err_Code Then
            MsgBox("データベースファイル '" + DBName + " ' OPEN エラー", MsgBoxStyle.Information)
            DAODB_OPen = Err_Code
            Exit Function
        End If

        ' The handle is passed out only after a successful open.
        DAODB = PMHDB

        DAODB_OPen = Err_Code

    End Function


    ''' <summary>
    ''' Follows the JichiuBackDAO_OPen steps, with 出納明細 as the default name. Rows are keyed by (年度,
    ''' 登録番号), so a 登録番号 may repeat across years but only once within a year, whatever its 入出. Two
    ''' non-unique indexes cover 年度 and 入出 together with either 起票日 or 確定日.
    ''' </summary>
    Function JichiDAO01_Open(ByVal TblName As String _
                        , ByVal act As Integer) As Integer
        Dim SQL1 As String = ""
        Dim SQL2 As String = ""

        Dim ER_String As String = ""

        Dim hTable As dao.Recordset
        Dim PMHDB As dao.Database

        Dim result As Integer = 0

        Dim condition As Long = 0


        Dim TableName As String = ""


        result = DAODB_OPen(PMHDB)

        If result <> 0 Then
            If (Not PMHDB Is Nothing) Then
                If VALMEDEX_DBG Then
                    MsgBox("PMHDB.Close()", MsgBoxStyle.Information)
                End If
                PMHDB.Close()
                PMHDB = Nothing
            End If
            JichiDAO01_Open = result
            Exit Function
        End If

        result = 0

        If Len(Trim(TblName)) > 0 Then
            TableName = TblName
        Else
            TableName = "出納明細"
        End If

        condition = 1

        Try
            hTable = PMHDB.OpenRecordset(TableName, dao.RecordsetTypeEnum.dbOpenDynaset)
        Catch ex As Exception
            condition = 0
        End Try

        If Not hTable Is Nothing Then
            If VALMEDEX_DBG Then
                MsgBox("hTable.Close()", MsgBoxStyle.Information)
            End If
            hTable.Close()
            hTable = Nothing
        End If

        If condition Then
            result = 0

            If act Then
                SQL1 = "DROP TABLE " & TableName & ";"
                result = DAOexSQL(PMHDB, SQL1, ER_String)
            End If

            If (Not PMHDB Is Nothing) Then
                If VALMEDEX_DBG Then
                    MsgBox("PMHDB.Close()", MsgBoxStyle.Information)
                End If
                PMHDB.Close()
                PMHDB = Nothing
            End If

            JichiDAO01_Open = result
            Exit Function
        End If


        SQL1 = "CREATE TABLE " & TableName & " ("


        ' The amount columns are Int (32-bit), so 収入金額, 支出金額 and 差引残額 each lie between -2147483648
        ' and 2147483647. 年度, 入出, 款 and 項 are SmallInt.
        SQL1 = SQL1 & " 年度         SmallInt"
        SQL1 = SQL1 & ",入出         SmallInt"
        SQL1 = SQL1 & ",登録番号     Int"
        SQL1 = SQL1 & ",起票日       DateTime"
        SQL1 = SQL1 & ",確定日       DateTime"
        SQL1 = SQL1 & ",款           SmallInt"
        SQL1 = SQL1 & ",項           SmallInt"
        SQL1 = SQL1 & ",摘要         char(200)"
        SQL1 = SQL1 & ",収入金額     Int"
        SQL1 = SQL1 & ",支出金額     Int"
        SQL1 = SQL1 & ",差引残額     Int"
        SQL1 = SQL1 & ",更新担当者   SmallInt"
        SQL1 = SQL1 & ",最終更新日付       DateTime"
        SQL1 = SQL1 & ",初回データ登録日    DateTime)"

        result = DAOexSQL(PMHDB, SQL1, ER_String)

        ' Each index step runs only if every earlier step returned 0. The first failure stops the
        ' chain, and its -1 reaches the message below.
        If result = 0 Then
            'テーブルのインデックス
            SQL2 = "CREATE UNIQUE INDEX theIndex ON " & TableName _
                              & " (年度,登録番号) WITH PRIMARY"
            result = DAOexSQL(PMHDB, SQL2, ER_String)
        End If
        If result = 0 Then
            'テーブルのインデックス
            SQL2 = "CREATE INDEX Index1 ON " & TableName _
                              & " (年度,入出,起票日)"
            result = DAOexSQL(PMHDB, SQL2, ER_String)
        End If
        If result = 0 Then
            'テーブルのインデックス
            SQL2 = "CREATE INDEX Index2 ON " & TableName _
                              & " (年度,入出,確定日)"
            result = DAOexSQL(PMHDB, SQL2, ER_String)
        End If

        ' A failure after CREATE TABLE leaves the table with only the indexes built so far.
        ' Because the table now exists, a later call with act zero will not add the missing ones.
        If result Then
            MsgBox(Str(Err.Number) + ":" + Err.Description + Chr(13) + "テーブル '" + TableName + "' を作成できませんでした。", 64)
        End If

        PMHDB.Close()
        JichiDAO01_Open = result

    End Function

    ''' <summary>
    ''' Follows the same steps, with 費目マスタ as the default name. The key (年度, 入出, 款, 項) allows one
    ''' row per 項 under each 款 for a given year and 入出. Index1 is non-unique, so 款費目名 may repeat.
    ''' </summary>
    Function JichiHDAO01_Open(ByVal TblName As String _
                        , ByVal act As Integer) As Integer
        Dim SQL1 As String = ""
        Dim SQL2 As String = ""

        Dim ER_String As String = ""

        Dim hTable As dao.Recordset
        Dim PMHDB As dao.Database

        Dim result As Integer = 0

        Dim condition As Long = 0


        Dim TableName As String = ""


        result = DAODB_OPen(PMHDB)

        If result <> 0 Then
            If (Not PMHDB Is Nothing) Then
                If VALMEDEX_DBG Then
                    MsgBox("PMHDB.Close()", MsgBoxStyle.Information)
                End If
                PMHDB.Close()
                PMHDB = Nothing
            End If
            JichiHDAO01_Open = result
            Exit Function
        End If

        result = 0

        If Len(Trim(TblName)) > 0 Then
            TableName = TblName
        Else
            TableName = "費目マスタ"
        End If

        condition = 1

        Try
            hTable = PMHDB.OpenRecordset(TableName, dao.RecordsetTypeEnum.dbOpenDynaset)
        Catch ex As Exception
            condition = 0
        End Try

        If Not hTable Is Nothing Then
            If VALMEDEX_DBG Then
                MsgBox("hTable.Close()", MsgBoxStyle.Information)
            End If
            hTable.Close()
            hTable = Nothing
        End If

        If condition Then
            result = 0

            If act Then
                SQL1 = "DROP TABLE " & TableName & ";"
                result = DAOexSQL(PMHDB, SQL1, ER_String)
            End If

            If (Not PMHDB Is Nothing) Then
                If VALMEDEX_DBG Then
                    MsgBox("PMHDB.Close()", MsgBoxStyle.Information)
                End If
                PMHDB.Close()
                PMHDB = Nothing
            End If

            JichiHDAO01_Open = result
            Exit Function
        End If


        SQL1 = "CREATE TABLE " & TableName & " ("


        SQL1 = SQL1 & " 年度          SmallInt"
        SQL1 = SQL1 & ",入出          SmallInt"
        SQL1 = SQL1 & ",款            SmallInt"
        SQL1 = SQL1 & ",項            SmallInt"
        SQL1 = SQL1 & ",款費目名      char(80)"
        SQL1 = SQL1 & ",項費目名      char(80)"
        SQL1 = SQL1 & ",予算額        Int"
        SQL1 = SQL1 & ",決算額        Int"
        ' 出力 and 前年繰越費目 are SmallInt flags or codes stored with each row. Nothing in this module
        ' reads them.
        SQL1 = SQL1 & ",出力         SmallInt"
        SQL1 = SQL1 & ",前年繰越費目 SmallInt"

        SQL1 = SQL1 & ",更新担当者   SmallInt"
        SQL1 = SQL1 & ",最終更新日付       DateTime"
        SQL1 = SQL1 & ",初回データ登録日    DateTime)"

        result = DAOexSQL(PMHDB, SQL1, ER_String)

        ' The primary key comes first, then Index1, each gated on the previous result.
        If result = 0 Then
            'テーブルのインデックス

            SQL2 = "CREATE UNIQUE INDEX theIndex ON " & TableName _
                              & " (年度,入出,款,項) WITH PRIMARY"
            result = DAOexSQL(PMHDB, SQL2, ER_String)

        End If
        If result = 0 Then
            'テーブルのインデックス
            SQL2 = "CREATE INDEX Index1 ON " & TableName _
                              & " (年度,入出,款費目名)"
            result = DAOexSQL(PMHDB, SQL2, ER_String)
        End If

        If result Then
            MsgBox(Str(Err.Number) + ":" + Err.Description + Chr(13) + "テーブル '" + TableName + "' を作成できませんでした。", 64)
        End If

        PMHDB.Close()
        JichiHDAO01_Open = result

    End Function

    ''' <summary>
    ''' Follows the same steps, with 担当者マスタ as the default name. 担当NO is unique only within a 年度.
    ''' Separate non-unique indexes cover 担当者名 and カナ名, so duplicate names are allowed.
    ''' </summary>
    Function JichiHDAO02_Open(ByVal TblName As String _
                        , ByVal act As Integer) As Integer
        Dim SQL1 As String = ""
        Dim SQL2 As String = ""

        Dim ER_String As String = ""

        Dim hTable As dao.Recordset
        Dim PMHDB As dao.Database

        Dim result As Integer = 0

        Dim condition As Long = 0


        Dim TableName As String = ""


        result = DAODB_OPen(PMHDB)

        If result <> 0 Then
            If (Not PMHDB Is Nothing) Then
                If VALMEDEX_DBG Then
                    MsgBox("PMHDB.Close()", MsgBoxStyle.Information)
                End If
                PMHDB.Close()
                PMHDB = Nothing
            End If
            JichiHDAO02_Open = result
            Exit Function
        End If

        result = 0

        If Len(Trim(TblName)) > 0 Then
            TableName = TblName
        Else
            TableName = "担当者マスタ"
        End If

        condition = 1

        Try
            hTable = PMHDB.OpenRecordset(TableName, dao.RecordsetTypeEnum.dbOpenDynaset)
        Catch ex As Exception
            condition = 0
        End Try

        If Not hTable Is Nothing Then
            If VALMEDEX_DBG Then
                MsgBox("hTable.Close()", MsgBoxStyle.Information)
            End If
            hTable.Close()
            hTable = Nothing
        End If

        If condition Then
            result = 0

            If act Then
                SQL1 = "DROP TABLE " & TableName & ";"
                result = DAOexSQL(PMHDB, SQL1, ER_String)
            End If

            If (Not PMHDB Is Nothing) Then
                If VALMEDEX_DBG Then
                    MsgBox("PMHDB.Close()", MsgBoxStyle.Information)
                End If
                PMHDB.Close()
                PMHDB = Nothing
            End If

            JichiHDAO02_Open = result
            Exit Function
        End If


        SQL1 = "CREATE TABLE " & TableName & " ("


        SQL1 = SQL1 & " 年度          SmallInt"
        SQL1 = SQL1 & ",担当NO        SmallInt"
        ' Text columns have fixed declared sizes: 30 characters for names and addresses, 10 for
        ' 郵便番号 and 15 for each phone column.
        SQL1 = SQL1 & ",カナ名        char(30)"
        SQL1 = SQL1 & ",担当者名      char(30)"
        SQL1 = SQL1 & ",郵便番号      char(10)"
        SQL1 = SQL1 & ",住所1         char(30)"
        SQL1 = SQL1 & ",住所2         char(30)"
        SQL1 = SQL1 & ",住所3         char(30)"
        SQL1 = SQL1 & ",自宅電話      char(15)"
        SQL1 = SQL1 & ",携帯電話      char(15)"

        SQL1 = SQL1 & ",更新担当者        SmallInt"
        SQL1 = SQL1 & ",最終更新日付      DateTime"
        SQL1 = SQL1 & ",初回データ登録日  DateTime)"

        result = DAOexSQL(PMHDB, SQL1, ER_String)

        ' The same 担当NO may appear in different years, because 年度 leads the key.
        If result = 0 Then
            'テーブルのインデックス

            SQL2 = "CREATE UNIQUE INDEX theIndex ON " & TableName _
                              & " (年度,担当NO) WITH PRIMARY"
            result = DAOexSQL(PMHDB, SQL2, ER_String)

        End If

        ' Index1 and Index2 are built only after the primary key succeeds, and Index2 only after
        ' Index1.
        If result = 0 Then
            'テーブルのインデックス

            SQL2 = "CREATE INDEX Index1 ON " & TableName _
                              & " (担当者名)"
            result = DAOexSQL(PMHDB, SQL2, ER_String)

        End If

        If result = 0 Then
            'テーブルのインデックス

            SQL2 = "CREATE INDEX Index2 ON " & TableName _
                              & " (カナ名)"
            result = DAOexSQL(PMHDB, SQL2, ER_String)

        End If
        If result Then
            MsgBox(Str(Err.Number) + ":" + Err.Description + Chr(13) + "テーブル '" + TableName + "' を作成できませんでした。", 64)
        End If

        PMHDB.Close()
        JichiHDAO02_Open = result

    End Function


    ''' <summary>
    ''' Follows the same steps, with 対象年度 as the default name. The table holds one row per 年度, with
    ''' two DateTime bounds and a SmallInt NOW_FLG.
    ''' </summary>
    Function JichiHDAO03_Open(ByVal TblName As String _
                        , ByVal act As Integer) As Integer
        Dim SQL1 As String = ""
        Dim SQL2 As String = ""

        Dim ER_String As String = ""

        Dim hTable As dao.Recordset
        Dim PMHDB As dao.Database

        Dim result As Integer = 0

        Dim condition As Long = 0


        Dim TableName As String = ""


        result = DAODB_OPen(PMHDB)

        If result <> 0 Then
            If (Not PMHDB Is Nothing) Then
                If VALMEDEX_DBG Then
                    MsgBox("PMHDB.Close()", MsgBoxStyle.Information)
                End If
                PMHDB.Close()
                PMHDB = Nothing
            End If
            JichiHDAO03_Open = result
            Exit Function
        End If

        result = 0

        If Len(Trim(TblName)) > 0 Then
            TableName = TblName
        Else
            TableName = "対象年度"
        End If

        condition = 1

        Try
            hTable = PMHDB.OpenRecordset(TableName, dao.RecordsetTypeEnum.dbOpenDynaset)
        Catch ex As Exception
            condition = 0
        End Try

        If Not hTable Is Nothing Then
            If VALMEDEX_DBG Then
                MsgBox("hTable.Close()", MsgBoxStyle.Information)
            End If
            hTable.Close()
            hTable = Nothing
        End If

        If condition Then
            result = 0

            If act Then
                SQL1 = "DROP TABLE " & TableName & ";"
                result = DAOexSQL(PMHDB, SQL1, ER_String)
            End If

            If (Not PMHDB Is Nothing) Then
                If VALMEDEX_DBG Then
                    MsgBox("PMHDB.Close()", MsgBoxStyle.Information)
                End If
                PMHDB.Close()
                PMHDB = Nothing
            End If

            JichiHDAO03_Open = result
            Exit Function
        End If


        SQL1 = "CREATE TABLE " & TableName & " ("


        SQL1 = SQL1 & " 年度          SmallInt"
        SQL1 = SQL1 & ",開始年月日    DateTime"
        SQL1 = SQL1 & ",終了年月日    DateTime"
        SQL1 = SQL1 & ",NOW_FLG       SmallInt"

        SQL1 = SQL1 & ",更新担当者   SmallInt"
        SQL1 = SQL1 & ",最終更新日付       DateTime"
        SQL1 = SQL1 & ",初回データ登録日    DateTime)"

        result = DAOexSQL(PMHDB, SQL1, ER_String)

        ' With 年度 as the only key column, a second row for the same year is rejected.
        If result = 0 Then
            'テーブルのインデックス
            SQL2 = "CREATE UNIQUE INDEX theIndex ON " & TableName _
                              & " (年度) WITH PRIMARY"
            result = DAOexSQL(PMHDB, SQL2, ER_String)
        End If

        If result Then
            MsgBox(Str(Err.Number) + ":" + Err.Description + Chr(13) + "テーブル '" + TableName + "' を作成できませんでした。", 64)
        End If

        PMHDB.Close()
        JichiHDAO03_Open = result

    End Function

    ''' <summary>
    ''' Follows the same steps, with 繰越情報 as the default name. The table holds one row per 年度 with
    ''' four Int amount columns.
    ''' </summary>
    Function JichiHDAO04_Open(ByVal TblName As String _
                        , ByVal act As Integer) As Integer
        Dim SQL1 As String = ""
        Dim SQL2 As String = ""

        Dim ER_String As String = ""

        Dim hTable As dao.Recordset
        Dim PMHDB As dao.Database

        Dim result As Integer = 0

        Dim condition As Long = 0


        Dim TableName As String = ""


        result = DAODB_OPen(PMHDB)

        If result <> 0 Then
            If (Not PMHDB Is Nothing) Then
                If VALMEDEX_DBG Then
                    MsgBox("PMHDB.Close()", MsgBoxStyle.Information)
                End If
                PMHDB.Close()
                PMHDB = Nothing
            End If
            JichiHDAO04_Open = result
            Exit Function
        End If

        result = 0

        If Len(Trim(TblName)) > 0 Then
            TableName = TblName
        Else
            TableName = "繰越情報"
        End If

        condition = 1

        Try
            hTable = PMHDB.OpenRecordset(TableName, dao.RecordsetTypeEnum.dbOpenDynaset)
        Catch ex As Exception
            condition = 0
        End Try

        If Not hTable Is Nothing Then
            If VALMEDEX_DBG Then
                MsgBox("hTable.Close()", MsgBoxStyle.Information)
            End If
            hTable.Close()
            hTable = Nothing
        End If

        If condition Then
            result = 0

            If act Then
                SQL1 = "DROP TABLE " & TableName & ";"
                result = DAOexSQL(PMHDB, SQL1, ER_String)
            End If

            If (Not PMHDB Is Nothing) Then
                If VALMEDEX_DBG Then
                    MsgBox("PMHDB.Close()", MsgBoxStyle.Information)
                End If
                PMHDB.Close()
                PMHDB = Nothing
            End If

            JichiHDAO04_Open = result
            Exit Function
        End If


        SQL1 = "CREATE TABLE " & TableName & " ("


        SQL1 = SQL1 & " 年度         SmallInt"
        SQL1 = SQL1 & ",前年繰越額   Int"
        SQL1 = SQL1 & ",収入額       Int"
        SQL1 = SQL1 & ",支出額       Int"
        SQL1 = SQL1 & ",翌年繰越額   Int"

        SQL1 = SQL1 & ",更新担当者   SmallInt"
        SQL1 = SQL1 & ",最終更新日付       DateTime"
        SQL1 = SQL1 & ",初回データ登録日    DateTime)"

        result = DAOexSQL(PMHDB, SQL1, ER_String)

        ' Keyed on 年度 alone, like 対象年度 and 年度日付.
        If result = 0 Then
            'テーブルのインデックス
            SQL2 = "CREATE UNIQUE INDEX theIndex ON " & TableName _
                              & " (年度) WITH PRIMARY"
            result = DAOexSQL(PMHDB, SQL2, ER_String)
        End If

        If result Then
            MsgBox(Str(Err.Number) + ":" + Err.Description + Chr(13) + "テーブル '" + TableName + "' を作成できませんでした。", 64)
        End If

        PMHDB.Close()
        JichiHDAO04_Open = result

    End Function

    ''' <summary>
    ''' Follows the same steps, with 自治会名称 as the default name. The table holds one row per 登録番号
    ''' with a 100-character 自治会名.
    ''' </summary>
    Function JichiHDAO05_Open(ByVal TblName As String _
                        , ByVal act As Integer) As Integer
        Dim SQL1 As String = ""
        Dim SQL2 As String = ""

        Dim ER_String As String = ""

        Dim hTable As dao.Recordset
        Dim PMHDB As dao.Database

        Dim result As Integer = 0

        Dim condition As Long = 0


        Dim TableName As String = ""


        result = DAODB_OPen(PMHDB)

        If result <> 0 Then
            If (Not PMHDB Is Nothing) Then
                If VALMEDEX_DBG Then
                    MsgBox("PMHDB.Close()", MsgBoxStyle.Information)
                End If
                PMHDB.Close()
                PMHDB = Nothing
            End If
            JichiHDAO05_Open = result
            Exit Function
        End If

        result = 0

        If Len(Trim(TblName)) > 0 Then
            TableName = TblName
        Else
            TableName = "自治会名称"
        End If

        condition = 1

        Try
            hTable = PMHDB.OpenRecordset(TableName, dao.RecordsetTypeEnum.dbOpenDynaset)
        Catch ex As Exception
            condition = 0
        End Try

        If Not hTable Is Nothing Then
            If VALMEDEX_DBG Then
                MsgBox("hTable.Close()", MsgBoxStyle.Information)
            End If
            hTable.Close()
            hTable = Nothing
        End If

        If condition Then
            result = 0

            If act Then
                SQL1 = "DROP TABLE " & TableName & ";"
                result = DAOexSQL(PMHDB, SQL1, ER_String)
            End If

            If (Not PMHDB Is Nothing) Then
                If VALMEDEX_DBG Then
                    MsgBox("PMHDB.Close()", MsgBoxStyle.Information)
                End If
                PMHDB.Close()
                PMHDB = Nothing
            End If

            JichiHDAO05_Open = result
            Exit Function
        End If


        SQL1 = "CREATE TABLE " & TableName & " ("


        SQL1 = SQL1 & " 登録番号      SmallInt"
        SQL1 = SQL1 & ",自治会名      char(100)"
        SQL1 = SQL1 & ",更新担当者   SmallInt"
        SQL1 = SQL1 & ",最終更新日付       DateTime"
        SQL1 = SQL1 & ",初回データ登録日    DateTime)"

        result = DAOexSQL(PMHDB, SQL1, ER_String)

        ' The key is 登録番号 alone.
        If result = 0 Then
            'テーブルのインデックス
            SQL2 = "CREATE UNIQUE INDEX theIndex ON " & TableName _
                              & " (登録番号) WITH PRIMARY"
            result = DAOexSQL(PMHDB, SQL2, ER_String)
        End If

        If result Then
            MsgBox(Str(Err.Number) + ":" + Err.Description + Chr(13) + "テーブル '" + TableName + "' を作成できませんでした。", 64)
        End If

        PMHDB.Close()
        JichiHDAO05_Open = result

    End Function

    ''' <summary>
    ''' Follows the same steps, with 頁行数 as the default name. The table holds one row per 登録番号 with
    ''' a SmallInt 行数.
    ''' </summary>
    Function JichiHDAO06_Open(ByVal TblName As String _
                        , ByVal act As Integer) As Integer
        Dim SQL1 As String = ""
        Dim SQL2 As String = ""

        Dim ER_String As String = ""

        Dim hTable As dao.Recordset
        Dim PMHDB As dao.Database

        Dim result As Integer = 0

        Dim condition As Long = 0


        Dim TableName As String = ""


        result = DAODB_OPen(PMHDB)

        If result <> 0 Then
            If (Not PMHDB Is Nothing) Then
                If VALMEDEX_DBG Then
                    MsgBox("PMHDB.Close()", MsgBoxStyle.Information)
                End If
                PMHDB.Close()
                PMHDB = Nothing
            End If
            JichiHDAO06_Open = result
            Exit Function
        End If

        result = 0

        If Len(Trim(TblName)) > 0 Then
            TableName = TblName
        Else
            TableName = "頁行数"
        End If

        condition = 1

        Try
            hTable = PMHDB.OpenRecordset(TableName, dao.RecordsetTypeEnum.dbOpenDynaset)
        Catch ex As Exception
            condition = 0
        End Try

        If Not hTable Is Nothing Then
            If VALMEDEX_DBG Then
                MsgBox("hTable.Close()", MsgBoxStyle.Information)
            End If
            hTable.Close()
            hTable = Nothing
        End If

        If condition Then
            result = 0

            If act Then
                SQL1 = "DROP TABLE " & TableName & ";"
                result = DAOexSQL(PMHDB, SQL1, ER_String)
            End If

            If (Not PMHDB Is Nothing) Then
                If VALMEDEX_DBG Then
                    MsgBox("PMHDB.Close()", MsgBoxStyle.Information)
                End If
                PMHDB.Close()
                PMHDB = Nothing
            End If

            JichiHDAO06_Open = result
            Exit Function
        End If


        SQL1 = "CREATE TABLE " & TableName & " ("


        SQL1 = SQL1 & " 登録番号  SmallInt"
        SQL1 = SQL1 & ",行数      SmallInt"
        SQL1 = SQL1 & ",更新担当者   SmallInt"
        SQL1 = SQL1 & ",最終更新日付       DateTime"
        SQL1 = SQL1 & ",初回データ登録日    DateTime)"

        result = DAOexSQL(PMHDB, SQL1, ER_String)

        ' The key is 登録番号 alone.
        If result = 0 Then
            'テーブルのインデックス
            SQL2 = "CREATE UNIQUE INDEX theIndex ON " & TableName _
                              & " (登録番号) WITH PRIMARY"
            result = DAOexSQL(PMHDB, SQL2, ER_String)
        End If

        If result Then
            MsgBox(Str(Err.Number) + ":" + Err.Description + Chr(13) + "テーブル '" + TableName + "' を作成できませんでした。", 64)
        End If

        PMHDB.Close()
        JichiHDAO06_Open = result

    End Function

    ''' <summary>
    ''' Follows the same steps, with 予算書 as the default name. The key (年度, 行番号, 入出) lets the same
    ''' 行番号 appear once for each 入出 value within a year. 款費目名 is char(40) here, while 費目マスタ declares
    ''' it as char(80).
    ''' </summary>
    Function JichiHDAO11_Open(ByVal TblName As String _
                        , ByVal act As Integer) As Integer
        Dim SQL1 As String = ""
        Dim SQL2 As String = ""

        Dim ER_String As String = ""

        Dim hTable As dao.Recordset
        Dim PMHDB As dao.Database

        Dim result As Integer = 0

        Dim condition As Long = 0


        Dim TableName As String = ""


        result = DAODB_OPen(PMHDB)

        If result <> 0 Then
            If (Not PMHDB Is Nothing) Then
                If VALMEDEX_DBG Then
                    MsgBox("PMHDB.Close()", MsgBoxStyle.Information)
                End If
                PMHDB.Close()
                PMHDB = Nothing
            End If
            JichiHDAO11_Open = result
            Exit Function
        End If

        result = 0

        If Len(Trim(TblName)) > 0 Then
            TableName = TblName
        Else
            TableName = "予算書"
        End If

        condition = 1

        Try
            hTable = PMHDB.OpenRecordset(TableName, dao.RecordsetTypeEnum.dbOpenDynaset)
        Catch ex As Exception
            condition = 0
        End Try

        If Not hTable Is Nothing Then
            If VALMEDEX_DBG Then
                MsgBox("hTable.Close()", MsgBoxStyle.Information)
            End If
            hTable.Close()
            hTable = Nothing
        End If

        If condition Then
            result = 0

            If act Then
                SQL1 = "DROP TABLE " & TableName & ";"
                result = DAOexSQL(PMHDB, SQL1, ER_String)
            End If

            If (Not PMHDB Is Nothing) Then
                If VALMEDEX_DBG Then
                    MsgBox("PMHDB.Close()", MsgBoxStyle.Information)
                End If
                PMHDB.Close()
                PMHDB = Nothing
            End If

            JichiHDAO11_Open = result
            Exit Function
        End If


        SQL1 = "CREATE TABLE " & TableName & " ("


        SQL1 = SQL1 & " 年度          SmallInt"
        SQL1 = SQL1 & ",行番号        Int"
        SQL1 = SQL1 & ",入出          SmallInt"
        SQL1 = SQL1 & ",款            SmallInt"
        SQL1 = SQL1 & ",款費目名      char(40)"
        SQL1 = SQL1 & ",予算額        Int"
        SQL1 = SQL1 & ",前年予算額    Int"
        SQL1 = SQL1 & ",増減          Int"
        SQL1 = SQL1 & ",説明          char(100)"

        SQL1 = SQL1 & ",更新担当者   SmallInt"
        SQL1 = SQL1 & ",最終更新日付       DateTime"
        SQL1 = SQL1 & ",初回データ登録日    DateTime)"

        result = DAOexSQL(PMHDB, SQL1, ER_String)

        ' 行番号 is Int, not SmallInt, so line numbers are not capped at 32767.
        If result = 0 Then
            'テーブルのインデックス
            SQL2 = "CREATE UNIQUE INDEX theIndex ON " & TableName _
                              & " (年度,行番号,入出) WITH PRIMARY"
            result = DAOexSQL(PMHDB, SQL2, ER_String)
        End If

        If result Then
            MsgBox(Str(Err.Number) + ":" + Err.Description + Chr(13) + "テーブル '" + TableName + "' を作成できませんでした。", 64)
        End If

        PMHDB.Close()
        JichiHDAO11_Open = result

    End Function

    ''' <summary>
    ''' Follows the same steps, with 決算書 as the default name. The key is the same as 予算書's. The
    ''' columns match 予算書 except that 決算額 takes the place of 前年予算額.
    ''' </summary>
    Function JichiHDAO12_Open(ByVal TblName As String _
                        , ByVal act As Integer) As Integer
        Dim SQL1 As String = ""
        Dim SQL2 As String = ""

        Dim ER_String As String = ""

        Dim hTable As dao.Recordset
        Dim PMHDB As dao.Database

        Dim result As Integer = 0

        Dim condition As Long = 0


        Dim TableName As String = ""


        result = DAODB_OPen(PMHDB)

        If result <> 0 Then
            If (Not PMHDB Is Nothing) Then
                If VALMEDEX_DBG Then
                    MsgBox("PMHDB.Close()", MsgBoxStyle.Information)
                End If
                PMHDB.Close()
                PMHDB = Nothing
            End If
            JichiHDAO12_Open = result
            Exit Function
        End If

        result = 0

        If Len(Trim(TblName)) > 0 Then
            TableName = TblName
        Else
            TableName = "決算書"
        End If

        condition = 1

        Try
            hTable = PMHDB.OpenRecordset(TableName, dao.RecordsetTypeEnum.dbOpenDynaset)
        Catch ex As Exception
            condition = 0
        End Try

        If Not hTable Is Nothing Then
            If VALMEDEX_DBG Then
                MsgBox("hTable.Close()", MsgBoxStyle.Information)
            End If
            hTable.Close()
            hTable = Nothing
        End If

        If condition Then
            result = 0

            If act Then
                SQL1 = "DROP TABLE " & TableName & ";"
                result = DAOexSQL(PMHDB, SQL1, ER_String)
            End If

            If (Not PMHDB Is Nothing) Then
                If VALMEDEX_DBG Then
                    MsgBox("PMHDB.Close()", MsgBoxStyle.Information)
                End If
                PMHDB.Close()
                PMHDB = Nothing
            End If

            JichiHDAO12_Open = result
            Exit Function
        End If


        SQL1 = "CREATE TABLE " & TableName & " ("


        SQL1 = SQL1 & " 年度          SmallInt"
        SQL1 = SQL1 & ",行番号        Int"
        SQL1 = SQL1 & ",入出          SmallInt"
        SQL1 = SQL1 & ",款            SmallInt"
        SQL1 = SQL1 & ",款費目名      char(40)"
        SQL1 = SQL1 & ",予算額        Int"
        SQL1 = SQL1 & ",決算額        Int"
        SQL1 = SQL1 & ",増減          Int"
        SQL1 = SQL1 & ",説明          char(100)"

        SQL1 = SQL1 & ",更新担当者   SmallInt"
        SQL1 = SQL1 & ",最終更新日付       DateTime"
        SQL1 = SQL1 & ",初回データ登録日    DateTime)"

        result = DAOexSQL(PMHDB, SQL1, ER_String)

        ' The key is (年度, 行番号, 入出), as in 予算書.
        If result = 0 Then
            'テーブルのインデックス
            SQL2 = "CREATE UNIQUE INDEX theIndex ON " & TableName _
                              & " (年度,行番号,入出) WITH PRIMARY"
            result = DAOexSQL(PMHDB, SQL2, ER_String)
        End If

        If result Then
            MsgBox(Str(Err.Number) + ":" + Err.Description + Chr(13) + "テーブル '" + TableName + "' を作成できませんでした。", 64)
        End If

        PMHDB.Close()
        JichiHDAO12_Open = result

    End Function

    ''' <summary>
    ''' Follows the same steps, with 和暦マスタ as the default name, keyed by 年号NO. This is the table
    ''' 和暦_chk reads in 年号NO order. Unlike the other builders, it has no 更新担当者 column.
    ''' </summary>
    Function 和暦DAO_Open(ByVal TblName As String _
                        , ByVal act As Integer) As Integer
        Dim SQL1 As String = ""
        Dim SQL2 As String = ""

        Dim ER_String As String = ""

        Dim hTable As dao.Recordset
        Dim PMHDB As dao.Database

        Dim result As Integer = 0

        Dim condition As Long = 0


        Dim TableName As String = ""


        result = DAODB_OPen(PMHDB)

        If result <> 0 Then
            If (Not PMHDB Is Nothing) Then
                If VALMEDEX_DBG Then
                    MsgBox("PMHDB.Close()", MsgBoxStyle.Information)
                End If
                PMHDB.Close()
                PMHDB = Nothing
            End If
            和暦DAO_Open = result
            Exit Function
        End If

        result = 0

        If Len(Trim(TblName)) > 0 Then
            TableName = TblName
        Else
            TableName = "和暦マスタ"
        End If

        condition = 1

        Try
            hTable = PMHDB.OpenRecordset(TableName, dao.RecordsetTypeEnum.dbOpenDynaset)
        Catch ex As Exception
            condition = 0
        End Try

        If Not hTable Is Nothing Then
            If VALMEDEX_DBG Then
                MsgBox("hTable.Close()", MsgBoxStyle.Information)
            End If
            hTable.Close()
            hTable = Nothing
        End If

        If condition Then
            result = 0

            If act Then
                SQL1 = "DROP TABLE " & TableName & ";"
                result = DAOexSQL(PMHDB, SQL1, ER_String)
            End If

            If (Not PMHDB Is Nothing) Then
                If VALMEDEX_DBG Then
                    MsgBox("PMHDB.Close()", MsgBoxStyle.Information)
                End If
                PMHDB.Close()
                PMHDB = Nothing
            End If

            和暦DAO_Open = result
            Exit Function
        End If


        SQL1 = "CREATE TABLE " & TableName & " ("

        SQL1 = SQL1 & "年号NO SmallInt"
        SQL1 = SQL1 & ",和暦名  char(10)"
        ' 開始西暦 is DateTime here. 和暦_chk therefore sees its string form, not stored text.
        SQL1 = SQL1 & ",開始西暦 Datetime"
        SQL1 = SQL1 & ",終了西暦 Datetime"
        SQL1 = SQL1 & ",西暦 SmallInt"
        SQL1 = SQL1 & ",予備  char(10)"
        SQL1 = SQL1 & ",最終更新日付       DateTime"
        SQL1 = SQL1 & ",初回データ登録日   DateTime"

        SQL1 = SQL1 & ")"

        result = DAOexSQL(PMHDB, SQL1, ER_String)

        ' One row per 年号NO; 和暦名 has no uniqueness constraint.
        If result = 0 Then
            'テーブルのインデックス
            SQL2 = "CREATE UNIQUE INDEX theIndex ON " & TableName _
                              & " (年号NO) WITH PRIMARY"
            result = DAOexSQL(PMHDB, SQL2, ER_String)
        End If

        If result Then
            MsgBox(Str(Err.Number) + ":" + Err.Description + Chr(13) + "テーブル '" + TableName + "' を作成できませんでした。", 64)
        End If

        PMHDB.Close()
        和暦DAO_Open = result

    End Function


    ''' <summary>
    ''' Follows the same steps, with 年度日付 as the default name. The table holds one row per 年度 with a
    ''' single DateTime 年月日.
    ''' </summary>
    Function JichiHDAO50_Open(ByVal TblName As String _
                        , ByVal act As Integer) As Integer
        Dim SQL1 As String = ""
        Dim SQL2 As String = ""

        Dim ER_String As String = ""

        Dim hTable As dao.Recordset
        Dim PMHDB As dao.Database

        Dim result As Integer = 0

        Dim condition As Long = 0


        Dim TableName As String = ""


        result = DAODB_OPen(PMHDB)

        If result <> 0 Then
            If (Not PMHDB Is Nothing) Then
                If VALMEDEX_DBG Then
                    MsgBox("PMHDB.Close()", MsgBoxStyle.Information)
                End If
                PMHDB.Close()
                PMHDB = Nothing
            End If
            JichiHDAO50_Open = result
            Exit Function
        End If

        result = 0

        If Len(Trim(TblName)) > 0 Then
            TableName = TblName
        Else
            TableName = "年度日付"
        End If

        condition = 1

        Try
            hTable = PMHDB.OpenRecordset(TableName, dao.RecordsetTypeEnum.dbOpenDynaset)
        Catch ex As Exception
            condition = 0
        End Try

        If Not hTable Is Nothing Then
            If VALMEDEX_DBG Then
                MsgBox("hTable.Close()", MsgBoxStyle.Information)
            End If
            hTable.Close()
            hTable = Nothing
        End If

        If condition Then
            result = 0

            If act Then
                SQL1 = "DROP TABLE " & TableName & ";"
                result = DAOexSQL(PMHDB, SQL1, ER_String)
            End If

            If (Not PMHDB Is Nothing) Then
                If VALMEDEX_DBG Then
                    MsgBox("PMHDB.Close()", MsgBoxStyle.Information)
                End If
                PMHDB.Close()
                PMHDB = Nothing
            End If

            JichiHDAO50_Open = result
            Exit Function
        End If


        SQL1 = "CREATE TABLE " & TableName & " ("


        SQL1 = SQL1 & " 年度      SmallInt"
        SQL1 = SQL1 & ",年月日    DateTime"
        SQL1 = SQL1 & ",更新担当者   SmallInt"
        SQL1 = SQL1 & ",最終更新日付       DateTime"
        SQL1 = SQL1 & ",初回データ登録日    DateTime)"

        result = DAOexSQL(PMHDB, SQL1, ER_String)

        ' A second 年月日 for the same 年度 is rejected, because 年度 is the whole key.
        If result = 0 Then
            'テーブルのインデックス
            SQL2 = "CREATE UNIQUE INDEX theIndex ON " & TableName _
                              & " (年度) WITH PRIMARY"
            result = DAOexSQL(PMHDB, SQL2, ER_String)
        End If

        If result Then
            MsgBox(Str(Err.Number) + ":" + Err.Description + Chr(13) + "テーブル '" + TableName + "' を作成できませんでした。", 64)
        End If

        PMHDB.Close()
        JichiHDAO50_Open = result

    End Function

End Module
