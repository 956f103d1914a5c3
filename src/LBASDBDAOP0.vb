' Creates, probes and drops four work tables in a database opened through the DAO engine.
' DAODB_TmpOPen opens the database at tempDBPathname and hands the handle back by reference. Each
' JichiPDAO0x_Open function calls it, then probes for its table by opening a dynaset recordset and
' closing that probe at once. It then either drops an existing table when act is nonzero or issues
' CREATE TABLE plus a unique primary index on 印刷登録番号. Each function opens its own handle and
' closes it before every return, so no database stays open between calls.
Option Strict Off
Option Explicit On
Imports dao
Module LBASDBDAOP0
    '*** 2021/09/25
    ' *********************************************************************************************
    Public Function DAODB_TmpOPen(ByRef DAODB As Database) As Integer
        Dim strMsg As String
        Dim strSQL As String

        Dim i As Integer

        Dim DAODBENG As DBEngine
        Dim tmpDB As Database
        Dim tmpTagMsg As String
        Dim tmpErMsg As String

        Dim tmpDBL As String
        Dim tmpPwd As String
        Dim tmpPATH As String
        Dim tmpPathPlusFN As String
        Dim tmpDBIndex As Integer
        Dim cnt As Integer
        Dim flN As String

        DAODB_TmpOPen = 1 '17/02/08
        DAODBENG = New DBEngine
        tmpTagMsg = ""
        ' Cleared first, so callers can test IsNot Nothing to decide whether there is a handle to
        ' close; on failure it stays Nothing.
        DAODB = Nothing

        tmpDBL = tempDBPathname

        Try
            tmpDB = DAODBENG.OpenDatabase(tmpDBL)
            DAODB_TmpOPen = 0

        Catch ex As Exception
            DAODB_TmpOPen = (-1)
            tmpErMsg = ex.Message
        End Try
        ' On failure the function exits before DAODB is assigned, so the caller never receives a
        ' half-opened handle.
        If DAODB_TmpOPen <> 0 Then
            strMsg = "データベースファイル '" & tmpDBL & " ' OPEN エラー"
            MsgBox(strMsg, MsgBoxStyle.Information)
            Exit Function
        End If

        ' The handle passes to the caller only after a successful open; from here the caller owns
        ' it and must Close it.
        DAODB = tmpDB

    End Function

    ''' <summary>
    ''' Makes sure the table named by TblName (default 費目一覧) is in the work database. When the table
    ''' exists, act nonzero drops it and act zero leaves it alone. When it is absent, the table is
    ''' created with its columns and primary index. Returns 0 on success, the DAODB_TmpOPen result
    ''' (-1) if the database cannot be opened, or the nonzero DAOexSQL result of a failed statement.
    ''' </summary>
    Public Function JichiPDAO01_Open(ByRef TblName As String, ByVal act As Integer) As Integer
        Dim strERR As String = ""
        Dim strMsg As String
        Dim strW0 As String
        Dim strW1 As String
        Dim myTBLExist As String
        Dim strSQL As String

        Dim i As Integer

        Dim rtn As Integer
        Dim cnt As Integer
        Dim chkCnt As Long = 0
        Dim myFLD As Field
        Dim myTD As TableDef

        Dim DAODB As DAO.Database
        Dim hTable As DAO.Recordset

        JichiPDAO01_Open = 0

        ' An open failure is passed straight back to the caller; DAODB_TmpOPen has already shown
        ' its message.
        rtn = DAODB_TmpOPen(DAODB)
        If rtn <> 0 Then
            If DAODB IsNot Nothing Then
                If VALMEDEX_DBG Then
                    MsgBox("PMHDB.Close()", MsgBoxStyle.Information)
                End If
                DAODB.Close()
                DAODB = Nothing
            End If

            Return rtn
        End If
        rtn = 0

        ' A blank or all-space name selects the default table. A non-blank name is used untrimmed,
        ' so " X " keeps its spaces in every SQL statement below.
        If Len(Trim(TblName)) > 0 Then
            myTBLExist = TblName
        Else
            myTBLExist = "費目一覧"
        End If
        ' chkCnt starts at 1, meaning the table is present. It drops to 0 only if opening the
        ' recordset throws, so any open error is treated as a missing table and leads to CREATE
        ' TABLE.
        chkCnt = 1

        Try
            hTable = DAODB.OpenRecordset(myTBLExist, RecordsetTypeEnum.dbOpenDynaset)
        Catch ex As Exception
            chkCnt = 0
        End Try

        ' The recordset is only an existence probe, so it is closed before any DROP or CREATE runs
        ' against the same table.
        If hTable IsNot Nothing Then
            If VALMEDEX_DBG Then
                MsgBox("hTable.Close()", MsgBoxStyle.Information)
            End If
            hTable.Close()
            hTable = Nothing
        End If
        ' Existing table: with act zero no SQL runs and i keeps its default 0, so 0 is returned.
        ' With act nonzero, the DROP result is returned. This call never recreates the table; only
        ' a call that finds it absent reaches CREATE TABLE.
        If chkCnt Then
            JichiPDAO01_Open = 0
            If act Then
                strSQL = "DROP TABLE " & myTBLExist & ";"
                i = DAOexSQL(DAODB, strSQL, strERR)
            End If
            If DAODB IsNot Nothing Then
                If VALMEDEX_DBG Then
                    MsgBox("PMHDB.Close()", MsgBoxStyle.Information)
                End If
                DAODB.Close()
                DAODB = Nothing
            End If
            ' This branch and the create path below both close DAODB before returning.
            Return i
        End If

        ' Builds a single CREATE TABLE statement. The spaces between each column name and its type
        ' only align the source text.
        strSQL = "CREATE TABLE " & myTBLExist & " ("
        strSQL = strSQL & "印刷登録番号   Int"
        strSQL = strSQL & ",年度          SmallInt"
        strSQL = strSQL & ",入出          SmallInt"
        strSQL = strSQL & ",入出名        char(14)"

        strSQL = strSQL & ",款            SmallInt"
        strSQL = strSQL & ",項            SmallInt"
        strSQL = strSQL & ",款費目名      char(80)"
        strSQL = strSQL & ",項費目名      char(240)"

        strSQL = strSQL & ",款前年予算額  Int"
        strSQL = strSQL & ",款予算額      Int"
        strSQL = strSQL & ",款予算増減    Int"
        strSQL = strSQL & ",款決算額      Int"
        strSQL = strSQL & ",款決算増減    Int"

        strSQL = strSQL & ",予算額        Int"
        strSQL = strSQL & ",決算額        Int"

        strSQL = strSQL & ",出力          SmallInt"
        strSQL = strSQL & ",出力名        char(14)"
        strSQL = strSQL & ")"

        i = DAOexSQL(DAODB, strSQL, strERR)
        ' The index is attempted only after CREATE TABLE returned 0. WITH PRIMARY makes 印刷登録番号 the
        ' primary key, so a second row with the same number is rejected.
        If i = 0 Then
            strSQL = "CREATE UNIQUE INDEX theIndex ON " & myTBLExist & " (印刷登録番号)"
            strSQL = strSQL & " WITH PRIMARY"
            i = DAOexSQL(DAODB, strSQL, strERR)
        End If
        ' i is nonzero if either statement failed. The message pairs the VB Err object's number
        ' and description with the table name, and the same i is returned.
        If i Then
            strMsg = Str(Err.Number) + ":" + Err.Description + ControlChars.Cr + "テーブル '" & myTBLExist & "' を作成できませんでした。"
            MsgBox(strMsg, MsgBoxStyle.Information)
        End If

        ' Runs after both a successful and a failed create, so the handle opened at the top is
        ' released on this path too.
        DAODB.Close()
        DAODB = Nothing
        Return i
    End Function
    ''' <summary>
    ''' Same open, probe, drop-or-create sequence as JichiPDAO01_Open, for the table named by
    ''' TblName or the default 予算書, with the same return values.
    ''' </summary>
    Public Function JichiPDAO02_Open(ByRef TblName As String, ByVal act As Integer) As Integer
        Dim strERR As String = ""
        Dim strMsg As String
        Dim strW0 As String
        Dim strW1 As String
        Dim myTBLExist As String
        Dim strSQL As String

        Dim i As Integer

        Dim rtn As Integer
        Dim cnt As Integer
        Dim chkCnt As Long = 0
        Dim myFLD As Field
        Dim myTD As TableDef

        Dim DAODB As DAO.Database
        Dim hTable As DAO.Recordset

        JichiPDAO02_Open = 0

        rtn = DAODB_TmpOPen(DAODB)
        If rtn <> 0 Then
            If DAODB IsNot Nothing Then
                If VALMEDEX_DBG Then
                    MsgBox("PMHDB.Close()", MsgBoxStyle.Information)
                End If
                DAODB.Close()
                DAODB = Nothing
            End If

            Return rtn
        End If
        rtn = 0

        If Len(Trim(TblName)) > 0 Then
            myTBLExist = TblName
        Else
            myTBLExist = "予算書"
        End If
        chkCnt = 1

        Try
            hTable = DAODB.OpenRecordset(myTBLExist, RecordsetTypeEnum.dbOpenDynaset)
        Catch ex As Exception
            chkCnt = 0
        End Try


        If hTable IsNot Nothing Then
            If VALMEDEX_DBG Then
                MsgBox("hTable.Close()", MsgBoxStyle.Information)
            End If

            hTable.Close()
            hTable = Nothing
        End If

        ' With act zero this returns 0 and keeps the table and its rows; with act nonzero it
        ' returns the DROP result.
        If chkCnt Then
            JichiPDAO02_Open = 0
            If act Then
                strSQL = "DROP TABLE " & myTBLExist & ";"
                i = DAOexSQL(DAODB, strSQL, strERR)
            End If
            If DAODB IsNot Nothing Then
                If VALMEDEX_DBG Then
                    MsgBox("PMHDB.Close()", MsgBoxStyle.Information)
                End If
                DAODB.Close()
                DAODB = Nothing
            End If

            Return i
        End If

        ' One 款 per row, ordered by 行番号, with 予算額, 前年予算額 and 増減 amounts plus 説明 and 自治会名 text;
        ' there are no 項-level columns as in the 費目一覧 layout.
        strSQL = "CREATE TABLE " & myTBLExist & " ("

        strSQL = strSQL & " 印刷登録番号  Int"
        strSQL = strSQL & ",年度          SmallInt"
        strSQL = strSQL & ",行番号        Int"
        strSQL = strSQL & ",入出          SmallInt"
        strSQL = strSQL & ",款            SmallInt"
        strSQL = strSQL & ",款費目名      char(40)"

        strSQL = strSQL & ",予算額        Int"
        strSQL = strSQL & ",前年予算額    Int"
        strSQL = strSQL & ",増減          Int"

        strSQL = strSQL & ",説明          char(100)"
        strSQL = strSQL & ",自治会名      char(100)"

        strSQL = strSQL & ")"

        i = DAOexSQL(DAODB, strSQL, strERR)
        ' Same rule as the other tables: the primary index on 印刷登録番号 is added only after CREATE
        ' TABLE succeeded.
        If i = 0 Then
            strSQL = "CREATE UNIQUE INDEX theIndex ON " & myTBLExist & " (印刷登録番号)"
            strSQL = strSQL & " WITH PRIMARY"
            i = DAOexSQL(DAODB, strSQL, strERR)
        End If
        If i Then
            strMsg = Str(Err.Number) + ":" + Err.Description + ControlChars.Cr + "テーブル '" & myTBLExist & "' を作成できませんでした。"
            MsgBox(strMsg, MsgBoxStyle.Information)
        End If

        DAODB.Close()
        DAODB = Nothing
        Return i
    End Function
    ''' <summary>
    ''' Same open, probe, drop-or-create sequence for the table named by TblName or the default
    ''' 出納日報; only the column list differs.
    ''' </summary>
    Public Function JichiPDAO03_Open(ByRef TblName As String, ByVal act As Integer) As Integer
        Dim strERR As String = ""
        Dim strMsg As String
        Dim strW0 As String
        Dim strW1 As String
        Dim myTBLExist As String
        Dim strSQL As String

        Dim i As Integer

        Dim rtn As Integer
        Dim cnt As Integer
        Dim chkCnt As Long = 0
        Dim myFLD As Field
        Dim myTD As TableDef

        Dim DAODB As DAO.Database
        Dim hTable As DAO.Recordset

        JichiPDAO03_Open = 0

        rtn = DAODB_TmpOPen(DAODB)
        If rtn <> 0 Then
            If DAODB IsNot Nothing Then
                If VALMEDEX_DBG Then
                    MsgBox("PMHDB.Close()", MsgBoxStyle.Information)
                End If
                DAODB.Close()
                DAODB = Nothing
            End If

            Return rtn
        End If
        rtn = 0

        If Len(Trim(TblName)) > 0 Then
            myTBLExist = TblName
        Else
            myTBLExist = "出納日報"
        End If
        chkCnt = 1

        Try
            hTable = DAODB.OpenRecordset(myTBLExist, RecordsetTypeEnum.dbOpenDynaset)
        Catch ex As Exception
            chkCnt = 0
        End Try


        If hTable IsNot Nothing Then
            If VALMEDEX_DBG Then
                MsgBox("hTable.Close()", MsgBoxStyle.Information)
            End If

            hTable.Close()
            hTable = Nothing
        End If

        ' Existing table: 0 when act is zero, otherwise the DROP result; the handle is closed
        ' either way.
        If chkCnt Then
            JichiPDAO03_Open = 0
            If act Then
                strSQL = "DROP TABLE " & myTBLExist & ";"
                i = DAOexSQL(DAODB, strSQL, strERR)
            End If
            If DAODB IsNot Nothing Then
                If VALMEDEX_DBG Then
                    MsgBox("PMHDB.Close()", MsgBoxStyle.Information)
                End If
                DAODB.Close()
                DAODB = Nothing
            End If

            Return i
        End If

        ' This layout adds 頁NO, 起票日 and 確定日 as DateTime, the date split into 年, 月 and 日 text
        ' columns, the four amount columns from 繰越金額 to 差引残額, and the update fields 更新担当者, 最終更新日付
        ' and 初回データ登録日.
        strSQL = "CREATE TABLE " & myTBLExist & " ("
        strSQL = strSQL & "印刷登録番号   Int"
        strSQL = strSQL & ",頁NO         SmallInt"

        strSQL = strSQL & ",年度         SmallInt"
        strSQL = strSQL & ",入出         SmallInt"
        strSQL = strSQL & ",入出名       char(10)"

        strSQL = strSQL & ",登録番号     Int"
        strSQL = strSQL & ",起票日       DateTime"
        strSQL = strSQL & ",確定日       DateTime"

        strSQL = strSQL & ",年           char(10)"
        strSQL = strSQL & ",月           char(4)"
        strSQL = strSQL & ",日           char(4)"
        strSQL = strSQL & ",款           SmallInt"
        strSQL = strSQL & ",款費目名     char(80)"
        strSQL = strSQL & ",項           SmallInt"
        strSQL = strSQL & ",項費目名     char(80)"
        strSQL = strSQL & ",摘要         char(200)"
        strSQL = strSQL & ",繰越金額     Int"
        strSQL = strSQL & ",収入金額     Int"
        strSQL = strSQL & ",支出金額     Int"
        strSQL = strSQL & ",差引残額     Int"

        strSQL = strSQL & ",自治会名     char(100)"
        strSQL = strSQL & ",更新担当者   SmallInt"
        strSQL = strSQL & ",最終更新日付       DateTime"
        strSQL = strSQL & ",初回データ登録日    DateTime"

        strSQL = strSQL & ")"

        i = DAOexSQL(DAODB, strSQL, strERR)
        If i = 0 Then
            strSQL = "CREATE UNIQUE INDEX theIndex ON " & myTBLExist & " (印刷登録番号)"
            strSQL = strSQL & " WITH PRIMARY"
            i = DAOexSQL(DAODB, strSQL, strERR)
        End If
        If i Then
            strMsg = Str(Err.Number) + ":" + Err.Description + ControlChars.Cr + "テーブル '" & myTBLExist & "' を作成できませんでした。"
            MsgBox(strMsg, MsgBoxStyle.Information)
        End If

        DAODB.Close()
        DAODB = Nothing
        Return i
    End Function
    ''' <summary>
    ''' Same open, probe, drop-or-create sequence for the table named by TblName or the default 決算書.
    ''' </summary>
    Public Function JichiPDAO04_Open(ByRef TblName As String, ByVal act As Integer) As Integer
        Dim strERR As String = ""
        Dim strMsg As String
        Dim strW0 As String
        Dim strW1 As String
        Dim myTBLExist As String
        Dim strSQL As String

        Dim i As Integer

        Dim rtn As Integer
        Dim cnt As Integer
        Dim chkCnt As Long = 0
        Dim myFLD As Field
        Dim myTD As TableDef

        Dim DAODB As DAO.Database
        Dim hTable As DAO.Recordset

        JichiPDAO04_Open = 0

        rtn = DAODB_TmpOPen(DAODB)
        If rtn <> 0 Then
            If DAODB IsNot Nothing Then
                If VALMEDEX_DBG Then
                    MsgBox("PMHDB.Close()", MsgBoxStyle.Information)
                End If
                DAODB.Close()
                DAODB = Nothing
            End If

            Return rtn
        End If
        rtn = 0

        If Len(Trim(TblName)) > 0 Then
            myTBLExist = TblName
        Else
            myTBLExist = "決算書"
        End If
        chkCnt = 1

        Try
            hTable = DAODB.OpenRecordset(myTBLExist, RecordsetTypeEnum.dbOpenDynaset)
        Catch ex As Exception
            chkCnt = 0
        End Try
        If hTable IsNot Nothing Then
            If VALMEDEX_DBG Then
                MsgBox("hTable.Close()", MsgBoxStyle.Information)
            End If

            hTable.Close()
            hTable = Nothing
        End If

        If chkCnt Then
            JichiPDAO04_Open = 0
            If act Then
                strSQL = "DROP TABLE " & myTBLExist & ";"
                i = DAOexSQL(DAODB, strSQL, strERR)
            End If
            If DAODB IsNot Nothing Then
                If VALMEDEX_DBG Then
                    MsgBox("PMHDB.Close()", MsgBoxStyle.Information)
                End If
                DAODB.Close()
                DAODB = Nothing
            End If

            Return i
        End If

        ' Same shape as the 予算書 layout, except that 決算額 replaces 前年予算額 and five char(100) columns,
        ' 繰越文字列A to 繰越文字列E, come before 自治会名.
        strSQL = "CREATE TABLE " & myTBLExist & " ("

        strSQL = strSQL & " 印刷登録番号  Int"
        strSQL = strSQL & ",年度          SmallInt"
        strSQL = strSQL & ",行番号        Int"
        strSQL = strSQL & ",入出          SmallInt"
        strSQL = strSQL & ",款            SmallInt"
        strSQL = strSQL & ",款費目名      char(40)"

        strSQL = strSQL & ",予算額        Int"
        strSQL = strSQL & ",決算額        Int"
        strSQL = strSQL & ",増減          Int"

        strSQL = strSQL & ",説明          char(100)"
        strSQL = strSQL & ",繰越文字列A   char(100)"
        strSQL = strSQL & ",繰越文字列B   char(100)"
        strSQL = strSQL & ",繰越文字列C   char(100)"
        strSQL = strSQL & ",繰越文字列D   char(100)"
        strSQL = strSQL & ",繰越文字列E   char(100)"

        strSQL = strSQL & ",自治会名      char(100)"

        strSQL = strSQL & ")"

        i = DAOexSQL(DAODB, strSQL, strERR)
        If i = 0 Then
            strSQL = "CREATE UNIQUE INDEX theIndex ON " & myTBLExist & " (印刷登録番号)"
            strSQL = strSQL & " WITH PRIMARY"
            i = DAOexSQL(DAODB, strSQL, strERR)
        End If
        ' A failure in either the CREATE or the index statement shows the message once; the handle
        ' is still closed below.
        If i Then
            strMsg = Str(Err.Number) + ":" + Err.Description + ControlChars.Cr + "テーブル '" & myTBLExist & "' を作成できませんでした。"
            MsgBox(strMsg, MsgBoxStyle.Information)
        End If

        DAODB.Close()
        DAODB = Nothing
        Return i
    End Function


End Module
