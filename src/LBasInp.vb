' Reads records, totals and lookup lists from the Access database whose connection string
' FormSrv.Access_JetSET supplies, and copies the results into the caller's ByRef structures. Each
' single-record lookup may first check required keys, then builds a SQL string with the key values
' inlined, opens a fresh OleDb connection, reads only the first row and closes everything before
' returning. Most lookups return 0 when a row was read, 1 when a key was zero or nothing matched,
' and -1 when an exception was caught; exceptions whose message does not mention a missing file
' are also shown in a message box. The 和暦 methods convert between Gregorian dates and two-digit
' era years using the 開始西暦 and 終了西暦 columns of 和暦マスタ, and 件数_Chk caps the 出納明細 count.
Option Strict Off
Option Explicit On

Module LBasInp
    '               ############# 件数チェック ################
    Public Function 件数_Chk() As Integer
        ' Returns 0 unless the cap below is exceeded; it opens no connection itself and relies on
        ' LBasDB00.JichiD000_Max for the 出納明細 value.
        Dim BaseDA As LBasType.件数_F
        Dim UMAX As Long
        Dim FNC As String

        件数_Chk = 0

        ' When FormSrv.OGATA_KEY is 999 the whole check is skipped and the function returns 0,
        ' whatever the count.
        If (FormSrv.OGATA_KEY <> 999) Then
            FNC = "出納明細"
            UMAX = LBasDB00.JichiD000_Max(FNC)

            ' The test is strictly greater than 30, so a value of 30 passes and returns 0, while
            ' 31 shows the warning with that value and returns 1.
            If (UMAX > 30) Then
                MsgBox("登録件数 " & UMAX & vbLf & "試用登録件数(" & 30 & "をオーバーしました。", MsgBoxStyle.Exclamation, "メッセージ")
                件数_Chk = 1
                Exit Function
            End If
        End If

    End Function

    '               ############# 年度データを取得 ################
    Public Function 年度_Ginput(ByRef DA As LBasType.年度_F) As Integer
        ' 年度_Ginput fills DA from the first matching 対象年度 row and returns 0. It returns 1 when no
        ' row matches, leaving DA as it came in, and -1 when an exception is caught.
        Dim BaseDA As LBasType.年度_F
        Dim TBLNM As String
        Dim SQLSTR As String
        Dim MDBCN As FormSrv.MDBDB_F

        Dim Mycn As System.Data.OleDb.OleDbConnection
        Dim Mycm As System.Data.OleDb.OleDbCommand
        Dim Myrs As System.Data.OleDb.OleDbDataReader
        Dim retry As Integer
        Dim FNC As String

        Dim RET As Integer

        Dim i As Integer

        FNC = ""
        年度_Ginput = 0

        ' FormSrv.Access_JetSET prepares MDBCN, whose MDB_DBConection string opens the connection
        ' below; each method in this module that opens a connection calls it first.
        FormSrv.Access_JetSET(MDBCN)

        retry = 0

        Call LBasClear.年度_Clear(BaseDA)
        BaseDA = DA

        TBLNM = "対象年度"
        SQLSTR = "Select * FROM " & TBLNM
        ' SELECT_NO picks the filter: 0 matches on 年度, 1 on NOW_FLG, and any other value adds no
        ' WHERE clause, so the first row of the whole table is returned. Values are inlined
        ' unquoted, so both fields must be numeric; for example 年度 5 gives "Select * FROM 対象年度
        ' WHERE 年度 = 5".
        Select Case DA.SELECT_NO
            Case 0
                SQLSTR = SQLSTR & " WHERE 年度 = " & DA.年度
            Case 1
                SQLSTR = SQLSTR & " WHERE NOW_FLG = " & DA.NOW_FLG

        End Select

        Try
            Mycn = New System.Data.OleDb.OleDbConnection(MDBCN.MDB_DBConection)
            Mycm = New System.Data.OleDb.OleDbCommand(SQLSTR, Mycn)
            ' A CommandTimeout of 0 makes the command wait without limit instead of failing after
            ' the default timeout.
            Mycm.CommandTimeout = 0
            Mycn.Open()
            Myrs = Mycm.ExecuteReader()
            ' Only the first row is read. If several rows match, the rest are ignored, and no
            ' ORDER BY decides which one comes first.
            If (Myrs.Read() = True) Then
                retry = 0
                Call LBasCopy.年度_Copy(DA, Myrs)
            Else
                retry = 1
            End If
            Myrs.Close()
            Mycn.Close()
            ' Detaching the connection and transaction from the command after closing drops its
            ' references to them; the same block ends every query in this module.
            With Mycm
                .Connection = Nothing
                .Transaction = Nothing
            End With
            ' Clearing ER_String marks the query as finished without error; the text lives on
            ' MDBCN, not on DA.
            MDBCN.ER_String = ""
        Catch ex As Exception
            retry = -1
            MDBCN.ER_String = ex.Message()
            ' InStr returns 0 when the text is absent, and with Option Strict Off comparing to
            ' False treats False as 0, so each test is true when the message contains the text.
            ' Errors about a file that cannot be found stay silent and show only in the -1 result;
            ' all others also raise a message box naming the table.
            If (InStr(MDBCN.ER_String, "見つかりません") <> False Or InStr(MDBCN.ER_String, "Could not find file") <> False) Then
            Else
                MessageBox.Show(MDBCN.ER_String & vbLf & " テーブル '" & TBLNM & " エラー", "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End If
            ' Myrs and Mycn are still Nothing if the exception came before they were assigned, so
            ' each is closed only when set.
            If (Not Myrs Is Nothing) Then Myrs.Close()
            If (Not Mycn Is Nothing) Then Mycn.Close()
        End Try

        年度_Ginput = retry

    End Function

    '               ############# 年度日付データを取得 ################
    Public Function 年度日付_Ginput(ByRef DA As LBasType.年度日付_F) As Integer
        ' 年度日付_Ginput follows the same steps as 年度_Ginput on the 年度日付 table, always filtering on
        ' DA.年度 with no key check, so a 年度 of 0 is queried as it is.
        Dim BaseDA As LBasType.年度日付_F
        Dim TBLNM As String
        Dim SQLSTR As String
        Dim MDBCN As FormSrv.MDBDB_F

        Dim Mycn As System.Data.OleDb.OleDbConnection
        Dim Mycm As System.Data.OleDb.OleDbCommand
        Dim Myrs As System.Data.OleDb.OleDbDataReader
        Dim retry As Integer
        Dim FNC As String

        Dim RET As Integer

        Dim i As Integer

        FNC = ""
        年度日付_Ginput = 0

        FormSrv.Access_JetSET(MDBCN)

        retry = 0

        Call LBasClear.年度日付_Clear(BaseDA)
        BaseDA = DA

        TBLNM = "年度日付"
        SQLSTR = "Select * FROM " & TBLNM
        SQLSTR = SQLSTR & " WHERE 年度 = " & DA.年度

        Try
            Mycn = New System.Data.OleDb.OleDbConnection(MDBCN.MDB_DBConection)
            Mycm = New System.Data.OleDb.OleDbCommand(SQLSTR, Mycn)
            Mycm.CommandTimeout = 0
            Mycn.Open()
            Myrs = Mycm.ExecuteReader()
            If (Myrs.Read() = True) Then
                retry = 0
                Call LBasCopy.年度日付_Copy(DA, Myrs)
            Else
                retry = 1
            End If
            Myrs.Close()
            Mycn.Close()
            With Mycm
                .Connection = Nothing
                .Transaction = Nothing
            End With
            MDBCN.ER_String = ""
        Catch ex As Exception
            retry = -1
            MDBCN.ER_String = ex.Message()
            If (InStr(MDBCN.ER_String, "見つかりません") <> False Or InStr(MDBCN.ER_String, "Could not find file") <> False) Then
            Else
                MessageBox.Show(MDBCN.ER_String & vbLf & " テーブル '" & TBLNM & " エラー", "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End If
            If (Not Myrs Is Nothing) Then Myrs.Close()
            If (Not Mycn Is Nothing) Then Mycn.Close()
        End Try

        年度日付_Ginput = retry

    End Function

    '               ############# 費目マスタデータ取得 ################
    Public Function 費目_Ginput(ByRef DA As LBasType.費目_F) As Integer
        ' 費目_Ginput reads one 費目マスタ row into DA. It first checks the keys that DA.Select_no
        ' requires and returns 1 without touching the database if one is zero; otherwise it
        ' returns 0 on a hit, 1 on no match and -1 on an exception.
        Dim BaseDA As LBasType.費目_F
        Dim TBLNM As String
        Dim SQLSTR As String
        Dim MDBCN As FormSrv.MDBDB_F

        Dim Mycn As System.Data.OleDb.OleDbConnection
        Dim Mycm As System.Data.OleDb.OleDbCommand
        Dim Myrs As System.Data.OleDb.OleDbDataReader
        Dim retry As Integer
        Dim FNC As String

        Dim RET As Integer

        Dim i As Integer
        Dim ALLflg As Integer

        FNC = ""

        ALLflg = 1
        FormSrv.Access_JetSET(MDBCN)

        retry = 0

        ' With Select_no 0, 年度, 款 and 項 must all be nonzero; with 1, 年度 and 前年繰越費目 must be. Checks
        ' run in that order and stop at the first zero, and any other Select_no value skips them.
        Select Case DA.Select_no

            Case 0
                For i = 0 To 2
                    Select Case i
                        Case 0
                            If (DA.年度 = 0) Then
                                retry = 1
                            End If
                        Case 1
                            If (DA.款 = 0) Then
                                retry = 1
                            End If
                        Case 2
                            If (DA.項 = 0) Then
                                retry = 1
                            End If
                    End Select
                    If (retry <> 0) Then
                        Exit For
                    End If
                Next
            Case 1
                For i = 0 To 1
                    Select Case i
                        Case 0
                            If (DA.年度 = 0) Then
                                retry = 1
                            End If
                        Case 1
                            If (DA.前年繰越費目 = 0) Then
                                retry = 1
                            End If
                    End Select
                    If (retry <> 0) Then
                        Exit For
                    End If
                Next
        End Select

        If (retry <> 0) Then
            費目_Ginput = retry
            Exit Function
        End If

        Call LBasClear.費目_Clear(BaseDA)
        BaseDA = DA

        TBLNM = "費目マスタ"
        SQLSTR = "Select * FROM " & TBLNM
        ' 年度 and 入出 always filter; 入出 is never checked, so 0 is accepted for it.
        SQLSTR = SQLSTR & " WHERE 年度 = " & DA.年度
        SQLSTR = SQLSTR & " AND 入出 =" & DA.入出
        ' Select_no 0 narrows to the 款 and 項 pair and 1 to the 前年繰越費目 flag; for other values only
        ' 年度 and 入出 filter and the first of possibly many rows is taken. For example Select_no 1
        ' with 年度 5, 入出 0 and 前年繰越費目 1 builds "... WHERE 年度 = 5 AND 入出 =0 AND 前年繰越費目 =1".
        Select Case DA.Select_no

            Case 0
                SQLSTR = SQLSTR & " AND 款 =" & DA.款
                SQLSTR = SQLSTR & " AND 項 =" & DA.項
            Case 1
                SQLSTR = SQLSTR & " AND 前年繰越費目 =" & DA.前年繰越費目
        End Select


        Try
            Mycn = New System.Data.OleDb.OleDbConnection(MDBCN.MDB_DBConection)
            Mycm = New System.Data.OleDb.OleDbCommand(SQLSTR, Mycn)
            Mycm.CommandTimeout = 0
            Mycn.Open()
            Myrs = Mycm.ExecuteReader()
            If (Myrs.Read() = True) Then
                retry = 0
                Call LBasCopy.費目_Copy(DA, Myrs)
            Else
                retry = 1
            End If
            Myrs.Close()
            Mycn.Close()
            With Mycm
                .Connection = Nothing
                .Transaction = Nothing
            End With
            MDBCN.ER_String = ""
        Catch ex As Exception
            retry = -1
            MDBCN.ER_String = ex.Message()
            If (InStr(MDBCN.ER_String, "見つかりません") <> False Or InStr(MDBCN.ER_String, "Could not find file") <> False) Then
            Else
                MessageBox.Show(MDBCN.ER_String & vbLf & " テーブル '" & TBLNM & " エラー", "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End If
            If (Not Myrs Is Nothing) Then Myrs.Close()
            If (Not Mycn Is Nothing) Then Mycn.Close()
        End Try

        費目_Ginput = retry

    End Function

    '               ############# 款費目名求める ################
    Public Function 款費目_Ginput(ByRef DA As LBasType.費目_F) As Integer
        ' 款費目_Ginput looks up the 款費目名 for one 年度, 入出 and 款 combination and stores it in DA.款費目名.
        ' It returns 1 when 年度 or 款 is zero or no row matches, -1 on an exception and 0 otherwise.
        Dim BaseDA As LBasType.費目_F
        Dim TBLNM As String
        Dim SQLSTR As String
        Dim MDBCN As FormSrv.MDBDB_F

        Dim Mycn As System.Data.OleDb.OleDbConnection
        Dim Mycm As System.Data.OleDb.OleDbCommand
        Dim Myrs As System.Data.OleDb.OleDbDataReader
        Dim retry As Integer
        Dim FNC As String

        Dim RET As Integer

        Dim i As Integer
        Dim ALLflg As Integer

        FNC = ""

        ALLflg = 1

        FormSrv.Access_JetSET(MDBCN)

        retry = 0 '   成功

        If (DA.H_LEVEL = 1) Then
            ALLflg = 1
        End If
        '款名一覧取得
        For i = 0 To 2
            ' Only cases 0 and 1 test anything, so 年度 and 款 are the required keys; the pass with i
            ' = 2 matches no case and leaves retry unchanged.
            Select Case i
                Case 0
                    If (DA.年度 = 0) Then
                        retry = 1
                    End If
                Case 1
                    If (DA.款 = 0) Then
                        retry = 1
                    End If
            End Select

            If (retry <> 0) Then
                Exit For
            End If

        Next i

        If (retry <> 0) Then
            款費目_Ginput = retry
            Exit Function
        End If

        Call LBasClear.費目_Clear(BaseDA)
        BaseDA = DA

        TBLNM = "費目マスタ"
        ' DISTINCT collapses rows that share one 款費目名, and the alias 費目名 is the column read below;
        ' if the 款 carries several different names, only the first returned is used.
        SQLSTR = "Select DISTINCT "

        SQLSTR = SQLSTR & " 款費目名 AS 費目名"

        SQLSTR = SQLSTR & " FROM " & TBLNM
        SQLSTR = SQLSTR & " WHERE 年度 = " & DA.年度
        SQLSTR = SQLSTR & " AND 入出 =" & DA.入出
        SQLSTR = SQLSTR & " AND 款 =" & DA.款

        Try
            Mycn = New System.Data.OleDb.OleDbConnection(MDBCN.MDB_DBConection)
            Mycm = New System.Data.OleDb.OleDbCommand(SQLSTR, Mycn)
            Mycm.CommandTimeout = 0
            Mycn.Open()
            Myrs = Mycm.ExecuteReader()
            If (Myrs.Read() = True) Then
                retry = 0
                ' A NULL name still counts as found: the function returns 0 but DA.款費目名 keeps
                ' whatever it held on entry.
                If (IsDBNull(Myrs.Item("費目名")) = False) Then
                    DA.款費目名 = Myrs.Item("費目名")
                End If
            Else
                retry = 1 '   無し
            End If
            Myrs.Close()
            Mycn.Close()
            With Mycm
                .Connection = Nothing
                .Transaction = Nothing
            End With
            MDBCN.ER_String = ""
        Catch ex As Exception
            retry = -1
            MDBCN.ER_String = ex.Message()
            If (InStr(MDBCN.ER_String, "見つかりません") <> False Or InStr(MDBCN.ER_String, "Could not find file") <> False) Then
            Else
                MessageBox.Show(MDBCN.ER_String & vbLf & " テーブル '" & TBLNM & " エラー", "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End If
            If (Not Myrs Is Nothing) Then Myrs.Close()
            If (Not Mycn Is Nothing) Then Mycn.Close()
        End Try
        ' On success H_LEVEL is set back to the value DA had on entry, which BaseDA has held since
        ' the snapshot above.
        If (retry = 0 And DA.H_LEVEL <> BaseDA.H_LEVEL) Then
            DA.H_LEVEL = BaseDA.H_LEVEL
        End If
        款費目_Ginput = retry

    End Function


    '               ############# 年度予算額取得 ################
    Public Function 年度予算額_Ginput(ByRef DA As LBasType.費目_F) As Integer
        ' 年度予算額_Ginput stores the total 予算額 of all 費目マスタ rows for DA.年度 and DA.入出 in DA.予算額. Only
        ' 年度 is required; a zero 年度 returns 1 without a query.
        Dim BaseDA As LBasType.費目_F
        Dim TBLNM As String
        Dim SQLSTR As String
        Dim MDBCN As FormSrv.MDBDB_F

        Dim Mycn As System.Data.OleDb.OleDbConnection
        Dim Mycm As System.Data.OleDb.OleDbCommand
        Dim Myrs As System.Data.OleDb.OleDbDataReader
        Dim retry As Integer
        Dim FNC As String

        Dim RET As Integer

        Dim i As Integer

        FNC = ""

        FormSrv.Access_JetSET(MDBCN)

        retry = 0 '成功

        ' The single-pass loop keeps the same check-and-exit shape as the methods with several
        ' keys; adding a case here adds another required field.
        For i = 0 To 0
            Select Case i
                Case 0
                    If (DA.年度 = 0) Then
                        retry = 1
                    End If
            End Select
            If (retry <> 0) Then
                Exit For
            End If
        Next i

        If (retry <> 0) Then
            年度予算額_Ginput = retry
            Exit Function
        End If

        TBLNM = "費目マスタ"

        SQLSTR = "Select "

        SQLSTR = SQLSTR & " SUM(予算額) AS 予算"

        SQLSTR = SQLSTR & " FROM " & TBLNM
        SQLSTR = SQLSTR & " WHERE 年度 = " & DA.年度
        SQLSTR = SQLSTR & " AND 入出 =" & DA.入出


        Try
            Mycn = New System.Data.OleDb.OleDbConnection(MDBCN.MDB_DBConection)
            Mycm = New System.Data.OleDb.OleDbCommand(SQLSTR, Mycn)
            Mycm.CommandTimeout = 0
            Mycn.Open()
            Myrs = Mycm.ExecuteReader()
            ' A SUM without GROUP BY yields one row even when nothing matches, so Read succeeds;
            ' the total is then NULL, DA.予算額 keeps its previous value and the result is still 0.
            If (Myrs.Read() = True) Then
                retry = 0
                If (IsDBNull(Myrs.Item("予算")) = False) Then
                    DA.予算額 = Myrs.Item("予算")
                End If
            Else
                retry = 1
            End If
            Myrs.Close()
            Mycn.Close()
            With Mycm
                .Connection = Nothing
                .Transaction = Nothing
            End With
            MDBCN.ER_String = ""
        Catch ex As Exception
            retry = -1
            MDBCN.ER_String = ex.Message()
            If (InStr(MDBCN.ER_String, "見つかりません") <> False Or InStr(MDBCN.ER_String, "Could not find file") <> False) Then
            Else
                MessageBox.Show(MDBCN.ER_String & vbLf & " テーブル '" & TBLNM & " エラー", "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End If
            If (Not Myrs Is Nothing) Then Myrs.Close()
            If (Not Mycn Is Nothing) Then Mycn.Close()
        End Try

        年度予算額_Ginput = retry

    End Function


    '               ############# 年度費目金額取得 ################
    Public Function 年度金額_Ginput(ByRef DA As LBasType.費目_F) As Integer
        ' 年度金額_Ginput runs three SUM(決算額) queries for DA.年度 and stores them in DA.費目収入金額,
        ' DA.費目支出金額 and DA.費目前年繰越額. It returns 1 if 年度 is zero, otherwise the code of the last
        ' query run, stopping at the first query that does not return 0.
        Dim BaseDA As LBasType.費目_F
        Dim TBLNM As String
        Dim SQLSTR As String
        Dim MDBCN As FormSrv.MDBDB_F

        Dim Mycn As System.Data.OleDb.OleDbConnection
        Dim Mycm As System.Data.OleDb.OleDbCommand
        Dim Myrs As System.Data.OleDb.OleDbDataReader
        Dim retry As Integer
        Dim FNC As String

        Dim RET As Integer

        Dim i As Integer

        FNC = ""

        FormSrv.Access_JetSET(MDBCN)

        retry = 0

        For i = 0 To 0
            Select Case i
                Case 0
                    If (DA.年度 = 0) Then
                        retry = 1
                    End If
            End Select
            If (retry <> 0) Then
                Exit For
            End If
        Next i

        If (retry <> 0) Then
            年度金額_Ginput = retry
            Exit Function
        End If


        For i = 0 To 2

            ' DA.入出 is overwritten with the loop index and not restored, so after a full run the
            ' caller's DA.入出 is 2.
            DA.入出 = i

            TBLNM = "費目マスタ"

            SQLSTR = "Select "

            SQLSTR = SQLSTR & " SUM(決算額) AS 決算"

            SQLSTR = SQLSTR & " FROM " & TBLNM
            SQLSTR = SQLSTR & " WHERE 年度 = " & DA.年度

            ' Passes 0 and 1 sum the rows with 前年繰越費目 = 0 for 入出 0 and 1; pass 2 sums the rows
            ' with 前年繰越費目 = 1 and 入出 0. For 年度 5, pass 2 builds "... WHERE 年度 = 5 AND 入出 =0 AND
            ' 前年繰越費目 =1".
            Select Case i

                Case 0, 1
                    SQLSTR = SQLSTR & " AND 入出 =" & DA.入出
                    SQLSTR = SQLSTR & " AND 前年繰越費目 =" & 0
                Case 2
                    SQLSTR = SQLSTR & " AND 入出 =" & 0
                    SQLSTR = SQLSTR & " AND 前年繰越費目 =" & 1
            End Select


            Try
                Mycn = New System.Data.OleDb.OleDbConnection(MDBCN.MDB_DBConection)
                Mycm = New System.Data.OleDb.OleDbCommand(SQLSTR, Mycn)
                Mycm.CommandTimeout = 0
                Mycn.Open()
                Myrs = Mycm.ExecuteReader()
                If (Myrs.Read() = True) Then
                    retry = 0
                    ' The switch uses DA.入出, which equals i, to choose the target field. A pass
                    ' with no matching rows still reads one row with a NULL total, so that field
                    ' keeps its previous value.
                    Select Case DA.入出
                        Case 0
                            If (IsDBNull(Myrs.Item("決算")) = False) Then
                                DA.費目収入金額 = Myrs.Item("決算")
                            End If
                        Case 1
                            If (IsDBNull(Myrs.Item("決算")) = False) Then
                                DA.費目支出金額 = Myrs.Item("決算")
                            End If
                        Case 2
                            If (IsDBNull(Myrs.Item("決算")) = False) Then
                                DA.費目前年繰越額 = Myrs.Item("決算")
                            End If
                    End Select
                Else
                    retry = 1
                End If
                Myrs.Close()
                Mycn.Close()
                With Mycm
                    .Connection = Nothing
                    .Transaction = Nothing
                End With
                MDBCN.ER_String = ""
            Catch ex As Exception
                retry = -1
                MDBCN.ER_String = ex.Message()
                If (InStr(MDBCN.ER_String, "見つかりません") <> False Or InStr(MDBCN.ER_String, "Could not find file") <> False) Then
                Else
                    MessageBox.Show(MDBCN.ER_String & vbLf & " テーブル '" & TBLNM & " エラー", "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
                End If
                If (Not Myrs Is Nothing) Then Myrs.Close()
                If (Not Mycn Is Nothing) Then Mycn.Close()
            End Try

            ' Because of this exit, an exception in pass 1 leaves 費目収入金額 from pass 0 already
            ' updated while the later fields stay untouched, and the result is -1.
            If (retry <> 0) Then
                Exit For
            End If
        Next i

        年度金額_Ginput = retry

    End Function

    '               ############# 款金額取得 ################
    Public Function 款金額_Ginput(ByRef DA As LBasType.費目_F) As Integer
        ' 款金額_Ginput totals 予算額 and 決算額 over the 費目マスタ rows for DA.年度, DA.入出 and DA.款 into DA.款予算額
        ' and DA.款決算額; 年度 and 款 must be nonzero or it returns 1 without a query.
        Dim BaseDA As LBasType.費目_F
        Dim TBLNM As String
        Dim SQLSTR As String
        Dim MDBCN As FormSrv.MDBDB_F

        Dim Mycn As System.Data.OleDb.OleDbConnection
        Dim Mycm As System.Data.OleDb.OleDbCommand
        Dim Myrs As System.Data.OleDb.OleDbDataReader
        Dim retry As Integer
        Dim FNC As String

        Dim RET As Integer

        Dim i As Integer
        Dim ALLflg As Integer

        FNC = ""

        ALLflg = 1

        FormSrv.Access_JetSET(MDBCN)

        retry = 0 '   成功

        For i = 0 To 1
            Select Case i
                Case 0
                    If (DA.年度 = 0) Then
                        retry = 1
                    End If
                Case 1
                    If (DA.款 = 0) Then
                        retry = 1
                    End If
            End Select

            If (retry <> 0) Then
                Exit For
            End If

        Next i

        If (retry <> 0) Then
            款金額_Ginput = retry
            Exit Function
        End If

        TBLNM = "費目マスタ"
        SQLSTR = "Select "

        SQLSTR = SQLSTR & " SUM(予算額) AS 予算"
        SQLSTR = SQLSTR & ",SUM(決算額) AS 決算"

        SQLSTR = SQLSTR & " FROM " & TBLNM
        SQLSTR = SQLSTR & " WHERE 年度 = " & DA.年度
        SQLSTR = SQLSTR & " AND 入出 =" & DA.入出

        SQLSTR = SQLSTR & " AND 款 =" & DA.款

        Try
            Mycn = New System.Data.OleDb.OleDbConnection(MDBCN.MDB_DBConection)
            Mycm = New System.Data.OleDb.OleDbCommand(SQLSTR, Mycn)
            Mycm.CommandTimeout = 0
            Mycn.Open()
            Myrs = Mycm.ExecuteReader()
            If (Myrs.Read() = True) Then
                retry = 0
                If (IsDBNull(Myrs.Item("予算")) = False) Then
                    DA.款予算額 = Myrs.Item("予算")
                End If
                If (IsDBNull(Myrs.Item("決算")) = False) Then
                    DA.款決算額 = Myrs.Item("決算")
                End If
                ' When the caller's DA.前年繰越費目 is nonzero, the settled total is replaced by the
                ' budget total; for example a budget sum of 120000 and a settled sum of 80000
                ' leave 款決算額 at 120000. The query itself does not filter on 前年繰越費目.
                If (DA.前年繰越費目 <> 0) Then
                    DA.款決算額 = DA.款予算額
                End If
            Else
                retry = 1 '   無し
            End If
            Myrs.Close()
            Mycn.Close()
            With Mycm
                .Connection = Nothing
                .Transaction = Nothing
            End With
            MDBCN.ER_String = ""
        Catch ex As Exception
            retry = -1
            MDBCN.ER_String = ex.Message()
            If (InStr(MDBCN.ER_String, "見つかりません") <> False Or InStr(MDBCN.ER_String, "Could not find file") <> False) Then
            Else
                MessageBox.Show(MDBCN.ER_String & vbLf & " テーブル '" & TBLNM & " エラー", "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End If
            If (Not Myrs Is Nothing) Then Myrs.Close()
            If (Not Mycn Is Nothing) Then Mycn.Close()
        End Try

        款金額_Ginput = retry

    End Function

    '               ############# 繰越データ取得 ################
    Public Function 繰越_Ginput(ByRef DA As LBasType.繰越_F) As Integer
        ' 繰越_Ginput reads the 繰越情報 row for DA.年度 into DA through LBasCopy.繰越_Copy; a zero 年度
        ' returns 1 before any connection is opened.
        Dim BaseDA As LBasType.繰越_F
        Dim TBLNM As String
        Dim SQLSTR As String
        Dim MDBCN As FormSrv.MDBDB_F

        Dim Mycn As System.Data.OleDb.OleDbConnection
        Dim Mycm As System.Data.OleDb.OleDbCommand
        Dim Myrs As System.Data.OleDb.OleDbDataReader
        Dim retry As Integer
        Dim FNC As String

        Dim RET As Integer

        Dim i As Integer

        FNC = ""


        FormSrv.Access_JetSET(MDBCN)

        retry = 0

        For i = 0 To 0
            Select Case i
                Case 0
                    If (DA.年度 = 0) Then
                        retry = 1
                    End If
            End Select
            If (retry <> 0) Then
                Exit For
            End If
        Next i

        If (retry <> 0) Then
            繰越_Ginput = retry
            Exit Function
        End If


        Call LBasClear.繰越_Clear(BaseDA)
        BaseDA = DA

        TBLNM = "繰越情報"
        SQLSTR = "Select * FROM " & TBLNM
        SQLSTR = SQLSTR & " WHERE 年度 = " & DA.年度
        Try
            Mycn = New System.Data.OleDb.OleDbConnection(MDBCN.MDB_DBConection)
            Mycm = New System.Data.OleDb.OleDbCommand(SQLSTR, Mycn)
            Mycm.CommandTimeout = 0
            Mycn.Open()
            Myrs = Mycm.ExecuteReader()
            If (Myrs.Read() = True) Then
                retry = 0
                Call LBasCopy.繰越_Copy(DA, Myrs)
            Else
                retry = 1
            End If
            Myrs.Close()
            Mycn.Close()
            With Mycm
                .Connection = Nothing
                .Transaction = Nothing
            End With
            MDBCN.ER_String = ""
        Catch ex As Exception
            retry = -1
            MDBCN.ER_String = ex.Message()
            If (InStr(MDBCN.ER_String, "見つかりません") <> False Or InStr(MDBCN.ER_String, "Could not find file") <> False) Then
            Else
                MessageBox.Show(MDBCN.ER_String & vbLf & " テーブル '" & TBLNM & " エラー", "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End If
            If (Not Myrs Is Nothing) Then Myrs.Close()
            If (Not Mycn Is Nothing) Then Mycn.Close()
        End Try

        繰越_Ginput = retry

    End Function

    '               ############# 担当データ取得 ################
    Public Function 担当_Ginput(ByRef DA As LBasType.担当_F) As Integer
        ' 担当_Ginput reads the 担当者マスタ row that matches both DA.年度 and DA.担当NO; a zero in either key
        ' returns 1 without a query, with 年度 checked first.
        Dim BaseDA As LBasType.担当_F
        Dim TBLNM As String
        Dim SQLSTR As String
        Dim MDBCN As FormSrv.MDBDB_F

        Dim Mycn As System.Data.OleDb.OleDbConnection
        Dim Mycm As System.Data.OleDb.OleDbCommand
        Dim Myrs As System.Data.OleDb.OleDbDataReader
        Dim retry As Integer
        Dim FNC As String

        Dim RET As Integer

        Dim i As Integer

        FNC = ""
        FormSrv.Access_JetSET(MDBCN)

        retry = 0

        For i = 0 To 1
            Select Case i
                Case 0
                    If (DA.年度 = 0) Then
                        retry = 1
                    End If
                Case 1
                    If (DA.担当NO = 0) Then
                        retry = 1
                    End If
            End Select
            If (retry <> 0) Then
                Exit For
            End If
        Next i

        If (retry <> 0) Then
            担当_Ginput = retry
            Exit Function
        End If

        Call LBasClear.担当_Clear(BaseDA)
        BaseDA = DA

        TBLNM = "担当者マスタ"
        SQLSTR = "Select * FROM " & TBLNM
        SQLSTR = SQLSTR & " WHERE 年度 = " & DA.年度
        SQLSTR = SQLSTR & " AND 担当NO =" & DA.担当NO

        Try
            Mycn = New System.Data.OleDb.OleDbConnection(MDBCN.MDB_DBConection)
            Mycm = New System.Data.OleDb.OleDbCommand(SQLSTR, Mycn)
            Mycm.CommandTimeout = 0
            Mycn.Open()
            Myrs = Mycm.ExecuteReader()
            If (Myrs.Read() = True) Then
                retry = 0
                Call LBasCopy.担当_Copy(DA, Myrs)
            Else
                retry = 1
            End If
            Myrs.Close()
            Mycn.Close()
            With Mycm
                .Connection = Nothing
                .Transaction = Nothing
            End With
            MDBCN.ER_String = ""
        Catch ex As Exception
            retry = -1
            MDBCN.ER_String = ex.Message()
            If (InStr(MDBCN.ER_String, "見つかりません") <> False Or InStr(MDBCN.ER_String, "Could not find file") <> False) Then
            Else
                MessageBox.Show(MDBCN.ER_String & vbLf & " テーブル '" & TBLNM & " エラー", "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End If
            If (Not Myrs Is Nothing) Then Myrs.Close()
            If (Not Mycn Is Nothing) Then Mycn.Close()
        End Try

        担当_Ginput = retry

    End Function

    '               ############# 名称データ取得 ################
    Public Function 名称_Ginput(ByRef DA As LBasType.名称_F) As Integer
        ' 名称_Ginput reads the 自治会名称 row for DA.登録番号. Unlike the other lookups it has no failing
        ' key check: a 登録番号 of 0 is treated as 1.
        Dim BaseDA As LBasType.名称_F
        Dim TBLNM As String
        Dim SQLSTR As String
        Dim MDBCN As FormSrv.MDBDB_F

        Dim Mycn As System.Data.OleDb.OleDbConnection
        Dim Mycm As System.Data.OleDb.OleDbCommand
        Dim Myrs As System.Data.OleDb.OleDbDataReader
        Dim retry As Integer
        Dim FNC As String

        Dim RET As Integer
        Dim i As Integer

        FNC = ""
        FormSrv.Access_JetSET(MDBCN)

        retry = 1

        ' The substitution is written into the caller's DA through ByRef, so after the call
        ' DA.登録番号 is 1 even when no row is found.
        If (DA.登録番号 = 0) Then
            DA.登録番号 = 1
        End If

        Call LBasClear.名称_Clear(BaseDA)
        BaseDA = DA

        TBLNM = "自治会名称"
        SQLSTR = "Select * FROM " & TBLNM
        SQLSTR = SQLSTR & " WHERE 登録番号 = " & DA.登録番号

        Try
            Mycn = New System.Data.OleDb.OleDbConnection(MDBCN.MDB_DBConection)
            Mycm = New System.Data.OleDb.OleDbCommand(SQLSTR, Mycn)
            Mycm.CommandTimeout = 0
            Mycn.Open()
            Myrs = Mycm.ExecuteReader()
            If (Myrs.Read() = True) Then
                retry = 0
                Call LBasCopy.名称_Copy(DA, Myrs)
            Else
                retry = 1
            End If
            Myrs.Close()
            Mycn.Close()
            With Mycm
                .Connection = Nothing
                .Transaction = Nothing
            End With
            MDBCN.ER_String = ""
        Catch ex As Exception
            retry = -1
            MDBCN.ER_String = ex.Message()
            If (InStr(MDBCN.ER_String, "見つかりません") <> False Or InStr(MDBCN.ER_String, "Could not find file") <> False) Then
            Else
                MessageBox.Show(MDBCN.ER_String & vbLf & " テーブル '" & TBLNM & " エラー", "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End If
            If (Not Myrs Is Nothing) Then Myrs.Close()
            If (Not Mycn Is Nothing) Then Mycn.Close()
        End Try

        名称_Ginput = retry

    End Function

    '               ############# 行数データ取得 ################
    Public Function 行数_Ginput(ByRef DA As LBasType.行数_F) As Integer
        ' 行数_Ginput reads the 頁行数 row for DA.登録番号 and returns 1 without a query when 登録番号 is 0,
        ' where 名称_Ginput would default it to 1.
        Dim BaseDA As LBasType.行数_F
        Dim TBLNM As String
        Dim SQLSTR As String
        Dim MDBCN As FormSrv.MDBDB_F

        Dim Mycn As System.Data.OleDb.OleDbConnection
        Dim Mycm As System.Data.OleDb.OleDbCommand
        Dim Myrs As System.Data.OleDb.OleDbDataReader
        Dim retry As Integer
        Dim FNC As String

        Dim RET As Integer
        Dim i As Integer

        FNC = ""
        FormSrv.Access_JetSET(MDBCN)

        retry = 0

        If (DA.登録番号 = 0) Then
            retry = 1
        End If
        If (retry <> 0) Then
            行数_Ginput = retry
            Exit Function
        End If


        Call LBasClear.行数_Clear(BaseDA)
        BaseDA = DA

        TBLNM = "頁行数"
        SQLSTR = "Select * FROM " & TBLNM
        SQLSTR = SQLSTR & " WHERE 登録番号 = " & DA.登録番号

        Try
            Mycn = New System.Data.OleDb.OleDbConnection(MDBCN.MDB_DBConection)
            Mycm = New System.Data.OleDb.OleDbCommand(SQLSTR, Mycn)
            Mycm.CommandTimeout = 0
            Mycn.Open()
            Myrs = Mycm.ExecuteReader()
            If (Myrs.Read() = True) Then
                retry = 0
                Call LBasCopy.行数_Copy(DA, Myrs)
            Else
                retry = 1
            End If
            Myrs.Close()
            Mycn.Close()
            With Mycm
                .Connection = Nothing
                .Transaction = Nothing
            End With
            MDBCN.ER_String = ""
        Catch ex As Exception
            retry = -1
            MDBCN.ER_String = ex.Message()
            If (InStr(MDBCN.ER_String, "見つかりません") <> False Or InStr(MDBCN.ER_String, "Could not find file") <> False) Then
            Else
                MessageBox.Show(MDBCN.ER_String & vbLf & " テーブル '" & TBLNM & " エラー", "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End If
            If (Not Myrs Is Nothing) Then Myrs.Close()
            If (Not Mycn Is Nothing) Then Mycn.Close()
        End Try

        行数_Ginput = retry

    End Function
    '               ############# 明細年度データを取得 ################
    Public Function 明細_Ginput(ByRef DA As LBasType.明細_F) As Integer
        ' 明細_Ginput reads the 出納明細 row matching DA.年度 and DA.登録番号 with no key checks, so zero
        ' values are queried as they are.
        Dim BaseDA As LBasType.明細_F
        Dim TBLNM As String
        Dim SQLSTR As String
        Dim MDBCN As FormSrv.MDBDB_F

        Dim Mycn As System.Data.OleDb.OleDbConnection
        Dim Mycm As System.Data.OleDb.OleDbCommand
        Dim Myrs As System.Data.OleDb.OleDbDataReader
        Dim retry As Integer
        Dim FNC As String

        Dim RET As Integer

        Dim i As Integer

        FNC = ""

        i = 0

        FormSrv.Access_JetSET(MDBCN)

        ' retry starts at 1 and there is no Else branch below, so a query that reads no row leaves
        ' the result at 1, the same not-found code the other lookups use.
        retry = 1

        Call LBasClear.明細_Clear(BaseDA)
        BaseDA = DA

        TBLNM = "出納明細"

        SQLSTR = "Select * FROM " & TBLNM

        SQLSTR = SQLSTR & " WHERE 年度 = " & DA.年度
        SQLSTR = SQLSTR & " AND 登録番号 =" & DA.登録番号


        Try
            Mycn = New System.Data.OleDb.OleDbConnection(MDBCN.MDB_DBConection)
            Mycm = New System.Data.OleDb.OleDbCommand(SQLSTR, Mycn)
            Mycm.CommandTimeout = 0
            Mycn.Open()
            Myrs = Mycm.ExecuteReader()
            If (Myrs.Read() = True) Then
                retry = 0
                Call LBasCopy.明細_Copy(DA, Myrs)
            End If
            Myrs.Close()
            Mycn.Close()
            With Mycm
                .Connection = Nothing
                .Transaction = Nothing
            End With
            MDBCN.ER_String = ""
        Catch ex As Exception
            retry = -1
            MDBCN.ER_String = ex.Message()
            If (InStr(MDBCN.ER_String, "見つかりません") <> False Or InStr(MDBCN.ER_String, "Could not find file") <> False) Then
            Else
                MessageBox.Show(MDBCN.ER_String & vbLf & " テーブル '" & TBLNM & " エラー", "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End If
            If (Not Myrs Is Nothing) Then Myrs.Close()
            If (Not Mycn Is Nothing) Then Mycn.Close()
        End Try

        明細_Ginput = retry

    End Function

    '               ############# DBDB BACKUP データ取得 ################
    Public Function DBBackUP_Ginput(ByRef DA As LBasType.DBBackUP_F) As Integer
        ' DBBackUP_Ginput reads the BackUPFolder row for DA.登録番号 into DA. It has no key check, and
        ' the filter value comes from BaseDA, which holds the incoming DA at that point.
        Dim BaseDA As LBasType.DBBackUP_F
        Dim TBLNM As String
        Dim SQLSTR As String
        Dim MDBCN As FormSrv.MDBDB_F

        Dim Mycn As System.Data.OleDb.OleDbConnection
        Dim Mycm As System.Data.OleDb.OleDbCommand
        Dim Myrs As System.Data.OleDb.OleDbDataReader
        Dim i As Integer

        Dim retry As Integer
        Dim FNC As String

        FNC = ""
        retry = 0
        i = 0
        FormSrv.Access_JetSET(MDBCN)
        BaseDA = DA
        TBLNM = "BackUPFolder"
        SQLSTR = "Select * FROM " & TBLNM

        SQLSTR = SQLSTR & " WHERE 登録番号 =" & BaseDA.登録番号

        Try
            Mycn = New System.Data.OleDb.OleDbConnection(MDBCN.MDB_DBConection)
            Mycm = New System.Data.OleDb.OleDbCommand(SQLSTR, Mycn)
            Mycm.CommandTimeout = 0
            Mycn.Open()
            Myrs = Mycm.ExecuteReader()
            If (Myrs.Read() = True) Then
                retry = 0
                Call LBasCopy.DBBackUP_Copy(DA, Myrs)
            Else
                retry = 1
            End If
            Myrs.Close()
            Mycn.Close()
            With Mycm
                .Connection = Nothing
                .Transaction = Nothing
                .Transaction = Nothing
            End With
            ' Here the error text is kept in BaseDA.ER_String rather than on MDBCN, and the
            ' file-not-found test below reads it from there.
            BaseDA.ER_String = ""
        Catch ex As Exception
            retry = -1
            BaseDA.ER_String = ex.Message()
            If (InStr(BaseDA.ER_String, "見つかりません") <> False Or InStr(BaseDA.ER_String, "Could not find file") <> False) Then
            Else
                MessageBox.Show(BaseDA.ER_String & vbLf & " テーブル '" & TBLNM & " エラー", "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End If
            If (Not Myrs Is Nothing) Then Myrs.Close()
            If (Not Mycn Is Nothing) Then Mycn.Close()
        End Try

        DBBackUP_Ginput = retry

    End Function

    '               ############# 和暦読込み　########################
    Public Function 和暦_GRead(ByRef WG As System.Windows.Forms.ComboBox) As Integer
        ' 和暦_GRead clears the combo box WG and fills it with every 和暦名 in 和暦マスタ in 年号NO order. It
        ' returns 0 when at least one row was added, 1 when the table is empty and -1 on an
        ' exception.
        Dim BaseDA As LBasType.和暦_F
        Dim MDBCN As FormSrv.MDBDB_F
        Dim TBLNM As String
        Dim SQLSTR As String

        Dim Mycn As System.Data.OleDb.OleDbConnection
        Dim Mycm As System.Data.OleDb.OleDbCommand
        Dim Myrs As System.Data.OleDb.OleDbDataReader
        Dim i As Integer
        Dim FNC As String

        FNC = ""

        FormSrv.Access_JetSET(MDBCN)
        Call LBasClear.和暦_Clear(BaseDA)

        WG.Items.Clear()

        ' i starts at 1 and drops to 0 on the first row read, so it doubles as the result code.
        i = 1


        TBLNM = "和暦マスタ"
        SQLSTR = " SELECT *"

        SQLSTR = SQLSTR & " FROM " & TBLNM
        SQLSTR = SQLSTR & " ORDER BY 年号NO "

        Try
            Mycn = New System.Data.OleDb.OleDbConnection(MDBCN.MDB_DBConection)
            Mycm = New System.Data.OleDb.OleDbCommand(SQLSTR, Mycn)
            Mycm.CommandTimeout = 0
            Mycn.Open()
            Myrs = Mycm.ExecuteReader()

            ' Each row overwrites the single BaseDA through LBasCopy.和暦_Copy before its 和暦名 is
            ' added, so only the name of each row reaches WG.
            Do While (Myrs.Read() = True)
                i = 0

                Call LBasCopy.和暦_Copy(BaseDA, Myrs)
                WG.Items.Add(BaseDA.和暦名)

            Loop
            Myrs.Close()
            Mycn.Close()
            With Mycm
                .Connection = Nothing
                .Transaction = Nothing
            End With
            MDBCN.ER_String = ""
            If (WG.Items.Count > 0) Then
                WG.SelectedIndex = -1
                ' The default selection is the fifth item, or the last when there are fewer: with
                ' 3 items index 2 is selected, with 6 items index 4. Resetting to -1 first means
                ' this assignment always starts from no selection.
                WG.SelectedIndex = Math.Min(4, WG.Items.Count - 1)
            End If

        Catch ex As Exception
            ' Items added before the exception stay in WG, so on -1 the list may be partly filled.
            i = -1
            MDBCN.ER_String = ex.Message()
            If (InStr(MDBCN.ER_String, "見つかりません") <> False Or InStr(MDBCN.ER_String, "Could not find file") <> False) Then
            Else
                MessageBox.Show(MDBCN.ER_String & vbLf & " テーブル '" & TBLNM & " エラー", "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End If
            If (Not Myrs Is Nothing) Then Myrs.Close()
            If (Not Mycn Is Nothing) Then Mycn.Close()
        End Try

        Return i

    End Function

    '               ############# 和暦データ取得 ################
    Public Function 和暦_Ginput(ByRef DA As LBasType.和暦_F) As Integer
        ' 和暦_Ginput looks up the 和暦マスタ row for DA.年号NO. The row goes into the local BaseDA first
        ' and reaches DA only when found, so on 1 (no row) or -1 (exception) DA is unchanged.
        Dim BaseDA As LBasType.和暦_F
        Dim MDBCN As FormSrv.MDBDB_F
        Dim TBLNM As String
        Dim SQLSTR As String

        Dim Mycn As System.Data.OleDb.OleDbConnection
        Dim Mycm As System.Data.OleDb.OleDbCommand
        Dim Myrs As System.Data.OleDb.OleDbDataReader
        Dim i As Integer
        Dim FNC As String

        FNC = ""

        FormSrv.Access_JetSET(MDBCN)
        Call LBasClear.和暦_Clear(BaseDA)

        i = 1

        TBLNM = "和暦マスタ"
        SQLSTR = " SELECT *"

        SQLSTR = SQLSTR & " FROM " & TBLNM
        SQLSTR = SQLSTR & " WHERE 年号NO =" & DA.年号NO

        Try
            Mycn = New System.Data.OleDb.OleDbConnection(MDBCN.MDB_DBConection)
            Mycm = New System.Data.OleDb.OleDbCommand(SQLSTR, Mycn)
            Mycm.CommandTimeout = 0
            Mycn.Open()
            Myrs = Mycm.ExecuteReader()

            If (Myrs.Read() = True) Then
                i = 0
                Call LBasCopy.和暦_Copy(BaseDA, Myrs)
            End If
            Myrs.Close()
            Mycn.Close()
            With Mycm
                .Connection = Nothing
                .Transaction = Nothing
            End With
            MDBCN.ER_String = ""

        Catch ex As Exception
            i = -1
            MDBCN.ER_String = ex.Message()
            If (InStr(MDBCN.ER_String, "見つかりません") <> False Or InStr(MDBCN.ER_String, "Could not find file") <> False) Then
            Else
                MessageBox.Show(MDBCN.ER_String & vbLf & " テーブル '" & TBLNM & " エラー", "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End If
            If (Not Myrs Is Nothing) Then Myrs.Close()
            If (Not Mycn Is Nothing) Then Mycn.Close()
        End Try

        If (i = 0) Then
            DA = BaseDA
        End If

        Return i

    End Function

    '               ############# 和暦変換 ################
    'In :   日付  symd        YYYY/MM/DD
    'Ret:   年号NO
    Public Function 和暦_Retdb(ByVal symd As Date, ByRef Rymd As String, ByVal Sno As Integer) As Integer
        ' 和暦_Retdb finds the era whose 開始西暦 to 終了西暦 range contains symd, writes the era year form
        ' chosen by Sno into Rymd and returns that era's 年号NO. It returns -1 for a year before
        ' 1900 and 0 when no era matches or an exception is caught; Rymd starts empty and is
        ' filled only from a matching row with a 開始西暦.
        Dim BaseDA As LBasType.和暦_F

        Dim Mycn As System.Data.OleDb.OleDbConnection
        Dim Mycm As System.Data.OleDb.OleDbCommand
        Dim Myrs As System.Data.OleDb.OleDbDataReader

        Dim syear As Integer
        Dim smonth As Integer
        Dim sdate As Integer

        Dim cmonth As Integer
        Dim [cdate] As Integer
        Dim MDBCN As FormSrv.MDBDB_F
        Dim Wanengou As Integer
        Dim SQLSTR As String

        Dim TBLNM As String
        Dim RET As Integer

        TBLNM = "和暦マスタ"

        FormSrv.Access_JetSET(MDBCN)

        Call LBasClear.和暦_Clear(BaseDA)
        Rymd = ""
        ' Years before 1900 are rejected before any query; Rymd has already been cleared, so it is
        ' empty on this path.
        If (Val(Format(symd, "yyyy")) < 1900) Then
            和暦_Retdb = -1
            Exit Function
        End If
        Wanengou = 0
        syear = Val(Format(symd, "yyyy"))
        smonth = Val(Format(symd, "MM"))
        sdate = Val(Format(symd, "dd"))

        SQLSTR = "SELECT * FROM [" & TBLNM & "] "
        ' The date becomes an Access #...# literal in yyyy/MM/dd form, compared inclusively at
        ' both ends, so a date equal to an era's first or last day belongs to that era.
        SQLSTR = SQLSTR & " WHERE [開始西暦] <=#" & Format(symd, "yyyy/MM/dd") & "#"
        SQLSTR = SQLSTR & " AND [終了西暦] >=#" & Format(symd, "yyyy/MM/dd") & "#"
        Try
            Mycn = New System.Data.OleDb.OleDbConnection(MDBCN.MDB_DBConection)
            Mycm = New System.Data.OleDb.OleDbCommand(SQLSTR, Mycn)
            Mycm.CommandTimeout = 0
            Mycn.Open()
            Myrs = Mycm.ExecuteReader()
            If (Myrs.Read() = True) Then
                RET = 0
                Call LBasClear.和暦_Clear(BaseDA)
                If (IsDBNull(Myrs.Item("開始西暦")) = False) Then
                    ' Only the year of 開始西暦 is used, so the era's first calendar year counts as
                    ' year 1 whatever its start month: 2020 with a start year of 2019 gives 2020 -
                    ' 2019 + 1 = 2.
                    syear = syear - Val(Format(Myrs.Item("開始西暦"), "yyyy")) + 1
                    Select Case Sno
                        Case 0      '   和暦年月日
                            ' Adding 10000 before taking the right two characters zero-pads the
                            ' era year: 2 becomes "10002" and then "02", so for a May 1 date Sno 0
                            ' yields "02/05/01" and Sno 1 yields "02年05月01日". Years above 99 keep
                            ' only their last two digits.
                            Rymd = Microsoft.VisualBasic.Right(CStr(10000 + syear), 2) & "/" & Format(symd, "MM/dd")
                        Case 1      '   和暦年月日漢字あり
                            Rymd = Microsoft.VisualBasic.Right(CStr(10000 + syear), 2) & "年" & Format(symd, "MM月dd日")
                        Case 2      '   和暦年
                            ' Sno 2 yields only the two digits, such as "02"; any other Sno leaves
                            ' Rymd empty while the 年号NO is still returned.
                            Rymd = Microsoft.VisualBasic.Right(CStr(10000 + syear), 2)
                        Case Else

                    End Select

                End If
                ' A NULL 年号NO leaves the result at 0 even though Rymd may already have been
                ' filled.
                If (IsDBNull(Myrs.Item("年号NO")) = False) Then
                    Wanengou = Myrs.Item("年号NO")
                End If
            End If
            Myrs.Close()
            Mycn.Close()
            With Mycm
                .Connection = Nothing
                .Transaction = Nothing
            End With
            MDBCN.ER_String = ""

        Catch ex As Exception
            RET = -1
            MDBCN.ER_String = ex.Message()
            If (InStr(MDBCN.ER_String, "見つかりません") <> False Or InStr(MDBCN.ER_String, "Could not find file") <> False) Then
            Else
                MessageBox.Show(MDBCN.ER_String & vbLf & " テーブル '" & TBLNM & " エラー", "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End If
            If (Not Myrs Is Nothing) Then Myrs.Close()
            If (Not Mycn Is Nothing) Then Mycn.Close()
        End Try

        ' Callers get 0 both when no era matches and when an exception was caught, and -1 only for
        ' years before 1900.
        Return Wanengou

    End Function

    '               ############# 和暦名取得 ################
    Public Function 和号_Ret(ByVal wanen As Integer) As String
        ' 和号_Ret returns the 和暦名 for era number wanen, or an empty string when no such row exists
        ' or the name is NULL.
        Dim MDBCN As FormSrv.MDBDB_F
        Dim FNC As String
        Dim TBLNM As String
        Dim SQLSTR As String

        Dim Mycn As System.Data.OleDb.OleDbConnection
        Dim Mycm As System.Data.OleDb.OleDbCommand
        Dim Myrs As System.Data.OleDb.OleDbDataReader
        '   和暦名
        TBLNM = "和暦マスタ"
        FNC = ""

        和号_Ret = ""
        FormSrv.Access_JetSET(MDBCN)
        SQLSTR = " SELECT *"
        SQLSTR = SQLSTR & " FROM [" & TBLNM & "]"
        SQLSTR = SQLSTR & " WHERE [年号NO] = " & wanen

        Try
            Mycn = New System.Data.OleDb.OleDbConnection(MDBCN.MDB_DBConection)
            Mycm = New System.Data.OleDb.OleDbCommand(SQLSTR, Mycn)
            Mycm.CommandTimeout = 0
            Mycn.Open()
            Myrs = Mycm.ExecuteReader()
            If (Myrs.Read() = True) Then
                If (IsDBNull(Myrs.Item("和暦名")) = False) Then
                    FNC = Myrs.Item("和暦名")
                End If
            End If
            Myrs.Close()
            Mycn.Close()
            With Mycm
                .Connection = Nothing
                .Transaction = Nothing
            End With
            和号_Ret = ""
        Catch ex As Exception
            和号_Ret = ex.Message()

            ' The function's own name briefly holds the exception text for this check and the
            ' message box; the final Return FNC overrides it, so unless the name was already read,
            ' a failure also yields an empty string.
            If (InStr(和号_Ret, "見つかりません") <> False Or InStr(和号_Ret, "Could not find file") <> False) Then
            Else
                MessageBox.Show(和号_Ret & vbLf & " テーブル '" & TBLNM & " エラー", "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End If
            If (Not Myrs Is Nothing) Then Myrs.Close()
            If (Not Mycn Is Nothing) Then Mycn.Close()
        End Try

        Return FNC

    End Function

    '               ############# 西暦変換 ################
    Public Function 西暦_Retdb(ByRef symd As String, ByVal nengo As Integer) As Date
        ' 西暦_Retdb turns an era date in symd, written "YY/MM/DD" or as six digits "YYMMDD", plus
        ' the era number nengo into a Gregorian Date. symd is ByRef: it is rewritten in padded
        ' "YY/MM/DD" form when six digits are found and cleared when they are not or the lookup
        ' throws. When no conversion happens the result is CDate("00:00:00").
        Dim syear As Integer
        Dim MDBCN As FormSrv.MDBDB_F
        Dim smonth As Integer
        Dim sdate As Integer
        Dim i As Integer
        Dim RYMD As String
        Dim TBLNM As String
        Dim TMPYMD As String
        Dim getymd As String
        Dim Retdb_date As Date
        Dim Mycn As System.Data.OleDb.OleDbConnection
        Dim Mycm As System.Data.OleDb.OleDbCommand
        Dim Myrs As System.Data.OleDb.OleDbDataReader
        Dim err_num As Integer
        Dim SQLSTR As String
        Dim RET As Integer

        RET = 0

        FormSrv.Access_JetSET(MDBCN)

        '   和暦名
        TBLNM = "和暦マスタ"

        西暦_Retdb = CDate("00:00:00")


        getymd = ""

        ' Retdb_date starts as that default, so each path that does not reach DateSerial returns
        ' it.
        Retdb_date = 西暦_Retdb

        ' Every slash is removed, so "02/05/01" becomes "020501"; separator positions are not
        ' checked, so "0/20501" gives the same digits.
        If (0 <> InStr(1, symd, "/")) Then
            For i = 1 To Len(Trim(symd))
                If (Mid(Trim(symd), i, 1) <> "/") Then
                    getymd = getymd & Mid(Trim(symd), i, 1)
                End If
            Next i
        Else
            ' Without a slash the text is used untrimmed, so surrounding spaces stay in it and
            ' make the six-character test below fail.
            getymd = symd
        End If

        ' An empty or all-blank input returns the default at once and leaves symd as it was,
        ' unlike the other failure paths, which clear it.
        If (Len(Trim(getymd)) = 0) Then
            Exit Function
        End If

        ' Non-numeric text is emptied so that it falls into the branch below that clears symd,
        ' rather than reaching Val.
        If Not IsNumeric(getymd) Then
            getymd = ""
        End If

        ' The six digits are read by position as era year, month and day: "020501" gives 2, 5 and
        ' 1.
        If (Len(getymd) = 6) Then
            syear = Val(Left(getymd, 2))
            smonth = Val(Mid(getymd, 3, 2))
            sdate = Val(Right(getymd, 2))

            ' Adding 100 and keeping two characters pads each part, so symd becomes "02/05/01"
            ' whatever separators the input had.
            symd = Microsoft.VisualBasic.Right(CStr(100 + syear), 2)
            symd = symd & "/" & Microsoft.VisualBasic.Right(CStr(100 + smonth), 2)
            symd = symd & "/" & Microsoft.VisualBasic.Right(CStr(100 + sdate), 2)

            SQLSTR = "SELECT * FROM [和暦マスタ] "
            SQLSTR = SQLSTR & "WHERE [年号NO] = " & nengo

            Try
                Mycn = New System.Data.OleDb.OleDbConnection(MDBCN.MDB_DBConection)
                Mycm = New System.Data.OleDb.OleDbCommand(SQLSTR, Mycn)
                Mycm.CommandTimeout = 0
                Mycn.Open()
                Myrs = Mycm.ExecuteReader()

                If (Myrs.Read() = True) Then
                    If (IsDBNull(Myrs.Item("開始西暦")) = False) Then
                        ' The Gregorian year is the era start year plus the era year minus 1, the
                        ' inverse of 和暦_Retdb: a start year of 2019 and era year 2 give 2020. If
                        ' nengo matches no row, the default date is returned while symd keeps its
                        ' padded form.
                        syear = Val(Format(Myrs.Item("開始西暦"), "yyyy")) + syear - 1
                        ' DateSerial rolls out-of-range parts forward instead of failing, so month
                        ' 13 becomes January of the next year and day 32 spills into the next
                        ' month; the formatted string is converted back to Date on assignment
                        ' under Option Strict Off.
                        Retdb_date = Format(DateSerial(syear, smonth, sdate), "yyyy/MM/dd")
                    Else
                        Retdb_date = 西暦_Retdb

                    End If
                End If
                Myrs.Close()
                Mycn.Close()
                With Mycm
                    .Connection = Nothing
                    .Transaction = Nothing
                End With
                MDBCN.ER_String = ""

            Catch ex As Exception
                MDBCN.ER_String = ex.Message()
                If (InStr(MDBCN.ER_String, "見つかりません") <> False Or InStr(MDBCN.ER_String, "Could not find file") <> False) Then
                Else
                    MessageBox.Show(MDBCN.ER_String & vbLf & " テーブル '" & TBLNM & " エラー", "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
                End If
                ' On an exception symd is cleared and the default date is returned.
                symd = ""
                If (Not Myrs Is Nothing) Then Myrs.Close()
                If (Not Mycn Is Nothing) Then Mycn.Close()
            End Try
        Else
            ' Input that is not exactly six digits after slash removal, including non-numeric
            ' text, clears symd and returns the default.
            symd = ""
            Retdb_date = 西暦_Retdb
        End If
        西暦_Retdb = Retdb_date

    End Function

    '##########################################
End Module
