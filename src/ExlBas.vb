' Builds Jet OLE DB connection strings that treat an .xls workbook as a database, and uses them to
' delete, create and fill one table of 出納明細 rows. EXCEL_FileChk deletes the workbook from the
' FormSrv.G_PATH\Jichi\XLS folder through LibMain.File_Del. 出納明細EXL_Open then sends a CREATE TABLE
' through OLEEXCELSQL. Rows are added either by 出納明細EXL_GINS, which opens and closes its own
' connection for each row, or by 出納明細EXL_GINSSQL, which runs on a connection the caller already
' holds. Both insert functions repeat the CREATE TABLE column list in the same order, so a column
' change must be made in all three places.
Option Strict Off
Option Explicit On


Imports System.Data.OleDb

Module ExlBas

    Public Function EXCEL_FileChk(ByVal BookName As String) As Integer

        Dim gstrWbk1 As String
        Dim BAKExcelNM As String
        Dim gstrPath As String

        gstrPath = ""
        gstrWbk1 = ""
        BAKExcelNM = ""

        Dim ReturnCode As Integer
        ReturnCode = 0

        '#******************************************************************************
        '/*/  機能         : Excel_File CheckしてFile削除可能ならする
        '/*/  関数名       : Function EXCEL_FileChk
        '/*/  戻り値       : ReturnCode
        '/*/  パラメータ   : Bookname
        '#******************************************************************************

        gstrPath = UCase(FormSrv.G_PATH + "\Jichi\XLS")
        ' Only the folder part is upper-cased. For example, a BookName of " ABC " gives the
        ' uppercased G_PATH followed by \JICHI\XLS\ABC.xls, with the name trimmed and its case and
        ' the extension left as written.
        gstrWbk1 = gstrPath & "\" & Trim(BookName) & ".xls"

        ' File_Del's return code is passed straight back to the caller without being read or
        ' mapped here.
        ReturnCode = LibMain.File_Del(gstrWbk1, BookName)

        EXCEL_FileChk = ReturnCode

    End Function
    Public Function ExCel_Prov(ByVal BookName As String, ByVal Sno As Integer) As String

        Dim gstrWbk1 As String
        Dim BAKExcelNM As String
        Dim gstrPath As String

        gstrPath = ""
        gstrWbk1 = ""
        BAKExcelNM = ""
        ' An Sno of 0 means BookName is a bare book name, placed in the Jichi\XLS folder with .xls
        ' added. Any other value treats BookName as a complete path and only trims it.
        If Sno = 0 Then
            gstrPath = UCase(FormSrv.G_PATH + "\Jichi\XLS")
            gstrWbk1 = gstrPath & "\" & Trim(BookName) & ".xls"

        Else
            gstrWbk1 = Trim(BookName)

        End If

        ' HDR=YES makes Jet read the first sheet row as column names, which lets the CREATE TABLE
        ' and INSERT statements address columns by name. The extended properties are wrapped in
        ' Chr(34) quotes because they contain their own semicolon.
        BAKExcelNM = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & gstrWbk1 & ";Extended Properties=" & Chr(34) & "Excel 8.0;HDR=YES" & Chr(34)

        ExCel_Prov = BAKExcelNM

    End Function

    ''' <summary>
    ''' Runs one statement that returns no rows against the workbook in the default folder, on a
    ''' connection it opens and closes itself. It returns 0 with an empty ER_String on success, and
    ''' 1 with the exception text on failure. It shows no message, so reporting the error is left to
    ''' the caller.
    ''' </summary>
    Public Function OLEEXCELSQL(ByVal SQL As String, ByVal BookName As String, ByRef ER_String As String) As Integer
        Dim ExCelPRov As String
        Dim EDA As OleDbCommand
        Dim EXLconn As OleDbConnection
        ExCelPRov = ""
        ExCelPRov = ExCel_Prov(BookName, 0)
        OLEEXCELSQL = 0
        ER_String = ""
        Try

            EXLconn = New OleDbConnection()
            EXLconn.ConnectionString = ExCelPRov
            EXLconn.Open()

            EDA = New OleDbCommand
            EDA.Connection = EXLconn
            EDA.CommandText = SQL
            EDA.ExecuteNonQuery()

            EXLconn.Close()
            With EDA
                .Connection = Nothing
                .Transaction = Nothing
            End With
            OLEEXCELSQL = 0
            ER_String = ""

        Catch eX As Exception
            If EXLconn IsNot Nothing Then EXLconn.Close()
            OLEEXCELSQL = 1
            ER_String = eX.Message

        End Try

    End Function
    Public Function 出納明細EXL_Open(ByVal BookName As String) As Integer
        Dim ER_String As String
        Dim ExCelPRov As String
        Dim SQL As String
        Dim RetCode As Integer
        出納明細EXL_Open = 0
        SQL = ""
        ExCelPRov = ""
        ER_String = ""

        ExCelPRov = ExCel_Prov(BookName, 0)
        ' BookName is used as both the workbook file name and the table name, so it must also be
        ' valid as an unquoted table identifier.
        SQL = "CREATE TABLE " & BookName & " ("

        SQL = SQL & " 年度         SmallInt"
        SQL = SQL & ",入出         SmallInt"
        SQL = SQL & ",入出名       char(10)"
        SQL = SQL & ",登録番号     Int"
        SQL = SQL & ",起票日       DateTime"
        SQL = SQL & ",確定日       DateTime"
        SQL = SQL & ",款           SmallInt"
        SQL = SQL & ",款費目名     char(80)"
        SQL = SQL & ",項           SmallInt"
        SQL = SQL & ",項費目名     char(80)"
        SQL = SQL & ",摘要         char(200)"
        SQL = SQL & ",繰越金額   Int"
        SQL = SQL & ",収入金額     Int"
        SQL = SQL & ",支出金額     Int"
        SQL = SQL & ",差引残額     Int"

        SQL = SQL & ",更新担当者   SmallInt"
        SQL = SQL & ",最終更新日付       DateTime"
        SQL = SQL & ",初回データ登録日    DateTime"
        SQL = SQL & ")"

        ' RetCode is OLEEXCELSQL's 0 or 1. ER_String is local, so the error text is not passed
        ' back to the caller.
        RetCode = OLEEXCELSQL(SQL, BookName, ER_String)

        出納明細EXL_Open = RetCode


    End Function
    ''' <summary>
    ''' The caller must pass a connection that is already open and must close it afterwards. This
    ''' function neither opens nor closes it, so many rows can be written over a single connection.
    ''' </summary>
    Public Function 出納明細EXL_GINSSQL(ByVal EXLconn As OleDbConnection, ByVal BookName As String, ByRef DA As LBasType.明細_F) As Integer
        Dim ER_String As String
        Dim EDA As New OleDbCommand
        Dim SQL As String
        Dim NowYMD As String

        出納明細EXL_GINSSQL = 0

        NowYMD = ""
        SQL = ""
        ER_String = ""

        ' Setting O_YMD to "#" wraps each date in Jet date-literal delimiters, producing
        ' #yyyy/MM/dd#.
        DA.O_YMD = "#"

        SQL = "INSERT INTO " & BookName & " ("
        SQL = SQL & " 年度"
        SQL = SQL & ",入出"
        SQL = SQL & ",入出名"
        SQL = SQL & ",登録番号"
        SQL = SQL & ",起票日"
        SQL = SQL & ",確定日"

        SQL = SQL & ",款"
        SQL = SQL & ",款費目名"
        SQL = SQL & ",項"
        SQL = SQL & ",項費目名"
        SQL = SQL & ",摘要"

        SQL = SQL & ",繰越金額"
        SQL = SQL & ",収入金額"
        SQL = SQL & ",支出金額"
        SQL = SQL & ",差引残額"

        SQL = SQL & ",更新担当者"
        SQL = SQL & ",最終更新日付"
        SQL = SQL & ",初回データ登録日"
        SQL = SQL & ") VALUES ("
        SQL = SQL & DA.年度
        SQL = SQL & "," & DA.入出
        ' Each single quote is doubled so that a name containing an apostrophe stays inside its
        ' string literal.
        SQL = SQL & ",'" & Replace(Trim(DA.入出名), "'", "''") & "'"
        SQL = SQL & "," & DA.登録番号

        ' A date whose formatted year is 1950 or earlier is written as null, not as a date
        ' literal. The 確定日 test below works the same way.
        If Val(Format(DA.起票日, "yyyy")) > 1950 Then
            SQL = SQL & "," & DA.O_YMD & Format(DA.起票日, "yyyy/MM/dd") & DA.O_YMD
        Else
            SQL = SQL & ",null"
        End If

        If Val(Format(DA.確定日, "yyyy")) > 1950 Then
            SQL = SQL & "," & DA.O_YMD & Format(DA.確定日, "yyyy/MM/dd") & DA.O_YMD
        Else
            SQL = SQL & ",null"
        End If

        SQL = SQL & "," & DA.款
        SQL = SQL & "," & es(Trim(DA.款費目名))

        SQL = SQL & "," & DA.項
        SQL = SQL & "," & es(Trim(DA.項費目名))
        SQL = SQL & "," & es(Trim(DA.摘要))

        SQL = SQL & "," & DA.繰越金額
        SQL = SQL & "," & DA.収入金額
        SQL = SQL & "," & DA.支出金額
        SQL = SQL & "," & DA.差引残額

        SQL = SQL & "," & DA.更新担当者

        ' Both 最終更新日付 and 初回データ登録日 are set to the current time as quoted text. Each is formatted
        ' by its own Now() call.
        SQL = SQL & ",'" & Format(Now(), "yyyy/MM/dd HH:mm:ss") & "'"
        SQL = SQL & ",'" & Format(Now(), "yyyy/MM/dd HH:mm:ss") & "'"
        SQL = SQL & ")"

        Try
            EDA.Connection = EXLconn
            EDA.CommandText = SQL
            EDA.ExecuteNonQuery()

            With EDA
                .Connection = Nothing
                .Transaction = Nothing
            End With

        Catch eX As Exception


            出納明細EXL_GINSSQL = 1

            ER_String = eX.Message

            ' Unlike OLEEXCELSQL, a failure here shows a message box naming the table, and the
            ' function returns 1. Because ER_String is local, the message text goes no further
            ' than the box.
            MessageBox.Show(ER_String & Chr(10) & "[" & BookName & "]挿入エラー", "エラー", MessageBoxButtons.OK, _
                            MessageBoxIcon.Error)

        End Try

    End Function
    ''' <summary>
    ''' This is the same insert as 出納明細EXL_GINSSQL but self-contained. It builds the connection
    ''' string from BookName in the default folder, opens it, inserts one row and closes it, so each
    ''' call pays the full connection cost.
    ''' </summary>
    Public Function 出納明細EXL_GINS(ByVal BookName As String, ByRef DA As LBasType.明細_F) As Integer
        Dim ER_String As String
        Dim EXLconn As New OleDbConnection
        Dim EDA As New OleDbCommand
        Dim SQL As String
        Dim ExCelPRov As String
        出納明細EXL_GINS = 0

        SQL = ""
        ExCelPRov = ""
        ER_String = ""

        ExCelPRov = ExCel_Prov(BookName, 0)
        If Len(Trim(ExCelPRov)) = 0 Then
            Return 99
        End If
        DA.O_YMD = "#"

        SQL = "INSERT INTO " & BookName & " ("
        SQL = SQL & " 年度"
        SQL = SQL & ",入出"
        SQL = SQL & ",入出名"
        SQL = SQL & ",登録番号"
        SQL = SQL & ",起票日"
        SQL = SQL & ",確定日"

        SQL = SQL & ",款"
        SQL = SQL & ",款費目名"
        SQL = SQL & ",項"
        SQL = SQL & ",項費目名"
        SQL = SQL & ",摘要"

        SQL = SQL & ",繰越金額"
        SQL = SQL & ",収入金額"
        SQL = SQL & ",支出金額"
        SQL = SQL & ",差引残額"

        SQL = SQL & ",更新担当者"
        SQL = SQL & ",最終更新日付"
        SQL = SQL & ",初回データ登録日"
        SQL = SQL & ") VALUES ("
        SQL = SQL & DA.年度
        SQL = SQL & "," & DA.入出
        SQL = SQL & ",'" & Replace(Trim(DA.入出名), "'", "''") & "'"
        SQL = SQL & "," & DA.登録番号

        If Val(Format(DA.起票日, "yyyy")) > 1950 Then
            SQL = SQL & "," & DA.O_YMD & Format(DA.起票日, "yyyy/MM/dd") & DA.O_YMD
        Else
            SQL = SQL & ",null"
        End If

        If Val(Format(DA.確定日, "yyyy")) > 1950 Then
            SQL = SQL & "," & DA.O_YMD & Format(DA.確定日, "yyyy/MM/dd") & DA.O_YMD
        Else
            SQL = SQL & ",null"
        End If

        SQL = SQL & "," & DA.款
        SQL = SQL & "," & es(Trim(DA.款費目名))

        SQL = SQL & "," & DA.項
        SQL = SQL & "," & es(Trim(DA.項費目名))
        SQL = SQL & "," & es(Trim(DA.摘要))

        SQL = SQL & "," & DA.繰越金額
        SQL = SQL & "," & DA.収入金額
        SQL = SQL & "," & DA.支出金額
        SQL = SQL & "," & DA.差引残額

        SQL = SQL & "," & DA.更新担当者

        SQL = SQL & ",'" & Format(Now(), "yyyy/MM/dd HH:mm:ss") & "'"
        SQL = SQL & ",'" & Format(Now(), "yyyy/MM/dd HH:mm:ss") & "'"
        SQL = SQL & ")"
        Try

            EXLconn.ConnectionString = ExCelPRov
            EXLconn.Open()
            EDA.Connection = EXLconn
            EDA.CommandText = SQL
            EDA.ExecuteNonQuery()
            EXLconn.Close()
            With EDA
                .Connection = Nothing
                .Transaction = Nothing
            End With

        Catch eX As Exception


            EXLconn.Close()
            出納明細EXL_GINS = 1

            ER_String = eX.Message

            MessageBox.Show(ER_String & Chr(10) & "[" & BookName & "]挿入エラー", "エラー", MessageBoxButtons.OK, _
                            MessageBoxIcon.Error)

        End Try

    End Function


End Module
