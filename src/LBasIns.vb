' Inserts one row per call into a table of an Access database, with one insert routine for each
' table. Each routine concatenates a column list and a matching value list, taken from the record
' DA, into a literal INSERT statement. It stamps 最終更新日付 and 初回データ登録日 with the current time, then
' runs the statement. DBBackUP_GINS, 和暦_GINS, 行数_GINS and 名称_GINS hand the SQL to OLEexSQL and
' return its result. The other eight open their own OleDb connection from a string filled by
' Access_JetSET, execute the statement, and report 0 or 1 with the message in DA.ER_String. Calls
' share no state and need no order, and each insert runs on its own with no enclosing transaction.
Option Strict Off
Option Explicit On

Imports System.Data.OleDb
Module LBasIns
    ''' <summary>
    ''' Builds a four-column insert into BackUPFolder: 登録番号 goes in as is, and each folder and MHDB
    ''' value is trimmed and passed through es before it is appended. The integer result is whatever
    ''' OLEexSQL returns for the statement.
    ''' </summary>
    Public Function DBBackUP_GINS(ByRef DA As LBasType.DBBackUP_F) As Integer
        Dim WR_DALab, WR_Ptn, WR_Sql As String

        ' This empty string goes to OLEexSQL as its second argument, in the place where the other
        ' OLEexSQL callers pass DA.ER_String, so no field of DA is handed over here.
        WR_DALab = ""

        WR_Sql = "INSERT INTO BackUPFolder ("
        WR_Sql = WR_Sql & " 登録番号"
        WR_Sql = WR_Sql & ",元フォルダ"
        WR_Sql = WR_Sql & ",MHDB"
        WR_Sql = WR_Sql & ",先フォルダ"
        WR_Sql = WR_Sql & ") VALUES ("
        ' The value is appended without quotes, so it must render as a number; Option Strict Off
        ' lets the concatenation convert it to text implicitly.
        WR_Sql = WR_Sql & DA.登録番号
        WR_Sql = WR_Sql & "," & es(Trim(DA.元フォルダ))
        WR_Sql = WR_Sql & "," & es(Trim(DA.MHDB))
        WR_Sql = WR_Sql & "," & es(Trim(DA.先フォルダ))
        WR_Sql = WR_Sql & ")"

        '------------------------------------------------------------------------
        DBBackUP_GINS = OLEexSQL(WR_Sql, WR_DALab)
        '------------------------------------------------------------------------
    End Function

    ''' <summary>
    ''' Inserts an era row and returns OLEexSQL's result; DA is passed ByVal here, unlike the
    ''' routines that open their own connection.
    ''' </summary>
    Public Function 和暦_GINS(ByVal DA As LBasType.和暦_F) As Integer
        Dim WR_Ptn, WR_Sql As String


        WR_Sql = "INSERT INTO 和暦マスタ ("
        WR_Sql = WR_Sql & " 年号NO"
        WR_Sql = WR_Sql & ",和暦名"
        WR_Sql = WR_Sql & ",開始西暦"
        WR_Sql = WR_Sql & ",終了西暦"
        WR_Sql = WR_Sql & ",西暦"
        WR_Sql = WR_Sql & ",予備"
        WR_Sql = WR_Sql & ",最終更新日付"
        WR_Sql = WR_Sql & ",初回データ登録日"
        WR_Sql = WR_Sql & ") VALUES ("
        WR_Sql = WR_Sql & DA.年号NO
        ' Single quotes inside the value are doubled so the text stays one SQL string literal: an
        ' input of ab'c is written as 'ab''c'.
        WR_Sql = WR_Sql & ",'" & Replace(Trim(DA.和暦名), "'", "''") & "'"
        ' These two dates go in as quoted text in yyyy/MM/dd form, not as #-delimited date
        ' literals as in the later routines; a start date of 2019/05/01 becomes '2019/05/01'.
        WR_Sql = WR_Sql & ",'" & Format(DA.開始西暦, "yyyy/MM/dd") & "'"
        WR_Sql = WR_Sql & ",'" & Format(DA.終了西暦, "yyyy/MM/dd") & "'"
        ' 西暦 is appended unquoted, so it is treated as a number.
        WR_Sql = WR_Sql & "," & DA.西暦
        WR_Sql = WR_Sql & ",'" & Replace(Trim(DA.予備), "'", "''") & "'"
        ' Both audit columns come from Now, each formatted by its own call with seconds precision,
        ' so a fresh row gets the insert time in both.
        WR_Sql = WR_Sql & ",'" & Format(Now, "yyyy/MM/dd HH:mm:ss") & "'"
        WR_Sql = WR_Sql & ",'" & Format(Now, "yyyy/MM/dd HH:mm:ss") & "'"
        WR_Sql = WR_Sql & ")"

        '------------------------------------------------------------------------
        和暦_GINS = OLEexSQL(WR_Sql, DA.ER_String)
        '------------------------------------------------------------------------
    End Function

    ''' <summary>
    ''' Inserts a row of 登録番号 and 行数 into 頁行数 through OLEexSQL; all three supplied values are
    ''' numeric and unquoted.
    ''' </summary>
    Public Function 行数_GINS(ByVal DA As LBasType.行数_F) As Integer
        Dim WR_Ptn, WR_Sql As String


        WR_Sql = "INSERT INTO 頁行数 ("
        WR_Sql = WR_Sql & " 登録番号"
        WR_Sql = WR_Sql & ",行数"
        WR_Sql = WR_Sql & ",更新担当者"
        WR_Sql = WR_Sql & ",最終更新日付"
        WR_Sql = WR_Sql & ",初回データ登録日"
        WR_Sql = WR_Sql & ") VALUES ("
        WR_Sql = WR_Sql & DA.登録番号
        WR_Sql = WR_Sql & "," & DA.行数
        WR_Sql = WR_Sql & "," & DA.更新担当者
        WR_Sql = WR_Sql & ",'" & Format(Now, "yyyy/MM/dd HH:mm:ss") & "'"
        WR_Sql = WR_Sql & ",'" & Format(Now, "yyyy/MM/dd HH:mm:ss") & "'"
        WR_Sql = WR_Sql & ")"

        '------------------------------------------------------------------------
        行数_GINS = OLEexSQL(WR_Sql, DA.ER_String)
        '------------------------------------------------------------------------
    End Function

    ''' <summary>
    ''' Inserts the name row into 自治会名称 through OLEexSQL; only 自治会名 is text, trimmed and passed
    ''' through es.
    ''' </summary>
    Public Function 名称_GINS(ByVal DA As LBasType.名称_F) As Integer
        Dim WR_Ptn, WR_Sql As String


        WR_Sql = "INSERT INTO 自治会名称 ("
        WR_Sql = WR_Sql & " 登録番号"
        WR_Sql = WR_Sql & ",自治会名"
        WR_Sql = WR_Sql & ",更新担当者"
        WR_Sql = WR_Sql & ",最終更新日付"
        WR_Sql = WR_Sql & ",初回データ登録日"
        WR_Sql = WR_Sql & ") VALUES ("
        WR_Sql = WR_Sql & DA.登録番号
        WR_Sql = WR_Sql & "," & es(Trim(DA.自治会名))
        WR_Sql = WR_Sql & "," & DA.更新担当者
        WR_Sql = WR_Sql & ",'" & Format(Now, "yyyy/MM/dd HH:mm:ss") & "'"
        WR_Sql = WR_Sql & ",'" & Format(Now, "yyyy/MM/dd HH:mm:ss") & "'"
        WR_Sql = WR_Sql & ")"

        '------------------------------------------------------------------------
        名称_GINS = OLEexSQL(WR_Sql, DA.ER_String)
        '------------------------------------------------------------------------
    End Function

    ''' <summary>
    ''' Opens its own connection, inserts one row into the staff table, and returns 0 on success or
    ''' 1 on failure. DA is ByRef, so the caller sees the ER_String set here.
    ''' </summary>
    Public Function 担当_GINS(ByRef DA As LBasType.担当_F) As Integer
        Dim WR_TANT_DB_Name, WR_DALab, WR_Ptn, WR_Sql As String
        Dim MDB_DBConection As FormSrv.MDBDB_F

        ' The table name is held in a variable because it is used twice: once in the INSERT text
        ' and once in the error message box.
        WR_TANT_DB_Name = "担当者マスタ"
        ' Access_JetSET is called with the local structure before anything else, and its
        ' MDB_DBConection field is later used as the connection string.
        Access_JetSET(MDB_DBConection)

        Dim WR_OleDbCommand_UPDATE As System.Data.OleDb.OleDbCommand
        Dim WR_OleDbConnection_UPDATE As System.Data.OleDb.OleDbConnection

        WR_Sql = "INSERT INTO " & WR_TANT_DB_Name
        WR_Sql = WR_Sql & " ( "
        WR_Sql = WR_Sql & " 年度"
        WR_Sql = WR_Sql & ",担当NO"
        WR_Sql = WR_Sql & ",カナ名"
        WR_Sql = WR_Sql & ",担当者名"
        WR_Sql = WR_Sql & ",郵便番号"
        WR_Sql = WR_Sql & ",住所1"
        WR_Sql = WR_Sql & ",住所2"
        WR_Sql = WR_Sql & ",住所3"
        WR_Sql = WR_Sql & ",自宅電話"
        WR_Sql = WR_Sql & ",携帯電話"
        WR_Sql = WR_Sql & ",更新担当者"
        WR_Sql = WR_Sql & ",最終更新日付"
        WR_Sql = WR_Sql & ",初回データ登録日"
        WR_Sql = WR_Sql & ") Values ("
        WR_Sql = WR_Sql & DA.年度
        WR_Sql = WR_Sql & "," & DA.担当NO
        ' The name and address fields go through es after trimming.
        WR_Sql = WR_Sql & "," & es(Trim(DA.カナ名))
        WR_Sql = WR_Sql & "," & es(Trim(DA.担当者名))
        ' The postal code and the two phone numbers are quoted here with quote doubling instead of
        ' es, so they are stored as text even when they look numeric.
        WR_Sql = WR_Sql & ",'" & Replace(Trim(DA.郵便番号), "'", "''") & "'"
        WR_Sql = WR_Sql & "," & es(Trim(DA.住所1))
        WR_Sql = WR_Sql & "," & es(Trim(DA.住所2))
        WR_Sql = WR_Sql & "," & es(Trim(DA.住所3))
        WR_Sql = WR_Sql & ",'" & Replace(Trim(DA.自宅電話), "'", "''") & "'"
        WR_Sql = WR_Sql & ",'" & Replace(Trim(DA.携帯電話), "'", "''") & "'"
        ' 更新担当者 is appended unquoted, as in every routine in this module, so it is expected to be
        ' a number.
        WR_Sql = WR_Sql & "," & DA.更新担当者
        WR_Sql = WR_Sql & ",'" & Format(Now, "yyyy/MM/dd HH:mm:ss") & "'"
        WR_Sql = WR_Sql & ",'" & Format(Now, "yyyy/MM/dd HH:mm:ss") & "'"
        WR_Sql = WR_Sql & ")"

        '------------------------------------------------------------------------
        Try
            ' Everything that can throw, from building the connection to executing the command,
            ' sits inside the Try, so any failure ends in the Catch with result 1.
            WR_OleDbConnection_UPDATE = New OleDb.OleDbConnection(MDB_DBConection.MDB_DBConection)
            WR_OleDbCommand_UPDATE = New OleDb.OleDbCommand(WR_Sql, WR_OleDbConnection_UPDATE)
            ' A CommandTimeout of 0 makes the command wait without a time limit.
            WR_OleDbCommand_UPDATE.CommandTimeout = 0

            WR_OleDbConnection_UPDATE.Open()
            WR_OleDbCommand_UPDATE.ExecuteNonQuery()
            ' The connection is closed right after the single ExecuteNonQuery; a new one is opened
            ' on every call.
            WR_OleDbConnection_UPDATE.Close()

            With WR_OleDbCommand_UPDATE
                ' Clearing Connection and Transaction drops the command's references to the closed
                ' connection before the command variable itself is released.
                .Connection = Nothing
                .Transaction = Nothing
            End With
            WR_OleDbCommand_UPDATE = Nothing

            担当_GINS = 0
            ' ER_String is reset on success so that a message left by an earlier failed call is
            ' not mistaken for a new error.
            DA.ER_String = ""

        Catch ex As Exception
            担当_GINS = 1
            ' The connection may still be Nothing if its constructor threw, so Close is only
            ' called on an existing object.
            If WR_OleDbConnection_UPDATE IsNot Nothing Then WR_OleDbConnection_UPDATE.Close()
            DA.ER_String = ex.Message
            ' The message box names the table in brackets after the exception text, so the user
            ' can tell which insert failed.
            MessageBox.Show(DA.ER_String & vbLf & "[" & WR_TANT_DB_Name & "]エラー", "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
            ' The return value was already set to 1 above, so leaving here returns failure.
            Exit Function
        End Try
        '------------------------------------------------------------------------
    End Function

    ''' <summary>
    ''' Inserts one ledger line into 出納明細 over its own connection and returns 0 or 1, following the
    ''' same connection pattern as 担当_GINS.
    ''' </summary>
    Public Function 明細_GINS(ByRef DA As LBasType.明細_F) As Integer
        Dim WR_In_DB_Name, WR_DALab, WR_Ptn, WR_Sql As String
        Dim MDB_DBConection As FormSrv.MDBDB_F

        WR_In_DB_Name = "出納明細"
        Access_JetSET(MDB_DBConection)

        Dim WR_OleDbCommand_UPDATE As System.Data.OleDb.OleDbCommand
        Dim WR_OleDbConnection_UPDATE As System.Data.OleDb.OleDbConnection

        WR_DALab = ""
        WR_Ptn = ""
        Dim WR_CNT As Long
        Dim WR_SEQ As Integer
        WR_CNT = 0
        WR_SEQ = 0

        ' # is the delimiter for Access date literals; it is stored on DA.O_YMD, which is written
        ' back to the caller, and then wrapped around each date below.
        DA.O_YMD = "#"
        '------------------------------------------------------------------------
        WR_Sql = "INSERT INTO " & WR_In_DB_Name
        WR_Sql = WR_Sql & " ( "
        WR_Sql = WR_Sql & " 年度"
        WR_Sql = WR_Sql & ",入出"
        WR_Sql = WR_Sql & ",登録番号"
        WR_Sql = WR_Sql & ",起票日"
        WR_Sql = WR_Sql & ",確定日"
        WR_Sql = WR_Sql & ",款"
        WR_Sql = WR_Sql & ",項"
        WR_Sql = WR_Sql & ",摘要"
        WR_Sql = WR_Sql & ",収入金額"
        WR_Sql = WR_Sql & ",支出金額"
        WR_Sql = WR_Sql & ",差引残額"
        WR_Sql = WR_Sql & ",更新担当者"
        WR_Sql = WR_Sql & ",最終更新日付"
        WR_Sql = WR_Sql & ",初回データ登録日"
        WR_Sql = WR_Sql & ") Values ("
        WR_Sql = WR_Sql & DA.年度
        WR_Sql = WR_Sql & "," & DA.入出
        WR_Sql = WR_Sql & "," & DA.登録番号
        ' A date whose year is 1950 or earlier is written as SQL null instead. An unset Date
        ' (0001/01/01) gives year 1 and becomes null, while 2023/04/01 gives 2023 and becomes
        ' #2023/04/01#.
        If Val(Format(DA.起票日, "yyyy")) > 1950 Then
            WR_Sql = WR_Sql & "," & DA.O_YMD & Format(DA.起票日, "yyyy/MM/dd") & DA.O_YMD
        Else
            WR_Sql = WR_Sql & ",null"
        End If
        ' 確定日 gets the same year test as 起票日, so each of the two dates can be null on its own.
        If Val(Format(DA.確定日, "yyyy")) > 1950 Then
            WR_Sql = WR_Sql & "," & DA.O_YMD & Format(DA.確定日, "yyyy/MM/dd") & DA.O_YMD
        Else
            WR_Sql = WR_Sql & ",null"
        End If
        ' 款 and 項 are appended as bare numbers and must match the codes used for the same year in
        ' 費目マスタ.
        WR_Sql = WR_Sql & "," & DA.款
        WR_Sql = WR_Sql & "," & DA.項
        WR_Sql = WR_Sql & "," & es(Trim(DA.摘要))
        ' The income, expense and balance amounts are written exactly as supplied; 差引残額 is not
        ' calculated here.
        WR_Sql = WR_Sql & "," & DA.収入金額
        WR_Sql = WR_Sql & "," & DA.支出金額
        WR_Sql = WR_Sql & "," & DA.差引残額
        WR_Sql = WR_Sql & "," & DA.更新担当者
        WR_Sql = WR_Sql & ",'" & Format(Now, "yyyy/MM/dd HH:mm:ss") & "'"
        WR_Sql = WR_Sql & ",'" & Format(Now, "yyyy/MM/dd HH:mm:ss") & "'"
        WR_Sql = WR_Sql & ")"

        '------------------------------------------------------------------------
        Try
            ' The connection, execution and cleanup steps repeat those in 担当_GINS, with only the
            ' table name in the error text differing.
            WR_OleDbConnection_UPDATE = New OleDb.OleDbConnection(MDB_DBConection.MDB_DBConection)
            WR_OleDbCommand_UPDATE = New OleDb.OleDbCommand(WR_Sql, WR_OleDbConnection_UPDATE)
            WR_OleDbCommand_UPDATE.CommandTimeout = 0

            WR_OleDbConnection_UPDATE.Open()
            WR_OleDbCommand_UPDATE.ExecuteNonQuery()
            WR_OleDbConnection_UPDATE.Close()

            With WR_OleDbCommand_UPDATE
                .Connection = Nothing
                .Transaction = Nothing
            End With
            WR_OleDbCommand_UPDATE = Nothing

            明細_GINS = 0
            DA.ER_String = ""

        Catch ex As Exception
            明細_GINS = 1
            If WR_OleDbConnection_UPDATE IsNot Nothing Then WR_OleDbConnection_UPDATE.Close()
            DA.ER_String = ex.Message
            MessageBox.Show(DA.ER_String & vbLf & "[" & WR_In_DB_Name & "]エラー", "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Function
        End Try
        '------------------------------------------------------------------------

    End Function

    ''' <summary>
    ''' Inserts a category row into 費目マスタ. The 14 listed columns are matched by position to the 14
    ''' values that follow, so a column added to one list must be added to the other at the same
    ''' place.
    ''' </summary>
    Public Function 費目_GINS(ByRef DA As LBasType.費目_F) As Integer
        Dim WR_DB_Name, WR_DALab, WR_Ptn, WR_Sql As String
        Dim MDB_DBConection As FormSrv.MDBDB_F

        WR_DB_Name = "費目マスタ"
        Access_JetSET(MDB_DBConection)

        Dim WR_OleDbCommand_UPDATE As System.Data.OleDb.OleDbCommand
        Dim WR_OleDbConnection_UPDATE As System.Data.OleDb.OleDbConnection


        WR_DALab = ""
        WR_Ptn = ""
        Dim WR_CNT As Long
        Dim WR_SEQ As Integer
        WR_CNT = 0
        WR_SEQ = 0

        DA.O_YMD = "#"
        '------------------------------------------------------------------------
        WR_Sql = "INSERT INTO " & WR_DB_Name
        WR_Sql = WR_Sql & " ( "
        WR_Sql = WR_Sql & " 年度"
        WR_Sql = WR_Sql & ",入出"
        WR_Sql = WR_Sql & ",款"
        WR_Sql = WR_Sql & ",項"
        WR_Sql = WR_Sql & ",款費目名"
        WR_Sql = WR_Sql & ",項費目名"
        WR_Sql = WR_Sql & ",予算額"
        WR_Sql = WR_Sql & ",決算額"
        WR_Sql = WR_Sql & ",出力"
        WR_Sql = WR_Sql & ",前年繰越費目"
        WR_Sql = WR_Sql & ",更新担当者"
        WR_Sql = WR_Sql & ",最終更新日付"
        WR_Sql = WR_Sql & ",初回データ登録日"
        WR_Sql = WR_Sql & ") Values ("
        WR_Sql = WR_Sql & DA.年度
        WR_Sql = WR_Sql & "," & DA.入出
        WR_Sql = WR_Sql & "," & DA.款
        WR_Sql = WR_Sql & "," & DA.項
        ' Both category names are trimmed and passed through es; every other value is appended
        ' unquoted.
        WR_Sql = WR_Sql & "," & es(Trim(DA.款費目名))
        WR_Sql = WR_Sql & "," & es(Trim(DA.項費目名))
        WR_Sql = WR_Sql & "," & DA.予算額
        WR_Sql = WR_Sql & "," & DA.決算額
        ' 出力 and 前年繰越費目 are concatenated directly, so they must render as values the column types
        ' accept.
        WR_Sql = WR_Sql & "," & DA.出力
        WR_Sql = WR_Sql & "," & DA.前年繰越費目
        WR_Sql = WR_Sql & "," & DA.更新担当者
        WR_Sql = WR_Sql & ",'" & Format(Now, "yyyy/MM/dd HH:mm:ss") & "'"
        WR_Sql = WR_Sql & ",'" & Format(Now, "yyyy/MM/dd HH:mm:ss") & "'"
        WR_Sql = WR_Sql & ")"

        '------------------------------------------------------------------------
        Try
            WR_OleDbConnection_UPDATE = New OleDb.OleDbConnection(MDB_DBConection.MDB_DBConection)
            WR_OleDbCommand_UPDATE = New OleDb.OleDbCommand(WR_Sql, WR_OleDbConnection_UPDATE)
            WR_OleDbCommand_UPDATE.CommandTimeout = 0

            WR_OleDbConnection_UPDATE.Open()
            WR_OleDbCommand_UPDATE.ExecuteNonQuery()
            WR_OleDbConnection_UPDATE.Close()

            With WR_OleDbCommand_UPDATE
                .Connection = Nothing
                .Transaction = Nothing
            End With
            WR_OleDbCommand_UPDATE = Nothing

            費目_GINS = 0
            DA.ER_String = ""

        Catch ex As Exception
            費目_GINS = 1
            ' The same cleanup and error report are used as in the other own-connection routines;
            ' the table name shown is 費目マスタ.
            If WR_OleDbConnection_UPDATE IsNot Nothing Then WR_OleDbConnection_UPDATE.Close()
            DA.ER_String = ex.Message
            MessageBox.Show(DA.ER_String & vbLf & "[" & WR_DB_Name & "]エラー", "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Function
        End Try
        '------------------------------------------------------------------------

    End Function

    ''' <summary>
    ''' Writes one budget-sheet row into 予算書 from a 費目_F record. The table columns are filled from
    ''' the record's 款-level fields rather than from fields with matching names.
    ''' </summary>
    Public Function 予算書_GINS(ByRef DA As LBasType.費目_F) As Integer
        Dim WR_DB_Name, WR_DALab, WR_Ptn, WR_Sql As String
        Dim MDB_DBConection As FormSrv.MDBDB_F

        WR_DB_Name = "予算書"
        Access_JetSET(MDB_DBConection)

        Dim WR_OleDbCommand_UPDATE As System.Data.OleDb.OleDbCommand
        Dim WR_OleDbConnection_UPDATE As System.Data.OleDb.OleDbConnection

        WR_DALab = ""
        WR_Ptn = ""
        Dim WR_CNT As Long
        Dim WR_SEQ As Integer
        WR_CNT = 0
        WR_SEQ = 0

        DA.O_YMD = "#"
        '------------------------------------------------------------------------
        WR_Sql = "INSERT INTO " & WR_DB_Name
        WR_Sql = WR_Sql & " ( "
        WR_Sql = WR_Sql & " 年度"
        WR_Sql = WR_Sql & ",行番号"
        WR_Sql = WR_Sql & ",入出"
        WR_Sql = WR_Sql & ",款"
        WR_Sql = WR_Sql & ",款費目名"
        WR_Sql = WR_Sql & ",予算額"
        WR_Sql = WR_Sql & ",前年予算額"
        WR_Sql = WR_Sql & ",増減"
        WR_Sql = WR_Sql & ",説明"
        WR_Sql = WR_Sql & ",更新担当者"
        WR_Sql = WR_Sql & ",最終更新日付"
        WR_Sql = WR_Sql & ",初回データ登録日"
        WR_Sql = WR_Sql & ") Values ("
        ' 行番号 sits second in both lists and gives the row's position on the sheet.
        WR_Sql = WR_Sql & DA.年度
        WR_Sql = WR_Sql & "," & DA.行番号
        WR_Sql = WR_Sql & "," & DA.入出
        WR_Sql = WR_Sql & "," & DA.款
        WR_Sql = WR_Sql & "," & es(Trim(DA.款費目名))
        ' 予算額, 前年予算額 and 増減 receive DA.款予算額, DA.款前年予算額 and DA.款予算増減 respectively. 増減 is taken from
        ' the record and is not worked out here from the two amounts.
        WR_Sql = WR_Sql & "," & DA.款予算額
        WR_Sql = WR_Sql & "," & DA.款前年予算額
        WR_Sql = WR_Sql & "," & DA.款予算増減
        ' 説明 is trimmed and passed through es like the category name.
        WR_Sql = WR_Sql & "," & es(Trim(DA.説明))
        WR_Sql = WR_Sql & "," & DA.更新担当者
        WR_Sql = WR_Sql & ",'" & Format(Now, "yyyy/MM/dd HH:mm:ss") & "'"
        WR_Sql = WR_Sql & ",'" & Format(Now, "yyyy/MM/dd HH:mm:ss") & "'"
        WR_Sql = WR_Sql & ")"

        '------------------------------------------------------------------------
        Try
            WR_OleDbConnection_UPDATE = New OleDb.OleDbConnection(MDB_DBConection.MDB_DBConection)
            WR_OleDbCommand_UPDATE = New OleDb.OleDbCommand(WR_Sql, WR_OleDbConnection_UPDATE)
            WR_OleDbCommand_UPDATE.CommandTimeout = 0

            WR_OleDbConnection_UPDATE.Open()
            WR_OleDbCommand_UPDATE.ExecuteNonQuery()
            WR_OleDbConnection_UPDATE.Close()

            With WR_OleDbCommand_UPDATE
                .Connection = Nothing
                .Transaction = Nothing
            End With
            WR_OleDbCommand_UPDATE = Nothing

            予算書_GINS = 0
            DA.ER_String = ""

        Catch ex As Exception
            予算書_GINS = 1
            ' On failure the message box names 予算書, and the routine returns 1.
            If WR_OleDbConnection_UPDATE IsNot Nothing Then WR_OleDbConnection_UPDATE.Close()
            DA.ER_String = ex.Message
            MessageBox.Show(DA.ER_String & vbLf & "[" & WR_DB_Name & "]エラー", "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Function
        End Try
        '------------------------------------------------------------------------

    End Function
    ''' <summary>
    ''' Writes one settlement-sheet row into 決算書, with the same layout and 費目_F input as 予算書_GINS,
    ''' except that 決算額 replaces 前年予算額.
    ''' </summary>
    Public Function 決算書_GINS(ByRef DA As LBasType.費目_F) As Integer
        Dim WR_DB_Name, WR_DALab, WR_Ptn, WR_Sql As String
        Dim MDB_DBConection As FormSrv.MDBDB_F

        WR_DB_Name = "決算書"
        Access_JetSET(MDB_DBConection)

        Dim WR_OleDbCommand_UPDATE As System.Data.OleDb.OleDbCommand
        Dim WR_OleDbConnection_UPDATE As System.Data.OleDb.OleDbConnection

        WR_DALab = ""
        WR_Ptn = ""
        Dim WR_CNT As Long
        Dim WR_SEQ As Integer
        WR_CNT = 0
        WR_SEQ = 0

        DA.O_YMD = "#"
        '------------------------------------------------------------------------
        WR_Sql = "INSERT INTO " & WR_DB_Name
        WR_Sql = WR_Sql & " ( "
        WR_Sql = WR_Sql & " 年度"
        WR_Sql = WR_Sql & ",行番号"
        WR_Sql = WR_Sql & ",入出"
        WR_Sql = WR_Sql & ",款"
        WR_Sql = WR_Sql & ",款費目名"
        WR_Sql = WR_Sql & ",予算額"
        WR_Sql = WR_Sql & ",決算額"
        WR_Sql = WR_Sql & ",増減"
        WR_Sql = WR_Sql & ",説明"
        WR_Sql = WR_Sql & ",更新担当者"
        WR_Sql = WR_Sql & ",最終更新日付"
        WR_Sql = WR_Sql & ",初回データ登録日"
        WR_Sql = WR_Sql & ") Values ("
        WR_Sql = WR_Sql & DA.年度
        WR_Sql = WR_Sql & "," & DA.行番号
        WR_Sql = WR_Sql & "," & DA.入出
        WR_Sql = WR_Sql & "," & DA.款
        WR_Sql = WR_Sql & "," & es(Trim(DA.款費目名))
        ' 予算額, 決算額 and 増減 are filled from DA.款予算額, DA.款決算額 and DA.款決算増減; the difference is
        ' supplied by the caller.
        WR_Sql = WR_Sql & "," & DA.款予算額
        WR_Sql = WR_Sql & "," & DA.款決算額
        WR_Sql = WR_Sql & "," & DA.款決算増減
        WR_Sql = WR_Sql & "," & es(Trim(DA.説明))
        WR_Sql = WR_Sql & "," & DA.更新担当者
        WR_Sql = WR_Sql & ",'" & Format(Now, "yyyy/MM/dd HH:mm:ss") & "'"
        WR_Sql = WR_Sql & ",'" & Format(Now, "yyyy/MM/dd HH:mm:ss") & "'"
        WR_Sql = WR_Sql & ")"

        '------------------------------------------------------------------------
        Try
            WR_OleDbConnection_UPDATE = New OleDb.OleDbConnection(MDB_DBConection.MDB_DBConection)
            WR_OleDbCommand_UPDATE = New OleDb.OleDbCommand(WR_Sql, WR_OleDbConnection_UPDATE)
            WR_OleDbCommand_UPDATE.CommandTimeout = 0

            WR_OleDbConnection_UPDATE.Open()
            WR_OleDbCommand_UPDATE.ExecuteNonQuery()
            WR_OleDbConnection_UPDATE.Close()

            With WR_OleDbCommand_UPDATE
                .Connection = Nothing
                .Transaction = Nothing
            End With
            WR_OleDbCommand_UPDATE = Nothing

            決算書_GINS = 0
            DA.ER_String = ""

        Catch ex As Exception
            決算書_GINS = 1
            ' On failure the message box names 決算書, and the routine returns 1.
            If WR_OleDbConnection_UPDATE IsNot Nothing Then WR_OleDbConnection_UPDATE.Close()
            DA.ER_String = ex.Message
            MessageBox.Show(DA.ER_String & vbLf & "[" & WR_DB_Name & "]エラー", "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Function
        End Try
        '------------------------------------------------------------------------

    End Function

    ''' <summary>
    ''' Inserts the yearly carry-over row into 繰越情報 over its own connection and returns 0 or 1.
    ''' </summary>
    Public Function 繰越_GINS(ByRef DA As LBasType.繰越_F) As Integer
        Dim WR_DB_Name, WR_DALab, WR_Ptn, WR_Sql As String
        Dim MDB_DBConection As FormSrv.MDBDB_F

        WR_DB_Name = "繰越情報"
        Access_JetSET(MDB_DBConection)

        Dim WR_OleDbCommand_UPDATE As System.Data.OleDb.OleDbCommand
        Dim WR_OleDbConnection_UPDATE As System.Data.OleDb.OleDbConnection


        WR_DALab = ""
        WR_Ptn = ""
        Dim WR_CNT As Long
        Dim WR_SEQ As Integer
        WR_CNT = 0
        WR_SEQ = 0

        DA.O_YMD = "#"

        '------------------------------------------------------------------------
        WR_Sql = "INSERT INTO " & WR_DB_Name
        WR_Sql = WR_Sql & " ( "
        WR_Sql = WR_Sql & " 年度"
        WR_Sql = WR_Sql & ",前年繰越額"
        WR_Sql = WR_Sql & ",収入額"
        WR_Sql = WR_Sql & ",支出額"
        WR_Sql = WR_Sql & ",翌年繰越額"
        WR_Sql = WR_Sql & ",更新担当者"
        WR_Sql = WR_Sql & ",最終更新日付"
        WR_Sql = WR_Sql & ",初回データ登録日"
        WR_Sql = WR_Sql & ") Values ("
        WR_Sql = WR_Sql & DA.年度
        ' The four amounts are stored as given. The routine does not check that 翌年繰越額 equals 前年繰越額
        ' plus 収入額 minus 支出額.
        WR_Sql = WR_Sql & "," & DA.前年繰越額
        WR_Sql = WR_Sql & "," & DA.収入額
        WR_Sql = WR_Sql & "," & DA.支出額
        WR_Sql = WR_Sql & "," & DA.翌年繰越額
        WR_Sql = WR_Sql & "," & DA.更新担当者
        WR_Sql = WR_Sql & ",'" & Format(Now, "yyyy/MM/dd HH:mm:ss") & "'"
        WR_Sql = WR_Sql & ",'" & Format(Now, "yyyy/MM/dd HH:mm:ss") & "'"
        WR_Sql = WR_Sql & ")"

        '------------------------------------------------------------------------
        Try
            WR_OleDbConnection_UPDATE = New OleDb.OleDbConnection(MDB_DBConection.MDB_DBConection)
            WR_OleDbCommand_UPDATE = New OleDb.OleDbCommand(WR_Sql, WR_OleDbConnection_UPDATE)
            WR_OleDbCommand_UPDATE.CommandTimeout = 0

            WR_OleDbConnection_UPDATE.Open()
            WR_OleDbCommand_UPDATE.ExecuteNonQuery()
            WR_OleDbConnection_UPDATE.Close()

            With WR_OleDbCommand_UPDATE
                .Connection = Nothing
                .Transaction = Nothing
            End With
            WR_OleDbCommand_UPDATE = Nothing

            繰越_GINS = 0
            DA.ER_String = ""

        Catch ex As Exception
            繰越_GINS = 1
            ' On failure the message box names 繰越情報, and the routine returns 1.
            If WR_OleDbConnection_UPDATE IsNot Nothing Then WR_OleDbConnection_UPDATE.Close()
            DA.ER_String = ex.Message
            MessageBox.Show(DA.ER_String & vbLf & "[" & WR_DB_Name & "]エラー", "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Function
        End Try
        '------------------------------------------------------------------------

    End Function

    ''' <summary>
    ''' Inserts a fiscal-year row into 対象年度 with its start date, end date and NOW_FLG, and returns 0
    ''' or 1.
    ''' </summary>
    Public Function 年度_GINS(ByRef DA As LBasType.年度_F) As Integer
        Dim WR_Year_DB_Name, WR_DALab, WR_Ptn, WR_Sql As String
        Dim MDB_DBConection As FormSrv.MDBDB_F

        WR_Year_DB_Name = "対象年度"
        Access_JetSET(MDB_DBConection)

        Dim WR_OleDbCommand_UPDATE As System.Data.OleDb.OleDbCommand
        Dim WR_OleDbConnection_UPDATE As System.Data.OleDb.OleDbConnection


        WR_DALab = ""
        WR_Ptn = ""
        Dim WR_CNT As Long
        Dim WR_SEQ As Integer
        WR_CNT = 0
        WR_SEQ = 0

        DA.O_YMD = "#"

        '------------------------------------------------------------------------
        WR_Sql = "INSERT INTO " & WR_Year_DB_Name
        WR_Sql = WR_Sql & " ( "
        WR_Sql = WR_Sql & " 年度"
        WR_Sql = WR_Sql & ",開始年月日"
        WR_Sql = WR_Sql & ",終了年月日"
        WR_Sql = WR_Sql & ",NOW_FLG"
        WR_Sql = WR_Sql & ",更新担当者"
        WR_Sql = WR_Sql & ",最終更新日付"
        WR_Sql = WR_Sql & ",初回データ登録日"
        WR_Sql = WR_Sql & ") Values ("
        WR_Sql = WR_Sql & DA.年度
        ' Unlike 明細_GINS, these dates have no year check and are always written as #-delimited
        ' literals; an unset date would go in as #0001/01/01#, and 2024/04/01 goes in as
        ' #2024/04/01#.
        WR_Sql = WR_Sql & "," & DA.O_YMD & Format(DA.開始年月日, "yyyy/MM/dd") & DA.O_YMD
        WR_Sql = WR_Sql & "," & DA.O_YMD & Format(DA.終了年月日, "yyyy/MM/dd") & DA.O_YMD
        ' NOW_FLG is appended unquoted, so its value must render as something the column accepts.
        WR_Sql = WR_Sql & "," & DA.NOW_FLG
        WR_Sql = WR_Sql & "," & DA.更新担当者
        WR_Sql = WR_Sql & ",'" & Format(Now, "yyyy/MM/dd HH:mm:ss") & "'"
        WR_Sql = WR_Sql & ",'" & Format(Now, "yyyy/MM/dd HH:mm:ss") & "'"
        WR_Sql = WR_Sql & ")"

        '------------------------------------------------------------------------
        Try
            WR_OleDbConnection_UPDATE = New OleDb.OleDbConnection(MDB_DBConection.MDB_DBConection)
            WR_OleDbCommand_UPDATE = New OleDb.OleDbCommand(WR_Sql, WR_OleDbConnection_UPDATE)
            WR_OleDbCommand_UPDATE.CommandTimeout = 0

            WR_OleDbConnection_UPDATE.Open()
            WR_OleDbCommand_UPDATE.ExecuteNonQuery()
            WR_OleDbConnection_UPDATE.Close()

            With WR_OleDbCommand_UPDATE
                .Connection = Nothing
                .Transaction = Nothing
            End With
            WR_OleDbCommand_UPDATE = Nothing

            年度_GINS = 0
            DA.ER_String = ""

        Catch ex As Exception
            年度_GINS = 1
            If WR_OleDbConnection_UPDATE IsNot Nothing Then WR_OleDbConnection_UPDATE.Close()
            DA.ER_String = ex.Message
            ' On failure the message box names 対象年度, and the routine returns 1.
            MessageBox.Show(DA.ER_String & vbLf & "[" & WR_Year_DB_Name & "]エラー", "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Function
        End Try
        '------------------------------------------------------------------------

    End Function

    ''' <summary>
    ''' Inserts one dated row for a year into 年度日付 and returns 0 or 1, with the same connection and
    ''' error handling as the other own-connection routines.
    ''' </summary>
    Public Function 年度日付_GINS(ByRef DA As LBasType.年度日付_F) As Integer
        Dim WR_DB_Name, WR_DALab, WR_Ptn, WR_Sql As String
        Dim MDB_DBConection As FormSrv.MDBDB_F

        WR_DB_Name = "年度日付"
        Access_JetSET(MDB_DBConection)

        Dim WR_OleDbCommand_UPDATE As System.Data.OleDb.OleDbCommand
        Dim WR_OleDbConnection_UPDATE As System.Data.OleDb.OleDbConnection


        WR_DALab = ""
        WR_Ptn = ""
        Dim WR_CNT As Long
        Dim WR_SEQ As Integer
        WR_CNT = 0
        WR_SEQ = 0

        DA.O_YMD = "#"

        '------------------------------------------------------------------------
        WR_Sql = "INSERT INTO " & WR_DB_Name
        WR_Sql = WR_Sql & " ( "
        WR_Sql = WR_Sql & " 年度"
        WR_Sql = WR_Sql & ",年月日"
        WR_Sql = WR_Sql & ",更新担当者"
        WR_Sql = WR_Sql & ",最終更新日付"
        WR_Sql = WR_Sql & ",初回データ登録日"
        WR_Sql = WR_Sql & ") Values ("
        WR_Sql = WR_Sql & DA.年度
        ' 年月日 is written as a #yyyy/MM/dd# literal with no year test, as in 年度_GINS.
        WR_Sql = WR_Sql & "," & DA.O_YMD & Format(DA.年月日, "yyyy/MM/dd") & DA.O_YMD
        WR_Sql = WR_Sql & "," & DA.更新担当者
        WR_Sql = WR_Sql & ",'" & Format(Now, "yyyy/MM/dd HH:mm:ss") & "'"
        WR_Sql = WR_Sql & ",'" & Format(Now, "yyyy/MM/dd HH:mm:ss") & "'"
        WR_Sql = WR_Sql & ")"

        '------------------------------------------------------------------------
        Try
            WR_OleDbConnection_UPDATE = New OleDb.OleDbConnection(MDB_DBConection.MDB_DBConection)
            WR_OleDbCommand_UPDATE = New OleDb.OleDbCommand(WR_Sql, WR_OleDbConnection_UPDATE)
            WR_OleDbCommand_UPDATE.CommandTimeout = 0

            WR_OleDbConnection_UPDATE.Open()
            WR_OleDbCommand_UPDATE.ExecuteNonQuery()
            WR_OleDbConnection_UPDATE.Close()

            With WR_OleDbCommand_UPDATE
                .Connection = Nothing
                .Transaction = Nothing
            End With
            WR_OleDbCommand_UPDATE = Nothing

            年度日付_GINS = 0
            DA.ER_String = ""

        Catch ex As Exception
            年度日付_GINS = 1
            ' As in the other routines, Close is only attempted when the connection object was
            ' created before the failure.
            If WR_OleDbConnection_UPDATE IsNot Nothing Then WR_OleDbConnection_UPDATE.Close()
            DA.ER_String = ex.Message
            ' On failure the message box names 年度日付, and the routine returns 1.
            MessageBox.Show(DA.ER_String & vbLf & "[" & WR_DB_Name & "]エラー", "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Function
        End Try
        '------------------------------------------------------------------------

    End Function

End Module
