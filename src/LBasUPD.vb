' Builds and runs single UPDATE statements against the tables of an OLE DB database, one public
' function per table or per column group, each returning 0 on success and 1 on error. Most
' functions follow one pattern. They call Access_JetSET to obtain a connection string in an
' MDBDB_F and concatenate a SET list and a WHERE key from the fields of the passed record. They
' then open an OleDbConnection, run ExecuteNonQuery and close. On an exception they store its
' message in the record's ER_String, show a stop-icon message box naming the table, and return 1.
' DBBackUP_GUPD instead hands its SQL to OLEexSQL, and 費目繰越GUPD chains two reads and one update
' rather than issuing SQL itself.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports System.Data.OleDb
Module LBasUPD
    '************************************************************************************************
    '　機能：バックアップフォルダテーブルの更新処理
    '　引数：LBasType.DBBackUP_F
    '　戻値：0：正常　１：エラー
    '　備考：
    '************************************************************************************************
    Public Function DBBackUP_GUPD(ByVal DA As LBasType.DBBackUP_F) As Integer


        ' Message buffer handed to OLEexSQL; it is local, so whatever text ends up in it is not
        ' passed back to the caller, who sees only the returned code.
        Dim W_EMSG As String = ""

        ' The three folder columns are overwritten together for the row whose 登録番号 matches; each
        ' value is trimmed before being passed through es.
        Dim wkSQLstr As String = "UPDATE BackUPFolder "

        wkSQLstr = wkSQLstr & " SET "
        wkSQLstr = wkSQLstr & "元フォルダ =" & es(Trim(DA.元フォルダ))
        wkSQLstr = wkSQLstr & ",MHDB =" & es(Trim(DA.MHDB))
        wkSQLstr = wkSQLstr & ",先フォルダ =" & es(Trim(DA.先フォルダ))
        ' 登録番号 is concatenated without quotes, so the key is compared as a number in the WHERE
        ' clause.
        wkSQLstr = wkSQLstr & " WHERE 登録番号 =" & DA.登録番号

        ' The result of OLEexSQL is returned unchanged, so the 0/1 contract in the header rests on
        ' that function; unlike the other updates here, no Try block, ER_String or message box
        ' appears in this function.
        DBBackUP_GUPD = OLEexSQL(wkSQLstr, W_EMSG)

    End Function
    '************************************************************************************************
    '　機能：和暦マスタテーブルの更新処理
    '　引数：LBasType.和暦_F
    '　戻値：0：正常　１：エラー
    '　備考：
    '************************************************************************************************
    Public Function 和暦_GUPD(ByRef DA As LBasType.和暦_F) As Integer
        Dim DALL As MDBDB_F
        Dim W_SORT As String
        Dim wkSQLstr, wkTBLName As String
        Dim OraDB_Command As OleDbCommand
        Dim OraDB_Connection As OleDbConnection
        Dim W_ERR, W_RSLL As Integer
        Dim W_EMSG, W_STRW As String
        Dim W_EMSGSET As String
        Dim W_PRM As String
        W_EMSG = ""
        wkTBLName = "和暦マスタ"
        W_ERR = 0
        W_RSLL = 0
        W_PRM = ""
        ' DALL.MDB_DBConection is read as the connection string in the Try block below, so this
        ' call has to come before the connection is created.
        Call Access_JetSET(DALL)
        ' ER_String is cleared first so a caller reusing the record does not see a message from an
        ' earlier failure; DA is ByRef, so this field and O_YMD reach the caller.
        DA.ER_String = ""

        ' Only this function picks the date delimiter from OGATA_SV: 0 gives the Access/Jet date
        ' literal form #...#, and any other value wraps dates in single quotes like strings. The
        ' choice is stored in DA.O_YMD and reused for all three date columns below.
        If OGATA_SV = 0 Then
            DA.O_YMD = "#"
        Else
            DA.O_YMD = "'"
        End If
        wkSQLstr = "UPDATE " & wkTBLName
        wkSQLstr = wkSQLstr & " SET "

        ' Text columns here are quoted by hand, doubling each single quote so the value cannot
        ' close the literal early; for example a 和暦名 of a'b becomes 'a''b'.
        wkSQLstr = wkSQLstr & "和暦名 ='" & Replace(Trim(DA.和暦名), "'", "''") & "'"
        ' With OGATA_SV = 0 a date is written as #yyyy/MM/dd#, so any time part is dropped; 終了西暦
        ' below uses the same form.
        wkSQLstr = wkSQLstr & ",開始西暦 =" & DA.O_YMD & Format(DA.開始西暦, "yyyy/MM/dd") & DA.O_YMD
        wkSQLstr = wkSQLstr & ",終了西暦 =" & DA.O_YMD & Format(DA.終了西暦, "yyyy/MM/dd") & DA.O_YMD
        wkSQLstr = wkSQLstr & ",西暦 =" & DA.西暦
        wkSQLstr = wkSQLstr & ",予備 ='" & Replace(Trim(DA.予備), "'", "''") & "'"
        ' 最終更新日付 is stamped with the current time down to the second, using the same delimiter as
        ' the other dates in this statement.
        wkSQLstr = wkSQLstr & ",最終更新日付=" & DA.O_YMD & Format(Now(), "yyyy/MM/dd HH:mm:ss") & DA.O_YMD
        ' 年号NO selects the row. If no row has that number, the statement affects nothing and the
        ' function still returns 0, because the affected-row count from ExecuteNonQuery is not
        ' examined.
        wkSQLstr = wkSQLstr & " WHERE 年号NO =" & DA.年号NO
        Try
            ' If creating the connection throws, OraDB_Connection stays Nothing, which is why the
            ' Finally block tests it before closing.
            OraDB_Connection = New OleDbConnection(DALL.MDB_DBConection)
            OraDB_Command = New OleDbCommand(wkSQLstr, OraDB_Connection)
            ' A CommandTimeout of 0 makes ADO.NET wait without limit for the statement to finish,
            ' so a locked table blocks the caller rather than raising a timeout.
            OraDB_Command.CommandTimeout = 0
            OraDB_Connection.Open()
            OraDB_Command.CommandText = wkSQLstr

            ' Runs the UPDATE; any provider error, such as a syntax error from a malformed value
            ' or a missing table, raises here and jumps to the Catch block with the connection
            ' still open.
            OraDB_Command.ExecuteNonQuery()

            ' The connection is closed here on success and again in Finally; calling Close on an
            ' already closed OleDbConnection does nothing, so the second call is harmless.
            OraDB_Connection.Close()

            ' Detaches the command from the now closed connection and from any transaction once
            ' the statement has run.
            With OraDB_Command
                .Connection = Nothing
                .Transaction = Nothing
            End With
            W_ERR = 0

            DA.ER_String = ""

        Catch myException As Exception
            ' On failure the exception text goes into DA.ER_String for the caller and W_ERR
            ' becomes 1, the value returned at the end.
            DA.ER_String = myException.Message
            W_ERR = 1
            DA.ER_String = myException.Message
            ' The message box blocks until the user closes it, so these update functions must run
            ' where UI can be shown; the text is the exception message followed by the bracketed
            ' table name.
            MessageBox.Show(DA.ER_String & vbLf & "[" & wkTBLName & "]更新エラー", "エラー", MessageBoxButtons.OK, MessageBoxIcon.Stop)
        Finally
            ' Releases the connection on the exception path, where the Close inside the Try was
            ' skipped.
            If OraDB_Connection IsNot Nothing Then OraDB_Connection.Close()
        End Try
        和暦_GUPD = W_ERR
    End Function
    '************************************************************************************************
    '　機能：明細テーブルの更新処理
    '　引数：LBasType.明細_F
    '　戻値：0：正常　１：エラー
    '　備考：
    '************************************************************************************************
    Public Function 明細_GUPD(ByRef DA As LBasType.明細_F) As Integer
        Dim W_RSLL As Integer
        Dim DALL As MDBDB_F
        Dim W_SORT As String
        Dim wkSQLstr, wkTBLName As String
        Dim OraDB_Command As OleDbCommand
        Dim OraDB_Connection As OleDbConnection
        Dim W_ERR As Integer
        Dim W_EMSG, W_STRW As String
        Dim W_EMSGSET As String
        Dim W_PRM As String
        W_EMSG = ""
        W_STRW = ""
        W_PRM = ""
        wkTBLName = "出納明細"
        W_ERR = 0
        W_RSLL = 0
        ' Same connection setup as the other updates; unlike 和暦_GUPD, the date delimiter here is
        ' fixed to # whatever OGATA_SV holds.
        Call Access_JetSET(DALL)
        DA.ER_String = ""
        DA.O_YMD = "#"
        wkSQLstr = "UPDATE " & wkTBLName
        wkSQLstr = wkSQLstr & " SET "
        wkSQLstr = wkSQLstr & " 入出 =" & DA.入出
        ' 起票日 and 確定日 are written as #yyyy/MM/dd#, so any time part of those values is not stored.
        wkSQLstr = wkSQLstr & ",起票日=" & DA.O_YMD & Format(DA.起票日, "yyyy/MM/dd") & DA.O_YMD
        wkSQLstr = wkSQLstr & ",確定日=" & DA.O_YMD & Format(DA.確定日, "yyyy/MM/dd") & DA.O_YMD
        wkSQLstr = wkSQLstr & ",款 =" & DA.款
        wkSQLstr = wkSQLstr & ",項 =" & DA.項
        ' 摘要 is the only text column in the SET list and the only one passed through es; 入出, 款, 項,
        ' the amounts and 更新担当者 are concatenated as they are.
        wkSQLstr = wkSQLstr & ",摘要 =" & es(Trim(DA.摘要))
        wkSQLstr = wkSQLstr & ",収入金額 =" & DA.収入金額
        wkSQLstr = wkSQLstr & ",支出金額 =" & DA.支出金額
        wkSQLstr = wkSQLstr & ",差引残額 =" & DA.差引残額
        wkSQLstr = wkSQLstr & ",更新担当者 =" & DA.更新担当者
        ' Unlike the two entry dates, the update stamp is wrapped in single quotes rather than #,
        ' and carries the time to the second.
        wkSQLstr = wkSQLstr & ",最終更新日付='" & Format(Now(), "yyyy/MM/dd HH:mm:ss") & "'"
        ' A 出納明細 row is identified by the pair 年度 and 登録番号, so a row with the same 登録番号 in another
        ' year is left untouched.
        wkSQLstr = wkSQLstr & " WHERE 年度 = " & DA.年度
        wkSQLstr = wkSQLstr & " AND 登録番号 =" & DA.登録番号

        Try

            OraDB_Connection = New OleDbConnection(DALL.MDB_DBConection)
            OraDB_Command = New OleDbCommand(wkSQLstr, OraDB_Connection)
            OraDB_Command.CommandTimeout = 0
            OraDB_Connection.Open()
            OraDB_Command.CommandText = wkSQLstr

            OraDB_Command.ExecuteNonQuery()

            OraDB_Connection.Close()

            With OraDB_Command
                .Connection = Nothing
                .Transaction = Nothing
            End With
            W_ERR = 0

            DA.ER_String = ""

        Catch myException As Exception
            DA.ER_String = myException.Message
            W_ERR = 1
            DA.ER_String = myException.Message
            MessageBox.Show(DA.ER_String & vbLf & "[" & wkTBLName & "]更新エラー", "エラー", MessageBoxButtons.OK, MessageBoxIcon.Stop)
        Finally
            If OraDB_Connection IsNot Nothing Then OraDB_Connection.Close()
        End Try
        明細_GUPD = W_ERR
    End Function
    '************************************************************************************************
    '　機能：費目マスタテーブルの款費目名の更新処理
    '　引数：LBasType.費目_F
    '　戻値：0：正常　１：エラー
    '　備考：
    '************************************************************************************************
    Public Function 費目款_GUPD(ByRef DA As LBasType.費目_F) As Integer

        Dim DMY_DA As LBasType.費目_F
        Dim DALL As MDBDB_F
        Dim W_SORT As String
        Dim wkSQLstr, wkTBLName As String
        Dim OraDB_Command As OleDbCommand
        Dim OraDB_Connection As OleDbConnection
        Dim W_ERR, SRC_DA As Integer
        Dim W_EMSG, W_STRW As String
        Dim W_EMSGSET As String
        Dim W_PRM As String
        W_EMSG = ""
        W_STRW = ""
        W_PRM = ""
        wkTBLName = "費目マスタ"
        W_ERR = 0
        SRC_DA = 0
        Call Access_JetSET(DALL)
        ' DMY_DA is taken from DA before ER_String and O_YMD are reset, and the new 款費目名 is read
        ' from it; the remaining values in the statement are read from DA directly.
        DMY_DA = DA

        DA.ER_String = ""
        DA.O_YMD = "#"

        wkSQLstr = "UPDATE " & wkTBLName
        wkSQLstr = wkSQLstr & " SET "
        ' Only the 款 name is written; 項費目名, the amounts and the flags are left as stored.
        wkSQLstr = wkSQLstr & " 款費目名 =" & es(Trim(DMY_DA.款費目名))
        wkSQLstr = wkSQLstr & ",更新担当者 =" & DA.更新担当者
        wkSQLstr = wkSQLstr & ",最終更新日付='" & Format(Now(), "yyyy/MM/dd HH:mm:ss") & "'"
        ' The key omits 項, so every 費目マスタ row of the given 年度, 入出 and 款 gets the same 款費目名; for
        ' example three 項 rows under 款 2 all receive the new name from this one statement.
        wkSQLstr = wkSQLstr & " WHERE 年度 = " & DA.年度
        wkSQLstr = wkSQLstr & " AND 入出 =" & DA.入出
        wkSQLstr = wkSQLstr & " AND 款 =" & DA.款

        Try

            OraDB_Connection = New OleDbConnection(DALL.MDB_DBConection)
            OraDB_Command = New OleDbCommand(wkSQLstr, OraDB_Connection)
            OraDB_Command.CommandTimeout = 0
            OraDB_Connection.Open()
            OraDB_Command.CommandText = wkSQLstr

            OraDB_Command.ExecuteNonQuery()

            OraDB_Connection.Close()

            With OraDB_Command
                .Connection = Nothing
                .Transaction = Nothing
            End With
            W_ERR = 0

            DA.ER_String = ""

        Catch myException As Exception
            DA.ER_String = myException.Message
            W_ERR = 1
            DA.ER_String = myException.Message
            MessageBox.Show(DA.ER_String & vbLf & "[" & wkTBLName & "]更新エラー", "エラー", MessageBoxButtons.OK, MessageBoxIcon.Stop)
        Finally
            If OraDB_Connection IsNot Nothing Then OraDB_Connection.Close()
        End Try
        費目款_GUPD = W_ERR
    End Function

    '************************************************************************************************
    '　機能：費目マスタテーブルの前年繰越費目の更新処理
    '　引数：LBasType.費目_F
    '　戻値：0：正常　１：エラー
    '　備考：
    '************************************************************************************************
    Public Function 費目繰越GUPD(ByVal DA As LBasType.費目_F) As Integer

        Dim I As Integer

        ' Working record for the 費目マスタ read and update; only 年度 is copied from the argument, so
        ' the other fields of DA have no effect on this function.
        Dim DATA1_1 As LBasType.費目_F
        DATA1_1.年度 = DA.年度
        Dim YF_SOUGOU As LBasType.繰越_F
        ' The 繰越情報 record is looked up by the same 年度, and its 前年繰越額 is what step 2 later writes
        ' into 費目マスタ.
        YF_SOUGOU.年度 = DA.年度
        I = 0
        Do
            Select Case I
                ' Step 0 reads the carry-over record for the year into YF_SOUGOU through
                ' 繰越_Ginput.
                Case 0  '繰越情報取得
                    費目繰越GUPD = 繰越_Ginput(YF_SOUGOU)
                ' Step 1 calls 費目_Ginput with Select_no 1, 入出 = 0 and 前年繰越費目 = 1 set on DATA1_1.
                ' The 款 and 項 that 費目_GUPD later uses as its key are whatever DATA1_1 holds after
                ' this call.
                Case 1  '繰越費目取得
                    DATA1_1.Select_no = 1
                    DATA1_1.入出 = 0
                    DATA1_1.前年繰越費目 = 1
                    費目繰越GUPD = 費目_Ginput(DATA1_1)
                ' Step 2 copies the carried-over amount into both 予算額 and 決算額 and writes the row;
                ' for example a 前年繰越額 of 12000 gives 予算額 = 12000 and 決算額 = 12000. 費目_GUPD writes
                ' its whole SET list, so 項費目名, 出力 and 前年繰越費目 are written from DATA1_1 too, after
                ' it has rewritten the 款 name through 費目款_GUPD.
                Case 2
                    DATA1_1.予算額 = YF_SOUGOU.前年繰越額
                    DATA1_1.決算額 = YF_SOUGOU.前年繰越額
                    費目繰越GUPD = 費目_GUPD(DATA1_1)

            End Select
            ' Leaves on the first nonzero code, which is then the function's value.
            If 費目繰越GUPD <> 0 Then
                Exit Do
            End If
            I = I + 1
        Loop While (I <= 3)

    End Function

    '************************************************************************************************
    '　機能：費目マスタテーブルの決算額のクリア処理
    '　引数：LBasType.費目_F
    '　戻値：0：正常　１：エラー
    '　備考：
    '************************************************************************************************
    Public Function 費目_CLSGUPD(ByRef DA As LBasType.費目_F) As Integer
        Dim DATA1 As LBasType.費目_F
        Dim DMY_DA As LBasType.費目_F
        Dim DALL As MDBDB_F
        Dim W_SORT As String
        Dim wkSQLstr, wkTBLName As String
        Dim OraDB_Command As OleDbCommand
        Dim OraDB_Connection As OleDbConnection
        Dim W_ERR, SRC_DA As Integer
        Dim W_EMSG, W_STRW As String
        Dim W_EMSGSET As String
        Dim W_PRM As String
        W_EMSG = ""
        W_STRW = ""
        W_PRM = ""
        wkTBLName = "費目マスタ"
        W_ERR = 0
        SRC_DA = 0
        Call Access_JetSET(DALL)
        ' DMY_DA carries this record's 年度, 入出, 款 and 款費目名 into 費目款_GUPD.
        DMY_DA = DA
        ' Before clearing, this rewrites 款費目名 on the rows sharing the record's 年度, 入出 and 款, and
        ' that call may show its own error box. The clear below runs whatever that call returns.
        SRC_DA = 費目款_GUPD(DMY_DA)
        DATA1 = DA

        DA.ER_String = ""
        DA.O_YMD = "#"

        wkSQLstr = "UPDATE " & wkTBLName
        wkSQLstr = wkSQLstr & " SET "
        ' 決算額 is set to the literal 0, not taken from DA.
        wkSQLstr = wkSQLstr & " 決算額 =" & 0
        wkSQLstr = wkSQLstr & ",更新担当者 =" & DA.更新担当者
        wkSQLstr = wkSQLstr & ",最終更新日付='" & Format(Now(), "yyyy/MM/dd HH:mm:ss") & "'"
        ' Only 年度 is in the WHERE clause, so the settlement amount is cleared on every 費目マスタ row
        ' of that year, across all 入出, 款 and 項.
        wkSQLstr = wkSQLstr & " WHERE 年度 = " & DA.年度

        Try

            OraDB_Connection = New OleDbConnection(DALL.MDB_DBConection)
            OraDB_Command = New OleDbCommand(wkSQLstr, OraDB_Connection)
            OraDB_Command.CommandTimeout = 0
            OraDB_Connection.Open()
            OraDB_Command.CommandText = wkSQLstr

            OraDB_Command.ExecuteNonQuery()

            OraDB_Connection.Close()

            With OraDB_Command
                .Connection = Nothing
                .Transaction = Nothing
            End With
            W_ERR = 0

            DA.ER_String = ""

        Catch myException As Exception
            DA.ER_String = myException.Message
            W_ERR = 1
            DA.ER_String = myException.Message
            MessageBox.Show(DA.ER_String & vbLf & "[" & wkTBLName & "]更新エラー", "エラー", MessageBoxButtons.OK, MessageBoxIcon.Stop)
        Finally
            If OraDB_Connection IsNot Nothing Then OraDB_Connection.Close()
        End Try
        費目_CLSGUPD = W_ERR
    End Function

    '************************************************************************************************
    '　機能：費目マスタテーブルの更新処理
    '　引数：LBasType.費目_F
    '　戻値：0：正常　１：エラー
    '　備考：
    '************************************************************************************************
    Public Function 費目_GUPD(ByRef DA As LBasType.費目_F) As Integer
        Dim DATA1 As LBasType.費目_F
        Dim DMY_DA As LBasType.費目_F
        Dim DALL As MDBDB_F
        Dim W_SORT As String
        Dim wkSQLstr, wkTBLName As String
        Dim OraDB_Command As OleDbCommand
        Dim OraDB_Connection As OleDbConnection
        Dim W_ERR, SRC_DA As Integer
        Dim W_EMSG, W_STRW As String
        Dim W_EMSGSET As String
        Dim W_PRM As String
        W_EMSG = ""
        W_STRW = ""
        W_PRM = ""
        wkTBLName = "費目マスタ"
        W_ERR = 0
        SRC_DA = 0
        Call Access_JetSET(DALL)
        DMY_DA = DA
        ' The same 款費目名 rewrite as in 費目_CLSGUPD runs first, so one call keeps the 款 name of all
        ' sibling rows in step with the row being saved; the update below runs whatever that call
        ' returns.
        SRC_DA = 費目款_GUPD(DMY_DA)
        DATA1 = DA

        DA.ER_String = ""
        DA.O_YMD = "#"

        wkSQLstr = "UPDATE " & wkTBLName
        wkSQLstr = wkSQLstr & " SET "
        ' All editable columns of a single 費目 row are written at once, including 出力 and the 前年繰越費目
        ' flag; the amounts are concatenated as raw numbers.
        wkSQLstr = wkSQLstr & " 項費目名 =" & es(Trim(DA.項費目名))
        wkSQLstr = wkSQLstr & ",予算額 =" & DA.予算額
        wkSQLstr = wkSQLstr & ",決算額 =" & DA.決算額
        wkSQLstr = wkSQLstr & ",出力 =" & DA.出力
        wkSQLstr = wkSQLstr & ",前年繰越費目 =" & DA.前年繰越費目
        wkSQLstr = wkSQLstr & ",更新担当者 =" & DA.更新担当者
        wkSQLstr = wkSQLstr & ",最終更新日付='" & Format(Now(), "yyyy/MM/dd HH:mm:ss") & "'"
        ' The full key 年度, 入出, 款 and 項 selects the single row the record describes.
        wkSQLstr = wkSQLstr & " WHERE 年度 = " & DA.年度
        wkSQLstr = wkSQLstr & " AND 入出 =" & DA.入出
        wkSQLstr = wkSQLstr & " AND 款 =" & DA.款
        wkSQLstr = wkSQLstr & " AND 項 =" & DA.項

        Try

            OraDB_Connection = New OleDbConnection(DALL.MDB_DBConection)
            OraDB_Command = New OleDbCommand(wkSQLstr, OraDB_Connection)
            OraDB_Command.CommandTimeout = 0
            OraDB_Connection.Open()
            OraDB_Command.CommandText = wkSQLstr

            OraDB_Command.ExecuteNonQuery()

            OraDB_Connection.Close()

            With OraDB_Command
                .Connection = Nothing
                .Transaction = Nothing
            End With
            W_ERR = 0

            DA.ER_String = ""

        Catch myException As Exception
            DA.ER_String = myException.Message
            W_ERR = 1
            DA.ER_String = myException.Message
            MessageBox.Show(DA.ER_String & vbLf & "[" & wkTBLName & "]更新エラー", "エラー", MessageBoxButtons.OK, MessageBoxIcon.Stop)
        Finally
            If OraDB_Connection IsNot Nothing Then OraDB_Connection.Close()
        End Try
        費目_GUPD = W_ERR
    End Function

    '************************************************************************************************
    '　機能：費目マスタテーブルの決算額の更新処理
    '　引数：LBasType.費目_F
    '　戻値：0：正常　１：エラー
    '　備考：
    '************************************************************************************************
    Public Function 費目決算_GUPD(ByRef DA As LBasType.費目_F) As Integer
        Dim DATA1 As LBasType.費目_F
        Dim DALL As MDBDB_F
        Dim W_SORT As String
        Dim wkSQLstr, wkTBLName As String
        Dim OraDB_Command As OleDbCommand
        Dim OraDB_Connection As OleDbConnection
        Dim W_ERR, SRC_DA As Integer
        Dim W_EMSG, W_STRW As String
        Dim W_EMSGSET As String
        Dim W_PRM As String
        W_EMSG = ""
        W_STRW = ""
        W_PRM = ""
        wkTBLName = "費目マスタ"
        W_ERR = 0
        SRC_DA = 0
        Call Access_JetSET(DALL)
        DATA1 = DA

        DA.ER_String = ""
        DA.O_YMD = "#"

        wkSQLstr = "UPDATE " & wkTBLName
        wkSQLstr = wkSQLstr & " SET "
        ' Writes only the settlement amount plus the updater and time stamp; the budget, names and
        ' flags stay as stored.
        wkSQLstr = wkSQLstr & " 決算額 =" & DA.決算額
        wkSQLstr = wkSQLstr & ",更新担当者 =" & DA.更新担当者
        wkSQLstr = wkSQLstr & ",最終更新日付='" & Format(Now(), "yyyy/MM/dd HH:mm:ss") & "'"
        ' Same four-part key as 費目_GUPD, so only one 項 row changes.
        wkSQLstr = wkSQLstr & " WHERE 年度 = " & DA.年度
        wkSQLstr = wkSQLstr & " AND 入出 =" & DA.入出
        wkSQLstr = wkSQLstr & " AND 款 =" & DA.款
        wkSQLstr = wkSQLstr & " AND 項 =" & DA.項

        Try

            OraDB_Connection = New OleDbConnection(DALL.MDB_DBConection)
            OraDB_Command = New OleDbCommand(wkSQLstr, OraDB_Connection)
            OraDB_Command.CommandTimeout = 0
            OraDB_Connection.Open()
            OraDB_Command.CommandText = wkSQLstr

            OraDB_Command.ExecuteNonQuery()

            OraDB_Connection.Close()

            With OraDB_Command
                .Connection = Nothing
                .Transaction = Nothing
            End With
            W_ERR = 0

            DA.ER_String = ""

        Catch myException As Exception
            DA.ER_String = myException.Message
            W_ERR = 1
            DA.ER_String = myException.Message
            MessageBox.Show(DA.ER_String & vbLf & "[" & wkTBLName & "]更新エラー", "エラー", MessageBoxButtons.OK, MessageBoxIcon.Stop)
        Finally
            If OraDB_Connection IsNot Nothing Then OraDB_Connection.Close()
        End Try
        費目決算_GUPD = W_ERR
    End Function

    '************************************************************************************************
    '　機能：予算書テーブルの更新処理
    '　引数：LBasType.費目_F
    '　戻値：0：正常　１：エラー
    '　備考：
    '************************************************************************************************
    Public Function 予算_GUPD(ByRef DA As LBasType.費目_F) As Integer
        Dim DATA1 As LBasType.費目_F
        Dim DALL As MDBDB_F
        Dim W_SORT As String
        Dim wkSQLstr, wkTBLName As String
        Dim OraDB_Command As OleDbCommand
        Dim OraDB_Connection As OleDbConnection
        Dim W_ERR, SRC_DA As Integer
        Dim W_EMSG, W_STRW As String
        Dim W_EMSGSET As String
        Dim W_PRM As String
        W_EMSG = ""
        W_STRW = ""
        W_PRM = ""
        wkTBLName = "予算書"
        W_ERR = 0
        SRC_DA = 0
        Call Access_JetSET(DALL)
        DATA1 = DA

        DA.ER_String = ""
        DA.O_YMD = "#"

        wkSQLstr = "UPDATE " & wkTBLName
        wkSQLstr = wkSQLstr & " SET "
        ' 款 is in the SET list rather than the key, so a 予算書 line can be moved to a different 款
        ' while keeping its 行番号.
        wkSQLstr = wkSQLstr & " 款 =" & DA.款
        wkSQLstr = wkSQLstr & ",款費目名 =" & es(Trim(DA.款費目名))
        ' The table's 予算額, 前年予算額 and 増減 columns are filled from the record's 款-level fields 款予算額,
        ' 款前年予算額 and 款予算増減, not from the 項-level 予算額 used by 費目_GUPD.
        wkSQLstr = wkSQLstr & ",予算額 =" & DA.款予算額
        wkSQLstr = wkSQLstr & ",前年予算額 =" & DA.款前年予算額
        wkSQLstr = wkSQLstr & ",増減 =" & DA.款予算増減
        wkSQLstr = wkSQLstr & ",説明 =" & es(Trim(DA.説明))
        wkSQLstr = wkSQLstr & ",更新担当者 =" & DA.更新担当者
        wkSQLstr = wkSQLstr & ",最終更新日付='" & Format(Now(), "yyyy/MM/dd HH:mm:ss") & "'"
        ' A 予算書 line is identified by 年度, 行番号 and 入出 together.
        wkSQLstr = wkSQLstr & " WHERE 年度 = " & DA.年度
        wkSQLstr = wkSQLstr & " AND 行番号 =" & DA.行番号
        wkSQLstr = wkSQLstr & " AND 入出 =" & DA.入出

        Try

            OraDB_Connection = New OleDbConnection(DALL.MDB_DBConection)
            OraDB_Command = New OleDbCommand(wkSQLstr, OraDB_Connection)
            OraDB_Command.CommandTimeout = 0
            OraDB_Connection.Open()
            OraDB_Command.CommandText = wkSQLstr

            OraDB_Command.ExecuteNonQuery()

            OraDB_Connection.Close()

            With OraDB_Command
                .Connection = Nothing
                .Transaction = Nothing
            End With
            W_ERR = 0

            DA.ER_String = ""

        Catch myException As Exception
            DA.ER_String = myException.Message
            W_ERR = 1
            DA.ER_String = myException.Message
            MessageBox.Show(DA.ER_String & vbLf & "[" & wkTBLName & "]更新エラー", "エラー", MessageBoxButtons.OK, MessageBoxIcon.Stop)
        Finally
            If OraDB_Connection IsNot Nothing Then OraDB_Connection.Close()
        End Try
        予算_GUPD = W_ERR
    End Function

    '************************************************************************************************
    '　機能：決算書テーブルの更新処理
    '　引数：LBasType.費目_F
    '　戻値：0：正常　１：エラー
    '　備考：
    '************************************************************************************************
    Public Function 決算_GUPD(ByRef DA As LBasType.費目_F) As Integer
        Dim DATA1 As LBasType.費目_F
        Dim DALL As MDBDB_F
        Dim W_SORT As String
        Dim wkSQLstr, wkTBLName As String
        Dim OraDB_Command As OleDbCommand
        Dim OraDB_Connection As OleDbConnection
        Dim W_ERR, SRC_DA As Integer
        Dim W_EMSG, W_STRW As String
        Dim W_EMSGSET As String
        Dim W_PRM As String
        W_EMSG = ""
        W_STRW = ""
        W_PRM = ""
        wkTBLName = "決算書"
        W_ERR = 0
        SRC_DA = 0
        Call Access_JetSET(DALL)
        DATA1 = DA

        DA.ER_String = ""
        DA.O_YMD = "#"

        wkSQLstr = "UPDATE " & wkTBLName
        wkSQLstr = wkSQLstr & " SET "
        ' Same layout as 予算_GUPD but against 決算書; 款 is again a value written rather than part of
        ' the key.
        wkSQLstr = wkSQLstr & " 款 =" & DA.款
        wkSQLstr = wkSQLstr & ",款費目名 =" & es(Trim(DA.款費目名))
        ' 予算額, 決算額 and 増減 come from 款予算額, 款決算額 and 款決算増減 respectively.
        wkSQLstr = wkSQLstr & ",予算額 =" & DA.款予算額
        wkSQLstr = wkSQLstr & ",決算額 =" & DA.款決算額
        wkSQLstr = wkSQLstr & ",増減 =" & DA.款決算増減
        wkSQLstr = wkSQLstr & ",説明 =" & es(Trim(DA.説明))
        wkSQLstr = wkSQLstr & ",更新担当者 =" & DA.更新担当者
        wkSQLstr = wkSQLstr & ",最終更新日付='" & Format(Now(), "yyyy/MM/dd HH:mm:ss") & "'"
        ' Keyed by 年度, 行番号 and 入出, matching the 予算書 update.
        wkSQLstr = wkSQLstr & " WHERE 年度 = " & DA.年度
        wkSQLstr = wkSQLstr & " AND 行番号 =" & DA.行番号
        wkSQLstr = wkSQLstr & " AND 入出 =" & DA.入出

        Try

            OraDB_Connection = New OleDbConnection(DALL.MDB_DBConection)
            OraDB_Command = New OleDbCommand(wkSQLstr, OraDB_Connection)
            OraDB_Command.CommandTimeout = 0
            OraDB_Connection.Open()
            OraDB_Command.CommandText = wkSQLstr

            OraDB_Command.ExecuteNonQuery()

            OraDB_Connection.Close()

            With OraDB_Command
                .Connection = Nothing
                .Transaction = Nothing
            End With
            W_ERR = 0

            DA.ER_String = ""

        Catch myException As Exception
            DA.ER_String = myException.Message
            W_ERR = 1
            DA.ER_String = myException.Message
            MessageBox.Show(DA.ER_String & vbLf & "[" & wkTBLName & "]更新エラー", "エラー", MessageBoxButtons.OK, MessageBoxIcon.Stop)
        Finally
            If OraDB_Connection IsNot Nothing Then OraDB_Connection.Close()
        End Try
        決算_GUPD = W_ERR
    End Function

    '************************************************************************************************
    '　機能：費目マスタテーブルの前年繰越費目のクリア処理
    '　引数：LBasType.費目_F
    '　戻値：0：正常　１：エラー
    '　備考：
    '************************************************************************************************
    Public Function 費目繰越CLEAR_GUPD(ByRef DA As LBasType.費目_F) As Integer

        Dim DALL As MDBDB_F
        Dim W_SORT As String
        Dim wkSQLstr, wkTBLName As String
        Dim OraDB_Command As OleDbCommand
        Dim OraDB_Connection As OleDbConnection
        Dim W_ERR As Integer
        Dim W_EMSG, W_STRW As String
        Dim W_EMSGSET As String
        Dim W_PRM As String
        W_EMSG = ""
        W_STRW = ""
        W_PRM = ""
        wkTBLName = "費目マスタ"
        W_ERR = 0
        Call Access_JetSET(DALL)
        DA.ER_String = ""
        DA.O_YMD = "#"

        wkSQLstr = "UPDATE " & wkTBLName
        wkSQLstr = wkSQLstr & " SET "
        ' Resets the flag to 0 on rows currently at 1 within the given year; 1 is the value
        ' 費目繰越GUPD passes when reading the carry-over row. Rows already at 0 are not touched.
        wkSQLstr = wkSQLstr & " 前年繰越費目 =" & 0
        wkSQLstr = wkSQLstr & " WHERE 年度 = " & DA.年度
        ' Only DA.年度 is taken from the record, and this statement leaves 更新担当者 and 最終更新日付 as they
        ' were, unlike the other 費目マスタ updates.
        wkSQLstr = wkSQLstr & " AND 前年繰越費目 =" & 1

        Try

            OraDB_Connection = New OleDbConnection(DALL.MDB_DBConection)
            OraDB_Command = New OleDbCommand(wkSQLstr, OraDB_Connection)
            OraDB_Command.CommandTimeout = 0
            OraDB_Connection.Open()
            OraDB_Command.CommandText = wkSQLstr

            OraDB_Command.ExecuteNonQuery()

            OraDB_Connection.Close()

            With OraDB_Command
                .Connection = Nothing
                .Transaction = Nothing
            End With
            W_ERR = 0

            DA.ER_String = ""

        Catch myException As Exception
            DA.ER_String = myException.Message
            W_ERR = 1
            DA.ER_String = myException.Message
            MessageBox.Show(DA.ER_String & vbLf & "[" & wkTBLName & "]更新エラー", "エラー", MessageBoxButtons.OK, MessageBoxIcon.Stop)
        Finally
            If OraDB_Connection IsNot Nothing Then OraDB_Connection.Close()
        End Try
        費目繰越CLEAR_GUPD = W_ERR
    End Function

    '************************************************************************************************
    '　機能：繰越情報テーブルの更新処理
    '　引数：LBasType.繰越_F
    '　戻値：0：正常　１：エラー
    '　備考：
    '************************************************************************************************
    Public Function 繰越_GUPD(ByRef DA As LBasType.繰越_F) As Integer
        Dim DALL As MDBDB_F
        Dim W_SORT As String
        Dim wkSQLstr, wkTBLName As String
        Dim OraDB_Command As OleDbCommand
        Dim OraDB_Connection As OleDbConnection
        Dim W_ERR As Integer
        Dim W_EMSG, W_STRW As String
        Dim W_EMSGSET As String
        Dim W_PRM As String
        W_EMSG = ""
        W_STRW = ""
        W_PRM = ""
        wkTBLName = "繰越情報"
        W_ERR = 0
        Call Access_JetSET(DALL)
        DA.ER_String = ""
        DA.O_YMD = "#"

        wkSQLstr = "UPDATE " & wkTBLName
        wkSQLstr = wkSQLstr & " SET "
        ' The four amounts are written exactly as the caller supplies them; no figure is derived
        ' here.
        wkSQLstr = wkSQLstr & " 前年繰越額 =" & DA.前年繰越額
        wkSQLstr = wkSQLstr & ",収入額 =" & DA.収入額
        wkSQLstr = wkSQLstr & ",支出額 =" & DA.支出額
        wkSQLstr = wkSQLstr & ",翌年繰越額 =" & DA.翌年繰越額
        wkSQLstr = wkSQLstr & ",更新担当者 =" & DA.更新担当者
        wkSQLstr = wkSQLstr & ",最終更新日付='" & Format(Now(), "yyyy/MM/dd HH:mm:ss") & "'"
        ' 年度 is the only key, so every 繰越情報 row for that year receives the same values.
        wkSQLstr = wkSQLstr & " WHERE 年度 = " & DA.年度


        Try

            OraDB_Connection = New OleDbConnection(DALL.MDB_DBConection)
            OraDB_Command = New OleDbCommand(wkSQLstr, OraDB_Connection)
            OraDB_Command.CommandTimeout = 0
            OraDB_Connection.Open()
            OraDB_Command.CommandText = wkSQLstr

            OraDB_Command.ExecuteNonQuery()

            OraDB_Connection.Close()

            With OraDB_Command
                .Connection = Nothing
                .Transaction = Nothing
            End With
            W_ERR = 0

            DA.ER_String = ""

        Catch myException As Exception
            DA.ER_String = myException.Message
            W_ERR = 1
            DA.ER_String = myException.Message
            MessageBox.Show(DA.ER_String & vbLf & "[" & wkTBLName & "]更新エラー", "エラー", MessageBoxButtons.OK, MessageBoxIcon.Stop)
        Finally
            If OraDB_Connection IsNot Nothing Then OraDB_Connection.Close()
        End Try
        繰越_GUPD = W_ERR
    End Function

    '************************************************************************************************
    '　機能：担当者マスタテーブルの更新処理
    '　引数：LBasType.担当_F
    '　戻値：0：正常　１：エラー
    '　備考：
    '************************************************************************************************
    Public Function 担当_GUPD(ByRef DA As LBasType.担当_F) As Integer
        Dim DALL As MDBDB_F
        Dim W_SORT As String
        Dim wkSQLstr, wkTBLName As String
        Dim OraDB_Command As OleDbCommand
        Dim OraDB_Connection As OleDbConnection
        Dim W_ERR As Integer
        Dim W_EMSG, W_STRW As String
        Dim W_EMSGSET As String
        Dim W_PRM As String
        W_EMSG = ""
        W_STRW = ""
        W_PRM = ""
        wkTBLName = "担当者マスタ"
        W_ERR = 0
        Call Access_JetSET(DALL)
        DA.ER_String = ""
        DA.O_YMD = "#"
        wkSQLstr = "UPDATE " & wkTBLName
        wkSQLstr = wkSQLstr & " SET "
        ' Name and address lines go through es, while 郵便番号 and the two phone numbers below are
        ' quoted here by doubling single quotes.
        wkSQLstr = wkSQLstr & "カナ名 =" & es(Trim(DA.カナ名))
        wkSQLstr = wkSQLstr & ",担当者名 =" & es(Trim(DA.担当者名))
        wkSQLstr = wkSQLstr & ",郵便番号 ='" & Replace(Trim(DA.郵便番号), "'", "''") & "'"
        wkSQLstr = wkSQLstr & ",住所1 =" & es(Trim(DA.住所1))
        wkSQLstr = wkSQLstr & ",住所2 =" & es(Trim(DA.住所2))
        wkSQLstr = wkSQLstr & ",住所3 =" & es(Trim(DA.住所3))
        wkSQLstr = wkSQLstr & ",自宅電話 =" & "'" & Replace(Trim(DA.自宅電話), "'", "''") & "'"
        wkSQLstr = wkSQLstr & ",携帯電話 =" & "'" & Replace(Trim(DA.携帯電話), "'", "''") & "'"
        wkSQLstr = wkSQLstr & ",更新担当者 =" & DA.更新担当者
        ' This update stamp uses the # delimiter, as in 行数_GUPD and 名称_GUPD, while the 費目マスタ, 出納明細
        ' and 繰越情報 updates wrap it in single quotes.
        wkSQLstr = wkSQLstr & ",最終更新日付=" & DA.O_YMD & Format(Now(), "yyyy/MM/dd HH:mm:ss") & DA.O_YMD
        wkSQLstr = wkSQLstr & " WHERE 年度 = " & DA.年度
        ' A 担当者マスタ row is keyed by 年度 and 担当NO, so the same 担当NO can hold different data in
        ' different years.
        wkSQLstr = wkSQLstr & " AND 担当NO =" & DA.担当NO

        Try
            OraDB_Connection = New OleDbConnection(DALL.MDB_DBConection)
            OraDB_Command = New OleDbCommand(wkSQLstr, OraDB_Connection)
            OraDB_Command.CommandTimeout = 0
            OraDB_Connection.Open()
            OraDB_Command.CommandText = wkSQLstr

            OraDB_Command.ExecuteNonQuery()

            OraDB_Connection.Close()

            With OraDB_Command
                .Connection = Nothing
                .Transaction = Nothing
            End With
            W_ERR = 0

            DA.ER_String = ""

        Catch myException As Exception
            DA.ER_String = myException.Message
            W_ERR = 1
            DA.ER_String = myException.Message
            MessageBox.Show(DA.ER_String & vbLf & "[" & wkTBLName & "]更新エラー", "エラー", MessageBoxButtons.OK, MessageBoxIcon.Stop)
        Finally
            If OraDB_Connection IsNot Nothing Then OraDB_Connection.Close()
        End Try
        担当_GUPD = W_ERR
    End Function
    '************************************************************************************************
    '　機能：頁行数マスタテーブルの更新処理
    '　引数：LBasType.行数_F
    '　戻値：0：正常　１：エラー
    '　備考：
    '************************************************************************************************
    Public Function 行数_GUPD(ByRef DA As LBasType.行数_F) As Integer
        Dim DALL As MDBDB_F
        Dim W_SORT As String
        Dim wkSQLstr, wkTBLName As String
        Dim OraDB_Command As OleDbCommand
        Dim OraDB_Connection As OleDbConnection
        Dim W_ERR As Integer
        Dim W_EMSG, W_STRW As String
        Dim W_EMSGSET As String
        Dim W_PRM As String
        W_EMSG = ""
        W_STRW = ""
        W_PRM = ""
        wkTBLName = "頁行数"
        W_ERR = 0
        Call Access_JetSET(DALL)
        DA.ER_String = ""
        DA.O_YMD = "#"
        wkSQLstr = "UPDATE " & wkTBLName
        wkSQLstr = wkSQLstr & " SET "
        ' Only the line count, the updater and the time stamp change.
        wkSQLstr = wkSQLstr & "行数 =" & DA.行数
        wkSQLstr = wkSQLstr & ",更新担当者 =" & DA.更新担当者
        wkSQLstr = wkSQLstr & ",最終更新日付=" & DA.O_YMD & Format(Now(), "yyyy/MM/dd HH:mm:ss") & DA.O_YMD
        ' Keyed by 登録番号 alone, with no 年度 in the condition.
        wkSQLstr = wkSQLstr & " WHERE 登録番号 = " & DA.登録番号

        Try
            OraDB_Connection = New OleDbConnection(DALL.MDB_DBConection)
            OraDB_Command = New OleDbCommand(wkSQLstr, OraDB_Connection)
            OraDB_Command.CommandTimeout = 0
            OraDB_Connection.Open()
            OraDB_Command.CommandText = wkSQLstr

            OraDB_Command.ExecuteNonQuery()

            OraDB_Connection.Close()

            With OraDB_Command
                .Connection = Nothing
                .Transaction = Nothing
            End With
            W_ERR = 0

            DA.ER_String = ""

        Catch myException As Exception
            DA.ER_String = myException.Message
            W_ERR = 1
            DA.ER_String = myException.Message
            MessageBox.Show(DA.ER_String & vbLf & "[" & wkTBLName & "]更新エラー", "エラー", MessageBoxButtons.OK, MessageBoxIcon.Stop)
        Finally
            If OraDB_Connection IsNot Nothing Then OraDB_Connection.Close()
        End Try
        行数_GUPD = W_ERR
    End Function
    '************************************************************************************************
    '　機能：自治会名称マスタテーブルの更新処理
    '　引数：LBasType.名称_F
    '　戻値：0：正常　１：エラー
    '　備考：
    '************************************************************************************************
    Public Function 名称_GUPD(ByRef DA As LBasType.名称_F) As Integer
        Dim DALL As MDBDB_F
        Dim W_SORT As String
        Dim wkSQLstr, wkTBLName As String
        Dim OraDB_Command As OleDbCommand
        Dim OraDB_Connection As OleDbConnection
        Dim W_ERR As Integer
        Dim W_EMSG, W_STRW As String
        Dim W_EMSGSET As String
        Dim W_PRM As String
        W_EMSG = ""
        W_STRW = ""
        W_PRM = ""
        wkTBLName = "自治会名称"
        W_ERR = 0
        Call Access_JetSET(DALL)
        DA.ER_String = ""
        DA.O_YMD = "#"
        wkSQLstr = "UPDATE " & wkTBLName
        wkSQLstr = wkSQLstr & " SET "
        ' 自治会名 is the only data column updated, and the row is chosen by 登録番号 alone.
        wkSQLstr = wkSQLstr & "自治会名 =" & es(Trim(DA.自治会名))
        wkSQLstr = wkSQLstr & ",更新担当者 =" & DA.更新担当者
        wkSQLstr = wkSQLstr & ",最終更新日付=" & DA.O_YMD & Format(Now(), "yyyy/MM/dd HH:mm:ss") & DA.O_YMD
        wkSQLstr = wkSQLstr & " WHERE 登録番号 = " & DA.登録番号

        Try
            OraDB_Connection = New OleDbConnection(DALL.MDB_DBConection)
            OraDB_Command = New OleDbCommand(wkSQLstr, OraDB_Connection)
            OraDB_Command.CommandTimeout = 0
            OraDB_Connection.Open()
            OraDB_Command.CommandText = wkSQLstr

            OraDB_Command.ExecuteNonQuery()

            OraDB_Connection.Close()

            With OraDB_Command
                .Connection = Nothing
                .Transaction = Nothing
            End With
            W_ERR = 0

            DA.ER_String = ""

        Catch myException As Exception
            DA.ER_String = myException.Message
            W_ERR = 1
            DA.ER_String = myException.Message
            MessageBox.Show(DA.ER_String & vbLf & "[" & wkTBLName & "]更新エラー", "エラー", MessageBoxButtons.OK, MessageBoxIcon.Stop)
        Finally
            If OraDB_Connection IsNot Nothing Then OraDB_Connection.Close()
        End Try
        名称_GUPD = W_ERR
    End Function
    '************************************************************************************************
    '　機能：対象年度マスタテーブルの更新処理
    '　引数：LBasType.年度_F
    '　戻値：0：正常　１：エラー
    '　備考：
    '************************************************************************************************
    Public Function 年度_GUPD(ByRef DA As LBasType.年度_F) As Integer
        Dim DALL As MDBDB_F
        Dim W_SORT As String
        Dim wkSQLstr, wkTBLName As String
        Dim OraDB_Command As OleDbCommand
        Dim OraDB_Connection As OleDbConnection
        Dim W_ERR As Integer
        Dim W_EMSG, W_STRW As String
        Dim W_EMSGSET As String
        Dim W_PRM As String
        W_EMSG = ""
        W_STRW = ""
        W_PRM = ""
        wkTBLName = "対象年度"
        W_ERR = 0
        Call Access_JetSET(DALL)
        DA.ER_String = ""
        DA.O_YMD = "#"
        wkSQLstr = "UPDATE " & wkTBLName
        wkSQLstr = wkSQLstr & " SET "

        ' SELECT_NO picks one of three statements on the same table: 0 writes the period and the
        ' flag from DA, 1 raises NOW_FLG for one year, and 2 lowers it wherever it is set.
        Select Case DA.SELECT_NO
            Case 0
                ' Case 0 writes 開始年月日 and 終了年月日 as #yyyy/MM/dd# and copies NOW_FLG from the
                ' record, so the caller decides the flag value.
                wkSQLstr = wkSQLstr & " 開始年月日 =" & DA.O_YMD & Format(DA.開始年月日, "yyyy/MM/dd") & DA.O_YMD
                wkSQLstr = wkSQLstr & ",終了年月日 =" & DA.O_YMD & Format(DA.終了年月日, "yyyy/MM/dd") & DA.O_YMD
                wkSQLstr = wkSQLstr & ",NOW_FLG =" & DA.NOW_FLG
            ' Case 1 sets the flag to the literal 1, ignoring DA.NOW_FLG; the WHERE below limits
            ' it to DA.年度.
            Case 1
                wkSQLstr = wkSQLstr & " NOW_FLG =" & 1
            ' Case 2 sets the flag to 0, and its WHERE below clears it from all years in one
            ' statement. With 更新担当者 = 5 the text reads UPDATE 対象年度 SET  NOW_FLG =0,更新担当者
            ' =5,最終更新日付='current time' WHERE NOW_FLG <>0.
            Case 2
                wkSQLstr = wkSQLstr & " NOW_FLG =" & 0
        End Select

        ' Appended for every SELECT_NO. For a value other than 0, 1 or 2, neither Select adds
        ' text, so the statement reads SET ,更新担当者 with no WHERE clause.
        wkSQLstr = wkSQLstr & ",更新担当者 =" & DA.更新担当者
        wkSQLstr = wkSQLstr & ",最終更新日付=" & "'" & Format(Now(), "yyyy/MM/dd HH:mm:ss") & "'"

        ' Cases 0 and 1 limit the update to DA.年度, while case 2 ignores 年度 and targets every row
        ' whose flag is not 0.
        Select Case DA.SELECT_NO
            Case 0, 1
                wkSQLstr = wkSQLstr & " WHERE 年度 = " & DA.年度
            Case 2
                wkSQLstr = wkSQLstr & " WHERE NOW_FLG <>" & 0
        End Select

        Try
            OraDB_Connection = New OleDbConnection(DALL.MDB_DBConection)
            OraDB_Command = New OleDbCommand(wkSQLstr, OraDB_Connection)
            OraDB_Command.CommandTimeout = 0
            OraDB_Connection.Open()
            OraDB_Command.CommandText = wkSQLstr

            OraDB_Command.ExecuteNonQuery()

            OraDB_Connection.Close()

            With OraDB_Command
                .Connection = Nothing
                .Transaction = Nothing
            End With
            W_ERR = 0

            DA.ER_String = ""

        Catch myException As Exception
            DA.ER_String = myException.Message
            W_ERR = 1
            DA.ER_String = myException.Message
            MessageBox.Show(DA.ER_String & vbLf & "[" & wkTBLName & "]更新エラー", "エラー", MessageBoxButtons.OK, MessageBoxIcon.Stop)
        Finally
            If OraDB_Connection IsNot Nothing Then OraDB_Connection.Close()
        End Try
        年度_GUPD = W_ERR
    End Function

    '************************************************************************************************
    '　機能：年度日付テーブルの更新処理
    '　引数：LBasType.年度日付_F
    '　戻値：0：正常　１：エラー
    '　備考：
    '************************************************************************************************
    Public Function 年度日付_GUPD(ByRef DA As LBasType.年度日付_F) As Integer
        Dim DALL As MDBDB_F
        Dim W_SORT As String
        Dim wkSQLstr, wkTBLName As String
        Dim OraDB_Command As OleDbCommand
        Dim OraDB_Connection As OleDbConnection
        Dim W_ERR As Integer
        Dim W_EMSG, W_STRW As String
        Dim W_EMSGSET As String
        Dim W_PRM As String
        W_EMSG = ""
        W_STRW = ""
        W_PRM = ""
        wkTBLName = "年度日付"
        W_ERR = 0
        Call Access_JetSET(DALL)
        DA.ER_String = ""
        DA.O_YMD = "#"
        wkSQLstr = "UPDATE " & wkTBLName
        wkSQLstr = wkSQLstr & " SET "

        ' The single date column is written as #yyyy/MM/dd#, so any time part is not kept.
        wkSQLstr = wkSQLstr & " 年月日 =" & DA.O_YMD & Format(DA.年月日, "yyyy/MM/dd") & DA.O_YMD

        wkSQLstr = wkSQLstr & ",更新担当者 =" & DA.更新担当者
        wkSQLstr = wkSQLstr & ",最終更新日付=" & "'" & Format(Now(), "yyyy/MM/dd HH:mm:ss") & "'"

        ' 年度 is the only key, so all 年度日付 rows of that year receive the same 年月日.
        wkSQLstr = wkSQLstr & " WHERE 年度 = " & DA.年度

        Try
            OraDB_Connection = New OleDbConnection(DALL.MDB_DBConection)
            OraDB_Command = New OleDbCommand(wkSQLstr, OraDB_Connection)
            OraDB_Command.CommandTimeout = 0
            OraDB_Connection.Open()
            OraDB_Command.CommandText = wkSQLstr

            OraDB_Command.ExecuteNonQuery()

            OraDB_Connection.Close()

            With OraDB_Command
                .Connection = Nothing
                .Transaction = Nothing
            End With
            W_ERR = 0

            DA.ER_String = ""

        Catch myException As Exception
            DA.ER_String = myException.Message
            W_ERR = 1
            DA.ER_String = myException.Message
            MessageBox.Show(DA.ER_String & vbLf & "[" & wkTBLName & "]更新エラー", "エラー", MessageBoxButtons.OK, MessageBoxIcon.Stop)
        Finally
            If OraDB_Connection IsNot Nothing Then OraDB_Connection.Close()
        End Try
        年度日付_GUPD = W_ERR
    End Function

End Module
