' Counts, clears, creates and drops work tables through OLE DB. JichiP00_Max opens its own
' OleDbConnection, using the connection string read from an MDBDB_F value after passing it to
' Access_JetSET, and runs SELECT Count(*). JichiP00_UPDEL and the four JichiP00nX_Open functions
' send their SQL through OLEWKexSQL instead. The Open functions use the same table layouts and
' primary index as the DAO functions, but a nonzero Table_WChk result stands in for the recordset
' probe.
Option Strict Off
Option Explicit On
Imports System.Data.OleDb
Module LBasDBP0
    '**** Access Sever
    Public Function JichiP00_Max(ByVal TblName As String) As Long
        Dim Access_RS As MDBDB_F
        Dim strERR As String = ""
        Dim tmpTBLExist As String
        Dim cmd As OleDbCommand
        Dim cn As OleDbConnection
        Dim dr As OleDbDataReader
        Dim strW1 As String
        Dim strSQL As String
        Dim intRET As Integer
        Dim i As Integer
        Dim dPOS As Integer
        Dim ePOS As Integer
        Dim EDBS() As String
        Dim EDBS1() As String
        Dim sPOS As Integer
        Dim rtn As Integer
        Dim chkCnt As Long
        Dim dAYS As Long

        intRET = 0

        ' Access_RS goes through Access_JetSET before its MDB_WKDBConection and ER_String members
        ' are used below.
        Access_JetSET(Access_RS)

        chkCnt = 0
        If Len(Trim(TblName)) > 0 Then
            tmpTBLExist = TblName

            strSQL = "SELECT Count(*) AS 件数 FROM " & tmpTBLExist

            Try
                cn = New OleDbConnection(Access_RS.MDB_WKDBConection)
                cmd = New OleDbCommand(strSQL, cn)
                ' A CommandTimeout of 0 lets the count run with no time limit.
                cmd.CommandTimeout = 0
                cn.Open()
                dr = cmd.ExecuteReader()
                ' Count(*) yields one row. The IsDBNull guard keeps chkCnt at 0 if the column
                ' comes back NULL.
                If dr.Read() Then
                    If Not IsDBNull(dr("件数")) Then
                        chkCnt = CLng(dr("件数"))
                    End If
                End If
                dr.Close()
                cn.Close()

                ' After the connection is closed, the command is detached from it and from any
                ' transaction; an empty ER_String marks success.
                With cmd
                    .Connection = Nothing
                    .Transaction = Nothing
                End With
                cmd = Nothing

                Access_RS.ER_String = ""
            Catch ex As Exception
                ' The reader and the connection are closed only if they were created before the
                ' failure. intRET and ER_String record the error, but the function still returns
                ' chkCnt.
                If dr IsNot Nothing Then dr.Close()
                If cn IsNot Nothing Then cn.Close()
                intRET = (-1)
                Access_RS.ER_String = ex.Message
                ' An error whose text contains either matched phrase is treated as a missing table
                ' or file, and the function returns 0 without a message. Any other error is shown
                ' in a message box first.
                If InStr(Access_RS.ER_String, "見つかりません") <> 0 Or InStr(Access_RS.ER_String, "Could not find file") <> 0 Then
                    chkCnt = 0
                Else
                    MessageBox.Show(Access_RS.ER_String + ControlChars.Lf + " テーブル '" + tmpTBLExist + " エラー", "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
                End If
            End Try

        End If
        JichiP00_Max = chkCnt

    End Function

    ''' <summary>
    ''' Removes every row from TblName with DELETE * FROM, leaving the table and its index in place.
    ''' Returns the OLEWKexSQL result, or 1 without running any SQL when the name is blank or only
    ''' spaces.
    ''' </summary>
    Public Function JichiP00_UPDEL(ByVal TblName As String) As Integer
        Dim Access_RS As MDBDB_F
        Dim strERR As String = ""
        Dim strW0 As String
        Dim strW1 As String
        Dim intRET As Integer
        Dim strSQL As String
        Dim tmpTBLExist As String
        Dim cnt As Integer
        Dim chkCnt As Long
        Dim i As Integer
        Dim rtn As Integer

        JichiP00_UPDEL = 0
        Access_JetSET(Access_RS)

        If Len(Trim(TblName)) > 0 Then
            tmpTBLExist = TblName
            strSQL = "DELETE * FROM " & tmpTBLExist
            rtn = OLEWKexSQL(strSQL, strERR)
        Else
            rtn = 1
        End If

        JichiP00_UPDEL = rtn
    End Function
    ''' <summary>
    ''' OLE DB counterpart of JichiPDAO01_Open, with the same default name, columns and primary
    ''' index. No handle is opened or closed here, because every statement goes through OLEWKexSQL
    ''' and existence comes from Table_WChk.
    ''' </summary>
    Public Function JichiP001X_Open(ByRef TblName As String, ByVal act As Integer) As Integer
        Dim strERR As String = ""
        Dim strMsg As String
        Dim strSQL As String
        Dim tmpTBLExist As String
        Dim i As Integer
        Dim rtn As Integer
        Dim chkCnt As Long = 0

        JichiP001X_Open = 0
        rtn = 0
        If Len(Trim(TblName)) > 0 Then
            tmpTBLExist = TblName
        Else
            tmpTBLExist = "費目一覧"
        End If
        ' A nonzero Table_WChk result takes the existing-table path. With act zero, i keeps its
        ' default 0 and 0 is returned. With act nonzero, the DROP result is returned and the table
        ' is not recreated in this call.
        chkCnt = Table_WChk(tmpTBLExist, strERR)
        If chkCnt <> 0 Then
            JichiP001X_Open = 0
            If act Then
                strSQL = "DROP TABLE [" & tmpTBLExist & "];"
                i = OLEWKexSQL(strSQL, strERR)
            End If

            Return i
        End If

        ' The column list matches JichiPDAO01_Open's, so a table built through either module has
        ' the same shape.
        strSQL = "CREATE TABLE " & tmpTBLExist & " ("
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

        i = OLEWKexSQL(strSQL, strERR)
        ' The primary index on 印刷登録番号 is added only when CREATE TABLE returned 0; a failure of
        ' either statement leaves i nonzero for the caller.
        If i = 0 Then
            strSQL = "CREATE UNIQUE INDEX theIndex ON " & tmpTBLExist & " (印刷登録番号)"
            strSQL = strSQL & " WITH PRIMARY"
            i = OLEWKexSQL(strSQL, strERR)
        End If
        If i Then
            strMsg = Str(Err.Number) + ":" + Err.Description + ControlChars.Cr + "テーブル '" & tmpTBLExist & "' を作成できませんでした。"
            MsgBox(strMsg, MsgBoxStyle.Information)
        End If

        Return i
    End Function
    ''' <summary>
    ''' Same check, drop-or-create sequence as JichiP001X_Open for the table named by TblName or the
    ''' default 予算書, with the JichiPDAO02_Open column layout.
    ''' </summary>
    Public Function JichiP002X_Open(ByRef TblName As String, ByVal act As Integer) As Integer
        Dim strERR As String = ""
        Dim strMsg As String
        Dim strSQL As String
        Dim tmpTBLExist As String
        Dim i As Integer
        Dim rtn As Integer
        Dim chkCnt As Long = 0

        JichiP002X_Open = 0
        rtn = 0
        If Len(Trim(TblName)) > 0 Then
            tmpTBLExist = TblName
        Else
            tmpTBLExist = "予算書"
        End If
        ' A nonzero result means the table is there: act nonzero drops it and returns the DROP
        ' result, act zero returns 0.
        chkCnt = Table_WChk(tmpTBLExist, strERR)
        If chkCnt <> 0 Then
            JichiP002X_Open = 0
            If act Then
                strSQL = "DROP TABLE [" & tmpTBLExist & "];"
                i = OLEWKexSQL(strSQL, strERR)
            End If

            Return i
        End If

        ' Columns and key are identical to the DAO 予算書 layout.
        strSQL = "CREATE TABLE " & tmpTBLExist & " ("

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

        i = OLEWKexSQL(strSQL, strERR)
        If i = 0 Then
            strSQL = "CREATE UNIQUE INDEX theIndex ON " & tmpTBLExist & " (印刷登録番号)"
            strSQL = strSQL & " WITH PRIMARY"
            i = OLEWKexSQL(strSQL, strERR)
        End If
        If i Then
            strMsg = Str(Err.Number) + ":" + Err.Description + ControlChars.Cr + "テーブル '" & tmpTBLExist & "' を作成できませんでした。"
            MsgBox(strMsg, MsgBoxStyle.Information)
        End If

        Return i
    End Function
    ''' <summary>
    ''' Same check, drop-or-create sequence for the table named by TblName or the default 出納日報, with
    ''' the JichiPDAO03_Open column layout.
    ''' </summary>
    Public Function JichiP003X_Open(ByRef TblName As String, ByVal act As Integer) As Integer
        Dim strERR As String = ""
        Dim strMsg As String
        Dim strW0 As String
        Dim strW1 As String
        Dim strSQL As String
        Dim tmpTBLExist As String
        Dim i As Integer
        Dim rtn As Integer
        Dim chkCnt As Long = 0
        Dim myFLD As DAO.Field
        Dim myTD As DAO.TableDef

        JichiP003X_Open = 0
        rtn = 0
        If Len(Trim(TblName)) > 0 Then
            tmpTBLExist = TblName
        Else
            tmpTBLExist = "出納日報"
        End If
        ' The existing-table path never reaches CREATE TABLE; the return is 0 or the DROP result,
        ' depending on act.
        chkCnt = Table_WChk(tmpTBLExist, strERR)
        If chkCnt <> 0 Then
            JichiP003X_Open = 0
            If act Then
                strSQL = "DROP TABLE [" & tmpTBLExist & "];"
                i = OLEWKexSQL(strSQL, strERR)
            End If

            Return i
        End If


        ' Same columns as the DAO 出納日報 layout, including the DateTime columns and the update
        ' fields.
        strSQL = "CREATE TABLE " & tmpTBLExist & " ("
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

        i = OLEWKexSQL(strSQL, strERR)
        If i = 0 Then
            strSQL = "CREATE UNIQUE INDEX theIndex ON " & tmpTBLExist & " (印刷登録番号)"
            strSQL = strSQL & " WITH PRIMARY"
            i = OLEWKexSQL(strSQL, strERR)
        End If
        If i Then
            strMsg = Str(Err.Number) + ":" + Err.Description + ControlChars.Cr + "テーブル '" & tmpTBLExist & "' を作成できませんでした。"
            MsgBox(strMsg, MsgBoxStyle.Information)
        End If

        Return i
    End Function
    ''' <summary>
    ''' Same check, drop-or-create sequence for the table named by TblName or the default 決算書, with
    ''' the JichiPDAO04_Open column layout.
    ''' </summary>
    Public Function JichiP004X_Open(ByRef TblName As String, ByVal act As Integer) As Integer
        Dim strERR As String = ""
        Dim strMsg As String
        Dim strW0 As String
        Dim strW1 As String
        Dim strSQL As String
        Dim tmpTBLExist As String
        Dim i As Integer
        Dim rtn As Integer
        Dim chkCnt As Long = 0
        Dim myFLD As DAO.Field
        Dim myTD As DAO.TableDef

        JichiP004X_Open = 0
        rtn = 0
        If Len(Trim(TblName)) > 0 Then
            tmpTBLExist = TblName
        Else
            tmpTBLExist = "決算書"
        End If
        ' Nonzero means the table is there; act decides between returning 0 and dropping it.
        chkCnt = Table_WChk(tmpTBLExist, strERR)
        If chkCnt <> 0 Then
            JichiP004X_Open = 0
            If act Then
                strSQL = "DROP TABLE [" & tmpTBLExist & "];"
                i = OLEWKexSQL(strSQL, strERR)
            End If

            Return i
        End If

        ' Same columns as the DAO 決算書 layout, including 繰越文字列A to 繰越文字列E.
        strSQL = "CREATE TABLE " & tmpTBLExist & " ("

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

        i = OLEWKexSQL(strSQL, strERR)
        If i = 0 Then
            strSQL = "CREATE UNIQUE INDEX theIndex ON " & tmpTBLExist & " (印刷登録番号)"
            strSQL = strSQL & " WITH PRIMARY"
            i = OLEWKexSQL(strSQL, strERR)
        End If
        ' The message is shown for a failed CREATE or a failed index statement, and the nonzero i
        ' is returned to the caller.
        If i Then
            strMsg = Str(Err.Number) + ":" + Err.Description + ControlChars.Cr + "テーブル '" & tmpTBLExist & "' を作成できませんでした。"
            MsgBox(strMsg, MsgBoxStyle.Information)
        End If

        Return i
    End Function

End Module
