''' <summary>
''' Deletes rows from eight tables of an Access database through OleDb, one public function per
''' table. Each function builds a DELETE statement by joining fields of the passed record into its
''' WHERE clause. Each then opens a fresh connection, runs the statement once and closes the
''' connection. Access_JetSET(MDB) is always called before MDB.MDB_DBConection is read as the
''' connection string. No state is shared between calls. Each returns 0 on success or 1 on any
''' exception, and in the failure case ER_String holds the exception message.
''' </summary>
Module LBaseDel
    '
    '和暦ファイル
    '
    Public Function 和暦_GDEL(ByRef DA As LBasType.和暦_F) As Integer
        ' MDB is passed to Access_JetSET before its MDB_DBConection field is used as the
        ' connection string below, so that call has to stay ahead of the Try block.
        Dim MDB As FormSrv.MDBDB_F
        Dim DB_NAME As String = "和暦マスタ"
        Dim cmd As System.Data.OleDb.OleDbCommand
        Dim Connection As System.Data.OleDb.OleDbConnection
        Dim StrSql As String = ""
        Dim ret As Integer = 0
        '
        Call Access_JetSET(MDB)
        ' ER_String is cleared before any work, so a message left over from an earlier call never
        ' survives a successful delete; DA is ByRef, so the caller sees this field.
        DA.ER_String = ""        ' /*** ｴﾗｰ ***/
        StrSql = "DELETE "
        StrSql = StrSql & " FROM " & DB_NAME
        ' The key is joined into the SQL unquoted, so 年号NO must be numeric. For example, 年号NO = 3
        ' yields "DELETE  FROM 和暦マスタ WHERE 年号NO =3"; the doubled space is harmless.
        StrSql = StrSql & " WHERE 年号NO =" & DA.年号NO
        Try
            Connection = New System.Data.OleDb.OleDbConnection(MDB.MDB_DBConection)
            ' Create a OleDbCommand to perform the query.
            cmd = New System.Data.OleDb.OleDbCommand(StrSql, Connection)
            ' A CommandTimeout of 0 lets the command wait without a time limit rather than fail
            ' after the default period.
            cmd.CommandTimeout = 0

            ' Open the connection and execute the query.
            Connection.Open()
            cmd.CommandText = StrSql

            ' The affected-row count is discarded, so a key that matches no row still counts as
            ' success and returns 0.
            cmd.ExecuteNonQuery()
            Connection.Close()

            ' Detaching the command from its connection and transaction leaves nothing tied to the
            ' closed connection once the function returns.
            With cmd
                .Connection = Nothing
                .Transaction = Nothing
            End With

            ret = 0
            DA.ER_String = ""
        Catch e As Exception
            ' /*** ｴﾗｰ ***/
            DA.ER_String = e.Message
            ' Any failure, whether in opening, executing or building the command, comes here, so 1
            ' covers every error kind and ER_String must be read to tell them apart.
            ret = 1
        Finally
            ' Connection is Nothing only if the constructor itself threw; Close on a connection
            ' that the Try block already closed does nothing, so this double close is harmless.
            If Connection IsNot Nothing Then Connection.Close()
        End Try
        Return ret
    End Function

    '
    '担当者マスタファイル
    '
    Public Function 担当_GDEL(ByVal DA As LBasType.担当_F) As Integer
        Dim MDB As FormSrv.MDBDB_F
        Dim DB_NAME As String = "担当者マスタ"
        Dim cmd As System.Data.OleDb.OleDbCommand
        Dim Connection As System.Data.OleDb.OleDbConnection
        Dim StrSql As String = ""
        Dim ret As Integer = 0

        '
        Call Access_JetSET(MDB)
        DA.ER_String = ""     ' /*** ｴﾗｰ ***/
        ret = 0

        StrSql = "DELETE "
        StrSql = StrSql & " FROM " & DB_NAME
        ' Two keys are needed, so only the row of this staff number within this year is removed.
        ' For example, 年度 = 2 and 担当NO = 7 produce " WHERE 年度 = 2 AND 担当NO =7".
        StrSql = StrSql & " WHERE 年度 = " & DA.年度
        StrSql = StrSql & " AND 担当NO =" & DA.担当NO
        Try
            Connection = New System.Data.OleDb.OleDbConnection(MDB.MDB_DBConection)
            ' Create a OleDbCommand to perform the query.
            cmd = New System.Data.OleDb.OleDbCommand(StrSql, Connection)
            cmd.CommandTimeout = 0

            ' Open the connection and execute the query.
            Connection.Open()
            cmd.CommandText = StrSql

            ' As with the other deletes, success means only that the statement ran, not that a row
            ' matched.
            cmd.ExecuteNonQuery()
            Connection.Close()

            With cmd
                .Connection = Nothing
                .Transaction = Nothing
            End With

            ret = 0
            DA.ER_String = ""
        Catch e As Exception
            ' /*** ｴﾗｰ ***/
            DA.ER_String = e.Message
            ret = 1
        Finally
            If Connection IsNot Nothing Then Connection.Close()
        End Try
        Return ret
    End Function
    '
    '行数ファイル
    '
    Public Function 行数_GDEL(ByVal DA As LBasType.行数_F) As Integer
        Dim MDB As FormSrv.MDBDB_F
        Dim DB_NAME As String = "頁行数"
        Dim cmd As System.Data.OleDb.OleDbCommand
        Dim Connection As System.Data.OleDb.OleDbConnection
        Dim StrSql As String = ""
        Dim ret As Integer = 0
        '
        Call Access_JetSET(MDB)
        DA.ER_String = ""     ' /*** ｴﾗｰ ***/
        ret = 0

        StrSql = "DELETE FROM " & DB_NAME
        ' One numeric key, 登録番号, selects the row, and no year narrows it.
        StrSql = StrSql & " WHERE 登録番号 = " & DA.登録番号
        Try
            Connection = New System.Data.OleDb.OleDbConnection(MDB.MDB_DBConection)
            ' Create a OleDbCommand to perform the query.
            cmd = New System.Data.OleDb.OleDbCommand(StrSql, Connection)
            cmd.CommandTimeout = 0

            ' Open the connection and execute the query.
            Connection.Open()
            cmd.CommandText = StrSql

            cmd.ExecuteNonQuery()
            Connection.Close()

            With cmd
                .Connection = Nothing
                .Transaction = Nothing
            End With

            ret = 0
            DA.ER_String = ""
        Catch e As Exception
            ' /*** ｴﾗｰ ***/
            DA.ER_String = e.Message
            ret = 1
        Finally
            If Connection IsNot Nothing Then Connection.Close()
        End Try
        Return ret
    End Function
    '
    '名称ファイル
    '
    Public Function 名称_GDEL(ByVal DA As LBasType.名称_F) As Integer
        Dim MDB As FormSrv.MDBDB_F
        Dim DB_NAME As String = "自治会名称"
        Dim cmd As System.Data.OleDb.OleDbCommand
        Dim Connection As System.Data.OleDb.OleDbConnection
        Dim StrSql As String = ""
        Dim ret As Integer = 0
        '
        Call Access_JetSET(MDB)
        DA.ER_String = ""     ' /*** ｴﾗｰ ***/
        ret = 0
        StrSql = "DELETE FROM " & DB_NAME
        ' Same single-key form as 行数_GDEL, but it runs against the 自治会名称 table.
        StrSql = StrSql & " WHERE 登録番号 = " & DA.登録番号
        Try
            Connection = New System.Data.OleDb.OleDbConnection(MDB.MDB_DBConection)
            ' Create a OleDbCommand to perform the query.
            cmd = New System.Data.OleDb.OleDbCommand(StrSql, Connection)
            cmd.CommandTimeout = 0

            ' Open the connection and execute the query.
            Connection.Open()
            cmd.CommandText = StrSql

            cmd.ExecuteNonQuery()
            Connection.Close()

            With cmd
                .Connection = Nothing
                .Transaction = Nothing
            End With

            ret = 0
            DA.ER_String = ""
        Catch e As Exception
            ' /*** ｴﾗｰ ***/
            DA.ER_String = e.Message
            ret = 1
        Finally
            If Connection IsNot Nothing Then Connection.Close()
        End Try
        Return ret
    End Function
    '
    '費目マスタファイル
    '
    Public Function 費目_GDEL(ByRef DA As LBasType.費目_F) As Integer
        Dim MDB As FormSrv.MDBDB_F
        Dim DB_NAME As String = "費目マスタ"
        Dim cmd As System.Data.OleDb.OleDbCommand
        Dim Connection As System.Data.OleDb.OleDbConnection
        Dim StrSql As String = ""
        Dim ret As Integer = 0
        '
        Call Access_JetSET(MDB)
        DA.ER_String = ""     ' /*** ｴﾗｰ ***/
        StrSql = "DELETE "
        StrSql = StrSql & " FROM " & DB_NAME
        ' All four keys are combined with AND, so only the one row matching year, 入出, 款 and 項
        ' together is deleted. For example, 年度 = 1, 入出 = 2, 款 = 3 and 項 = 4 give " WHERE 年度 = 1
        ' AND 入出 = 2 AND 款 = 3 AND 項 = 4".
        StrSql = StrSql & " WHERE 年度 = " & DA.年度
        StrSql = StrSql & " AND 入出 = " & DA.入出
        StrSql = StrSql & " AND 款 = " & DA.款
        StrSql = StrSql & " AND 項 = " & DA.項
        Try
            Connection = New System.Data.OleDb.OleDbConnection(MDB.MDB_DBConection)
            ' Create a OleDbCommand to perform the query.
            cmd = New System.Data.OleDb.OleDbCommand(StrSql, Connection)
            cmd.CommandTimeout = 0

            ' Open the connection and execute the query.
            Connection.Open()
            cmd.CommandText = StrSql

            cmd.ExecuteNonQuery()
            Connection.Close()

            With cmd
                .Connection = Nothing
                .Transaction = Nothing
            End With

            ret = 0
            DA.ER_String = ""     ' /*** ｴﾗｰ ***/
        Catch e As Exception
            ' /*** ｴﾗｰ ***/
            DA.ER_String = e.Message
            ret = 1
        Finally
            If Connection IsNot Nothing Then Connection.Close()
        End Try
        Return ret
    End Function
    '
    '繰越ファイル
    '
    Public Function 繰越_GDEL(ByRef DA As LBasType.繰越_F) As Integer
        Dim MDB As FormSrv.MDBDB_F
        Dim DB_NAME As String = "繰越j情報"
        Dim cmd As System.Data.OleDb.OleDbCommand
        Dim Connection As System.Data.OleDb.OleDbConnection
        Dim StrSql As String = ""
        Dim ret As Integer = 0

        '
        Call Access_JetSET(MDB)
        DA.ER_String = ""
        StrSql = "DELETE "
        StrSql = StrSql & " FROM " & DB_NAME
        ' Only the year filters this delete, so every 繰越j情報 row of that year goes at once.
        StrSql = StrSql & " WHERE 年度 = " & DA.年度
        Try
            Connection = New System.Data.OleDb.OleDbConnection(MDB.MDB_DBConection)
            ' Create a OleDbCommand to perform the query.
            cmd = New System.Data.OleDb.OleDbCommand(StrSql, Connection)
            cmd.CommandTimeout = 0

            ' Open the connection and execute the query.
            Connection.Open()
            cmd.CommandText = StrSql

            cmd.ExecuteNonQuery()
            Connection.Close()

            With cmd
                .Connection = Nothing
                .Transaction = Nothing
            End With

            ret = 0
            DA.ER_String = ""
        Catch e As Exception
            ' /*** ｴﾗｰ ***/
            DA.ER_String = e.Message
            ret = 1
        Finally
            If Connection IsNot Nothing Then Connection.Close()
        End Try
        Return ret
    End Function
    '
    '出納明細ファイル
    '
    Public Function 明細_GDEL(ByRef DA As LBasType.明細_F) As Integer
        Dim MDB As FormSrv.MDBDB_F
        Dim DB_NAME As String = "出納明細"
        Dim cmd As System.Data.OleDb.OleDbCommand
        Dim Connection As System.Data.OleDb.OleDbConnection
        Dim StrSql As String = ""
        Dim ret As Integer = 0

        '
        Call Access_JetSET(MDB)
        DA.ER_String = ""
        StrSql = "DELETE "
        StrSql = StrSql & " FROM " & DB_NAME
        StrSql = StrSql & " WHERE 年度 = " & DA.年度
        ' SELECT_NO picks the scope. With 0, the 登録番号 condition is added and one entry of the year
        ' is removed. With any other value, no condition is added and every 出納明細 row of the year
        ' is deleted. For example, 年度 = 5 and SELECT_NO = 1 leave just "DELETE  FROM 出納明細 WHERE 年度
        ' = 5".
        Select Case DA.SELECT_NO
            Case 0
                StrSql = StrSql & " AND 登録番号 =" & DA.登録番号
        End Select
        Try
            Connection = New System.Data.OleDb.OleDbConnection(MDB.MDB_DBConection)
            ' Create a OleDbCommand to perform the query.
            cmd = New System.Data.OleDb.OleDbCommand(StrSql, Connection)
            cmd.CommandTimeout = 0

            ' Open the connection and execute the query.
            Connection.Open()
            cmd.CommandText = StrSql

            cmd.ExecuteNonQuery()
            Connection.Close()

            With cmd
                .Connection = Nothing
                .Transaction = Nothing
            End With

            ret = 0
            ' Reached only after ExecuteNonQuery returned, so a 0 result here always comes with an
            ' empty ER_String.
            DA.ER_String = ""
        Catch e As Exception
            ' /*** ｴﾗｰ ***/
            DA.ER_String = e.Message
            ret = 1
        Finally
            If Connection IsNot Nothing Then Connection.Close()
        End Try
        Return ret
    End Function
    '
    '対象年度ファイル
    '
    Public Function 年度_GDEL(ByRef DA As LBasType.年度_F) As Integer
        Dim MDB As FormSrv.MDBDB_F
        Dim DB_NAME As String = "対象年度"
        Dim cmd As System.Data.OleDb.OleDbCommand
        Dim Connection As System.Data.OleDb.OleDbConnection
        Dim StrSql As String = ""
        Dim ret As Integer = 0
        '
        Call Access_JetSET(MDB)
        DA.ER_String = ""
        StrSql = "DELETE "
        StrSql = StrSql & " FROM " & DB_NAME
        ' The year is the only key, so all 対象年度 rows for that year are removed together.
        StrSql = StrSql & " WHERE 年度 = " & DA.年度
        Try
            Connection = New System.Data.OleDb.OleDbConnection(MDB.MDB_DBConection)
            ' Create a OleDbCommand to perform the query.
            cmd = New System.Data.OleDb.OleDbCommand(StrSql, Connection)
            cmd.CommandTimeout = 0

            ' Open the connection and execute the query.
            Connection.Open()
            cmd.CommandText = StrSql

            cmd.ExecuteNonQuery()
            Connection.Close()

            With cmd
                .Connection = Nothing
                .Transaction = Nothing
            End With

            ret = 0
            DA.ER_String = ""
        Catch e As Exception
            ' /*** ｴﾗｰ ***/
            DA.ER_String = e.Message
            ' As in every function here, the caller has to check for 1 and show or log ER_String,
            ' since the exception does not propagate.
            ret = 1
        Finally
            If Connection IsNot Nothing Then Connection.Close()
        End Try
        Return ret
    End Function
End Module
