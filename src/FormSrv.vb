' Sets up the application's storage. It creates folders under the executable's directory and makes
' sure the main and work Jet (.mdb) databases exist, creating them through ADOX when they can't be
' opened, then opens each table group and seeds the era table. InitApplication drives this in
' order: directories, Access_JetSET for connection strings, JETDBchk/Make_JETDB with Table_Set,
' then WorkDBchk/Make_TmpDB/Make_JETDBWORK. Every database helper rebuilds its connection strings
' through Access_JetSET from G_PATH, so G_PATH is the state they all depend on. Helpers return
' integer codes with 0 as success and pass exception text back through ByRef strings.
Imports System.Data.OleDb
Imports System.Math
Imports System.IO


Module FormSrv
    ''' <summary>
    ''' Carries database locations between helpers. Access_JetSET fills DBPATH, the two file names
    ''' and the two connection strings, and the Make_ routines put exception text in ER_String.
    ''' </summary>
    Public Structure MDBDB_F
        Public OGATA_MSVNAME As String
        Public OGATA_MDBName As String
        Public OGATA_MSQLPSW As String
        Public OLEDBMSourceName As String
        Public ER_String As String
        Public DBPATH As String
        Public MSourceName As String
        Public WKMSourceName As String
        Public MDB_DBConection As String
        Public MDB_WKDBConection As String
    End Structure
    ''' <summary>
    ''' Query syntax markers chosen in InitApplication: "*" and "#" on one branch, "%" and "'" on
    ''' the other. Code that builds SQL with them needs InitApplication to have run first.
    ''' </summary>
    Public O_LIKE As String = ""
    Public O_YMD As String
    Public Const GKEYNENAME = "jichivb"
    Public Const GKEY = "GKEY"
    Public Const GHIMOKU = "GKEYHIMOK"
    Public Const GMEISAI = "GKEYMEISAI"
    Public Const OGATAOKMEISA = 30
    ''' <summary>
    ''' Folder paths relative to G_PATH. They begin with a backslash because G_PATH comes from
    ''' Path.GetDirectoryName, which returns no trailing separator. BMPDirectry and PicDirectry name
    ''' the same folder, and REPODirectry sits beside the Jichi folder rather than inside it.
    ''' </summary>
    Public Const jetDBDirectry As String = "\Jichi"
    Public Const reportDirectry As String = "\Jichi\RPT"
    Public Const BMPDirectry As String = "\Jichi\PIC"
    Public Const CsvDirectry As String = "\Jichi\CSV"
    Public Const XlsDirectry As String = "\Jichi\XLS"
    Public Const PicDirectry As String = "\Jichi\PIC"
    Public Const HelpDirectry As String = "\Jichi\HELP"
    Public Const REPODirectry As String = "\CryRepo"
    ''' <summary>
    ''' These equal the base names of the two .mdb files that Access_JetSET and InitApplication
    ''' spell out as literals.
    ''' </summary>
    Public Const JetPSourceName As String = "自治会管理"
    Public Const TemPSourceName As String = "自治会一時"
    Public OGATAMAXHIMOKU As Long = 0
    Public OGATAMAXMEISA As Long = 0
    ''' <summary>
    ''' Full paths of the main and work database files, assigned in InitApplication.
    ''' </summary>
    Public jetDBPathname As Object = ""
    Public tempDBPathname As Object = ""
    Public OGATA_SV As Integer
    Public OGATA_PSW As String
    Public OGATA_INOUT As Integer
    Public OGATA_END As Integer
    Public OGATA_KEY As Integer
    Public OGATA_KEYSTR As String
    Public OGATA_PHAN As Integer
    Public OGATA_OVER As Integer
    Public OGATA_DBG As Integer = 0
    Public VALMEDEX_DBG As Boolean = False
    Public HELP_END As Integer
    Public GLicense As String
    ''' <summary>
    ''' Evaluated when the module is first touched, so every path built in this module is rooted at
    ''' the folder holding the running assembly.
    ''' </summary>
    Public G_PATH As String = GetAppPath()
    ''' <summary>
    ''' Maps an index from 0 to 10 to one of the fixed license strings. Any other index matches no
    ''' case, and the function returns STR's initial value.
    ''' </summary>
    Public Function GLicense_Get(ByVal Lno As Integer) As String
        Dim STR As String = ""
        Select Case Lno
            Case 0
                STR = "XCSQ-DIUG-REKF-HPXM-JICH"
            Case 1
                STR = "XCAQ-DIUG-REKF-HPXM-JICH"
            Case 2
                STR = "XCBQ-DIUG-REKF-HPXM-JICH"
            Case 3
                STR = "XCCQ-DIUG-REKF-HPXM-JICH"
            Case 4
                STR = "XCDQ-DIUG-REKF-HPXM-JICH"
            Case 5
                STR = "XCEQ-DIUG-REKF-HPXM-JICH"
            Case 6
                STR = "XCFQ-DIUG-REKF-HPXM-JICH"
            Case 7
                STR = "XCGQ-DIUG-REKF-HPXM-JICH"
            Case 8
                STR = "XCHQ-DIUG-REKF-HPXM-JICH"
            Case 9
                STR = "XCIQ-DIUG-REKF-HPXM-JICH"
            Case 10
                STR = "XCJQ-DIUG-REKF-HPXM-JICH"

        End Select
        Return STR
    End Function
    ''' <summary>
    ''' Seeds the era table with six built-in rows numbered 0 to 5. It inserts only the rows for
    ''' which 和暦_Ginput returns nonzero, so rows already present are left as they are. Returns the
    ''' result of the last lookup or insert it ran; a failed insert stops the loop and its code is
    ''' returned.
    ''' </summary>
    Public Function 和暦基本_Set() As Integer
        Dim RREC As LBasType.和暦_F
        Dim Dtbegin As Date
        Dim Dtend As Date
        Dim SQL As String = ""
        Dim LRsu As Integer = 0
        Dim I As Integer
        For I = 0 To 5
            ' Cleared on each pass so fields from the previous era don't carry into the lookup or
            ' the insert.
            Call LBasClear.和暦_Clear(RREC)
            RREC.年号NO = I
            LRsu = LBasInp.和暦_Ginput(RREC)
            If LRsu <> 0 Then
                Select Case I
                    ' Row 0 covers dates before the first named era, with a full-width space as
                    ' its name and an offset of 0.
                    Case 0
                        RREC.年号NO = I
                        RREC.和暦名 = "　"
                        Dtbegin = CDate("1500/10/22")
                        Dtend = CDate("1868/10/22")
                        ' The Format and CDate round trip leaves a date value with no time part.
                        RREC.開始西暦 = CDate(Format(Dtbegin, "yyyy/MM/dd"))
                        RREC.終了西暦 = CDate(Format(Dtend, "yyyy/MM/dd"))
                        RREC.西暦 = 0
                    Case 1
                        RREC.年号NO = I
                        RREC.和暦名 = "明治"
                        Dtbegin = CDate("1868/10/23")
                        Dtend = CDate("1912/07/29")
                        RREC.開始西暦 = CDate(Format(Dtbegin, "yyyy/MM/dd"))
                        RREC.終了西暦 = CDate(Format(Dtend, "yyyy/MM/dd"))
                        ' The offset is one less than the start year: era year 1 plus 1867 gives
                        ' 1868, the year of 1868/10/23. Later rows follow the same rule, e.g. 1988
                        ' + 1 = 1989.
                        RREC.西暦 = 1867
                    Case 2
                        RREC.年号NO = I
                        RREC.和暦名 = "大正"
                        Dtbegin = CDate("1912/07/30")
                        Dtend = CDate("1926/12/24")
                        RREC.開始西暦 = CDate(Format(Dtbegin, "yyyy/MM/dd"))
                        RREC.終了西暦 = CDate(Format(Dtend, "yyyy/MM/dd"))
                        RREC.西暦 = 1911
                    Case 3
                        RREC.年号NO = I
                        RREC.和暦名 = "昭和"
                        Dtbegin = CDate("1926/12/25")
                        Dtend = CDate("1989/01/07")
                        RREC.開始西暦 = CDate(Format(Dtbegin, "yyyy/MM/dd"))
                        RREC.終了西暦 = CDate(Format(Dtend, "yyyy/MM/dd"))
                        RREC.西暦 = 1925
                    Case 4
                        RREC.年号NO = I
                        RREC.和暦名 = "平成"
                        Dtbegin = CDate("1989/01/08")
                        Dtend = CDate("2019/04/30")
                        RREC.開始西暦 = CDate(Format(Dtbegin, "yyyy/MM/dd"))
                        RREC.終了西暦 = CDate(Format(Dtend, "yyyy/MM/dd"))
                        RREC.西暦 = 1988
                    Case 5
                        RREC.年号NO = I
                        RREC.和暦名 = "令和"
                        Dtbegin = CDate("2019/05/01")
                        ' The last era gets a far-off end date so that later dates still fall
                        ' inside a row.
                        Dtend = CDate("2100/12/31")
                        RREC.開始西暦 = CDate(Format(Dtbegin, "yyyy/MM/dd"))
                        RREC.終了西暦 = CDate(Format(Dtend, "yyyy/MM/dd"))
                        RREC.西暦 = 2018
                End Select

                LRsu = LBasIns.和暦_GINS(RREC)
                If LRsu <> 0 Then Exit For
            End If
        Next
        Return LRsu
    End Function
    ''' <summary>
    ''' Creates any missing folders under G_PATH and returns 0, or shows the error and returns 1.
    ''' MkDir makes only one level, so the Jichi folder is created before the folders inside it.
    ''' </summary>
    Public Function Kihon_Dir() As Integer
        Dim cmdline As String
        Dim nam As String
        Dim RC As Integer = 0
        On Error GoTo ERR_R
        cmdline = UCase(G_PATH & jetDBDirectry)
        nam = ""
        ' Dir with vbDirectory returns the folder name when the folder exists and a zero-length
        ' result when it doesn't, which triggers MkDir.
        nam = Dir(cmdline, vbDirectory)
        If Len(nam) = 0 Then MkDir(cmdline)
        cmdline = UCase(G_PATH & PicDirectry)
        nam = ""
        nam = Dir(cmdline, vbDirectory)
        If Len(nam) = 0 Then MkDir(cmdline)
        cmdline = UCase(G_PATH & reportDirectry)
        nam = ""
        nam = Dir(cmdline, vbDirectory)
        If Len(nam) = 0 Then MkDir(cmdline)
        cmdline = UCase(G_PATH & XlsDirectry)
        nam = ""
        nam = Dir(cmdline, vbDirectory)
        If Len(nam) = 0 Then MkDir(cmdline)
        cmdline = UCase(G_PATH & HelpDirectry)
        nam = ""
        nam = Dir(cmdline, vbDirectory)
        If Len(nam) = 0 Then MkDir(cmdline)
        cmdline = UCase(G_PATH & REPODirectry)
        nam = ""
        nam = Dir(cmdline, vbDirectory)
        If Len(nam) = 0 Then MkDir(cmdline)
L_END:
        Kihon_Dir = RC
        Exit Function
ERR_R:
        MsgBox(Err.Description, MsgBoxStyle.Exclamation, "メッセージ")
        On Error GoTo 0
        RC = 1
        Resume L_END
    End Function
    ''' <summary>
    ''' Probes whether a table can be queried in the work database. It returns -1 for a blank name,
    ''' 1 when the SELECT runs, 0 when the error text says the table or file was not found, and 99
    ''' for any other error. E_String gets the exception message, or is cleared on success.
    ''' </summary>
    Public Function Table_WChk(ByVal TblName As String, ByRef E_String As String) As Long
        Dim DA As MDBDB_F
        Dim TName As String
        Dim Oleqry As OleDb.OleDbCommand
        Dim Oleconnection As OleDb.OleDbConnection
        Dim oleDataReader As OleDb.OleDbDataReader
        Dim RCOD As Integer = 0
        Dim LRsu As Long = 0
        Dim SQL As String = ""
        TName = ""
        Call Access_JetSET(DA)
        LRsu = -1
        If Len(Trim(TblName)) > 0 Then
            TName = Trim(TblName)
        Else
            Return LRsu
        End If
        ' 99 stays as the result when an exception's text matches neither not-found phrase.
        LRsu = 99

        SQL = "SELECT * FROM " & TName
        Try
            Oleconnection = New OleDb.OleDbConnection(DA.MDB_WKDBConection)
            Oleqry = New OleDb.OleDbCommand(SQL, Oleconnection)
            Oleqry.CommandTimeout = 0
            Oleconnection.Open()
            oleDataReader = Oleqry.ExecuteReader()
            ' Together these two reads give 1 whether the table has rows or is empty; only a
            ' failed query avoids it.
            If oleDataReader.Read() Then LRsu = 1
            If Not oleDataReader.Read() Then LRsu = 1
            oleDataReader.Close()
            Oleconnection.Close()
            With Oleqry
                .Connection = Nothing
                .Transaction = Nothing
            End With
            E_String = ""
        Catch ex As Exception
            RCOD = 1
            E_String = ex.Message
            If Oleconnection IsNot Nothing Then Oleconnection.Close()
            ' Checks for both the Japanese and the English not-found wording, so either message
            ' form yields 0.
            If (InStr(E_String, "見つかりません") <> 0) Or (InStr(E_String, "Could not find file") <> 0) Then LRsu = 0
        End Try
        Return LRsu
    End Function
    ''' <summary>
    ''' Same probe as Table_WChk, run against the main database connection instead of the work one.
    ''' </summary>
    Public Function Table_JChk(ByVal TblName As String, ByRef E_String As String) As Long
        Dim DA As MDBDB_F
        Dim TName As String
        Dim Oleqry As OleDb.OleDbCommand
        Dim Oleconnection As OleDb.OleDbConnection
        Dim oleDataReader As OleDb.OleDbDataReader
        Dim RCOD As Integer = 0
        Dim LRsu As Long = 0
        Dim SQL As String = ""
        TName = ""
        Call Access_JetSET(DA)
        LRsu = -1
        If Len(Trim(TblName)) > 0 Then
            TName = Trim(TblName)
        Else
            Return LRsu
        End If
        LRsu = 99

        SQL = "SELECT * FROM " & TName
        Try
            Oleconnection = New OleDb.OleDbConnection(DA.MDB_DBConection)
            Oleqry = New OleDb.OleDbCommand(SQL, Oleconnection)
            Oleqry.CommandTimeout = 0
            Oleconnection.Open()
            oleDataReader = Oleqry.ExecuteReader()
            If oleDataReader.Read() Then LRsu = 1
            If Not oleDataReader.Read() Then LRsu = 1
            oleDataReader.Close()
            Oleconnection.Close()
            With Oleqry
                .Connection = Nothing
                .Transaction = Nothing
            End With
            E_String = ""
        Catch ex As Exception
            RCOD = 1
            E_String = ex.Message
            If Oleconnection IsNot Nothing Then Oleconnection.Close()
            If (InStr(E_String, "見つかりません") <> 0) Or (InStr(E_String, "Could not find file") <> 0) Then LRsu = 0
        End Try
        Return LRsu
    End Function
    ''' <summary>
    ''' Opens the twelve table groups in a fixed order through the LBASDBDAO00 routines, each with
    ''' an empty SQL and mode 0. It stops at the first nonzero code and returns it; 0 means every
    ''' step succeeded.
    ''' </summary>
    Public Function Table_Set() As Integer
        Dim RC As Integer
        Dim N As Integer
        Dim I As Integer
        Dim SQL As String = ""
        RC = 0
        For I = 0 To 11
            N = 0
            SQL = ""
            Select Case I
                Case 0
                    RC = LBASDBDAO00.和暦DAO_Open(SQL, 0)
                    If RC = 0 Then
                        N = 1
                        ' A maximum number of 0 means the era table has no rows yet, so it is
                        ' seeded directly.
                        If LBasDB00.和暦_MaxNO(0) = 0 Then
                            RC = 和暦基本_Set()
                        Else
                            ' When 和暦_chk returns 0, the era table is opened with mode 1 and then
                            ' with mode 0 again. It is reseeded only if both calls return 0.
                            If LBASDBDAO00.和暦_chk() = 0 Then
                                SQL = ""
                                RC = LBASDBDAO00.和暦DAO_Open(SQL, 1)
                                If RC = 0 Then
                                    RC = LBASDBDAO00.和暦DAO_Open(SQL, 0)
                                    If RC = 0 Then RC = 和暦基本_Set()
                                End If
                            End If
                        End If
                    End If
                Case 1
                    RC = LBASDBDAO00.JichiDAO01_Open(SQL, 0)
                Case 2
                    RC = LBASDBDAO00.JichiHDAO01_Open(SQL, 0)
                Case 3
                    RC = LBASDBDAO00.JichiHDAO11_Open(SQL, 0)
                Case 4
                    RC = LBASDBDAO00.JichiHDAO12_Open(SQL, 0)
                Case 5
                    RC = LBASDBDAO00.JichiHDAO02_Open(SQL, 0)
                Case 6
                    RC = LBASDBDAO00.JichiHDAO03_Open(SQL, 0)
                Case 7
                    RC = LBASDBDAO00.JichiHDAO04_Open(SQL, 0)
                Case 8
                    RC = LBASDBDAO00.JichiHDAO05_Open(SQL, 0)
                Case 9
                    RC = LBASDBDAO00.JichiHDAO06_Open(SQL, 0)
                Case 10
                    RC = LBASDBDAO00.JichiuBackDAO_OPen(SQL, 0)
                Case 11
                    RC = LBASDBDAO00.JichiHDAO50_Open(SQL, 0)
                Case Else
                    N = 1
            End Select
            If RC <> 0 Then Exit For
        Next
        Return RC
    End Function
    ''' <summary>
    ''' Prepares what the rest of the program needs and returns 0 on success or 1 when any step
    ''' fails. The main database is handled first, and Table_Set runs only after it exists. A
    ''' failure there ends the loop before the work database is checked.
    ''' </summary>
    Public Function InitApplication() As Integer
        Dim DA As MDBDB_F
        Dim cmdline As String
        Dim nam As String
        Dim I As Integer
        Dim N As Integer
        Dim ERR_STR As String = ""
        Dim RCOD As Integer = 0
        On Error GoTo ERR_R
        ' OGATA_SV is set to 0 just before the test, so the Jet markers are chosen here: "#" as
        ' the date literal delimiter and "*" as the LIKE wildcard.
        OGATA_SV = 0
        If OGATA_SV = 0 Then
            O_YMD = "#"
            O_LIKE = "*"
        Else
            O_YMD = "'"
            O_LIKE = "%"
        End If
        ' Creates the same folders as Kihon_Dir except the CryRepo folder.
        cmdline = UCase(G_PATH & jetDBDirectry)

        nam = ""
        nam = Dir(cmdline, vbDirectory)
        If Len(nam) = 0 Then MkDir(cmdline)

        cmdline = UCase(G_PATH & PicDirectry)
        nam = ""
        nam = Dir(cmdline, vbDirectory)
        If Len(nam) = 0 Then MkDir(cmdline)

        cmdline = UCase(G_PATH & reportDirectry)
        nam = ""
        nam = Dir(cmdline, vbDirectory)
        If Len(nam) = 0 Then MkDir(cmdline)

        cmdline = UCase(G_PATH & HelpDirectry)
        nam = ""
        nam = Dir(cmdline, vbDirectory)
        If Len(nam) = 0 Then MkDir(cmdline)

        cmdline = UCase(G_PATH & XlsDirectry)
        nam = ""
        nam = Dir(cmdline, vbDirectory)
        If Len(nam) = 0 Then MkDir(cmdline)

        Call Access_JetSET(DA)

        jetDBPathname = UCase(G_PATH & jetDBDirectry) & "\" & "自治会管理.mdb"
        tempDBPathname = UCase(G_PATH & jetDBDirectry) & "\" & "自治会一時.mdb"

        N = 0
        For I = 0 To 1
            Select Case I
                Case 0
                    ' A -1 from JETDBchk means the main file could not be opened, so it is
                    ' created. If creation also fails, the message shown is the original open
                    ' error held in ERR_STR.
                    RCOD = JETDBchk(ERR_STR)
                    If RCOD <> 0 Then
                        RCOD = Make_JETDB(DA)

                        If RCOD <> 0 Then MessageBox.Show(ERR_STR & vbLf & "エラー", "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    End If

                Case 1
                    RCOD = WorkDBchk(ERR_STR)
                    If RCOD <> 0 Then
                        RCOD = Make_TmpDB(DA)
                        If RCOD <> 0 Then
                        End If
                    End If
                    ' Runs whether or not the work file already opened. Its "already exists" error
                    ' counts as success, and its code replaces the one from Make_TmpDB.
                    RCOD = Make_JETDBWORK(DA)
            End Select
            If RCOD = 0 Then
                Select Case I
                    Case 0
                        N = Table_Set()
                End Select
            End If
            If N <> 0 Or RCOD <> 0 Then Exit For
        Next

        ' Folds the Table_Set result into the return value, so either kind of failure gives 1.
        If (N = 0 And RCOD = 0) = False Then RCOD = 1
L_END:
        InitApplication = RCOD
        Exit Function
ERR_R:
        MsgBox(Err.Description, MsgBoxStyle.Exclamation, "メッセージ")
        On Error GoTo 0
        RCOD = 1
        Resume L_END
    End Function
    ''' <summary>
    ''' Rebuilds the paths and Jet 4.0 connection strings from G_PATH into the caller's structure;
    ''' the other fields of DA are left untouched.
    ''' </summary>
    Public Sub Access_JetSET(ByRef DA As MDBDB_F)
        DA.DBPATH = UCase(G_PATH & jetDBDirectry)
        DA.MSourceName = "自治会管理.mdb"
        DA.WKMSourceName = "自治会一時.mdb"
        DA.MDB_DBConection = "Provider=Microsoft.Jet.OLEDB.4.0; Data Source=" & Trim(DA.DBPATH) & "\" & Trim(DA.MSourceName) & ";"
        DA.MDB_WKDBConection = "Provider=Microsoft.Jet.OLEDB.4.0; Data Source=" & Trim(DA.DBPATH) & "\" & Trim(DA.WKMSourceName) & ";"
    End Sub

    Public Function GetAppPath() As String
        Return System.IO.Path.GetDirectoryName( _
           System.Reflection.Assembly.GetExecutingAssembly().Location)
    End Function
    ''' <summary>
    ''' Runs one non-query statement against the work database. It returns 0, or 1 with the
    ''' exception message in ER_String, and opens and closes a new connection on each call.
    ''' </summary>
    Public Function OLEWKexSQL(ByVal SQL As String, ByRef ER_String As String) As Integer
        Dim DA As MDBDB_F
        Call Access_JetSET(DA)
        Dim oleqry As OleDb.OleDbCommand
        Dim oleconnection As OleDb.OleDbConnection
        Dim RETCOD As Integer = 0
        ER_String = ""
        Try
            oleconnection = New OleDb.OleDbConnection(DA.MDB_WKDBConection)
            oleqry = New OleDb.OleDbCommand(SQL, oleconnection)
            ' A timeout of 0 lets the command wait without limit.
            oleqry.CommandTimeout = 0
            oleconnection.Open()
            oleqry.CommandText = SQL
            oleqry.ExecuteNonQuery()
            oleconnection.Close()
            With oleqry
                .Connection = Nothing
                .Transaction = Nothing
            End With
            RETCOD = 0
            ER_String = ""

        Catch ex As Exception
            RETCOD = 1
            ER_String = ex.Message
            If oleconnection IsNot Nothing Then oleconnection.Close()
        End Try
        Return RETCOD
    End Function
    ''' <summary>
    ''' Same as OLEWKexSQL, but against the main database.
    ''' </summary>
    Public Function OLEexSQL(ByVal SQL As String, ByRef ER_String As String) As Integer
        Dim DA As MDBDB_F
        Call Access_JetSET(DA)
        Dim oleqry As OleDb.OleDbCommand
        Dim oleconnection As OleDb.OleDbConnection
        Dim RETCOD As Integer = 0
        ER_String = ""
        Try
            oleconnection = New OleDb.OleDbConnection(DA.MDB_DBConection)
            oleqry = New OleDb.OleDbCommand(SQL, oleconnection)
            oleqry.CommandTimeout = 0
            oleconnection.Open()
            oleqry.CommandText = SQL
            oleqry.ExecuteNonQuery()
            oleconnection.Close()
            With oleqry
                .Connection = Nothing
                .Transaction = Nothing
            End With
            RETCOD = 0
            ER_String = ""
        Catch ex As Exception
            RETCOD = 1
            ER_String = ex.Message
            If oleconnection IsNot Nothing Then oleconnection.Close()
        End Try
        Return RETCOD
    End Function
    ''' <summary>
    ''' Tests only that the main database opens, returning 0, or -1 with the exception text.
    ''' </summary>
    Public Function JETDBchk(ByRef ER_String As String) As Integer
        Dim DA As MDBDB_F
        Call Access_JetSET(DA)
        Dim oleconnection As OleDb.OleDbConnection
        Dim RETCOD As Integer = 0
        ER_String = ""
        Try
            oleconnection = New OleDb.OleDbConnection(DA.MDB_DBConection)
            oleconnection.Open()
            oleconnection.Close()
            RETCOD = 0
            ER_String = ""
        Catch ex As Exception
            RETCOD = -1
            ER_String = ex.Message
        End Try
        Return RETCOD
    End Function
    ''' <summary>
    ''' Creates an empty main database file through a late-bound ADOX catalog, using the connection
    ''' string. An error that mentions existence ("存在" or "already") counts as success; any other
    ''' error is shown and gives 1. DA is ByRef, so ER_String reaches the caller.
    ''' </summary>
    Public Function Make_JETDB(ByRef DA As MDBDB_F) As Integer
        Dim objCatalog As Object
        Dim RC As Integer = 0
        Dim cat As String = DA.MDB_DBConection
        Try
            objCatalog = CreateObject("ADOX.Catalog")
            objCatalog.Create(cat)
        Catch ex As Exception
            RC = 1
            DA.ER_String = ex.Message
            Dim nerror As Integer = 0
            nerror = ex.GetHashCode
            If InStr(DA.ER_String, "存在") = 0 And InStr(DA.ER_String, "already") = 0 Then
                Dim Lmsg As String = "[" & DA.MSourceName & "]" & Space(1) & DA.ER_String
                MsgBox(Lmsg, MsgBoxStyle.Exclamation, "メッセージ")
            Else
                RC = 0
            End If
        End Try
        objCatalog = Nothing
        Return RC
    End Function
    ''' <summary>
    ''' Same open test as JETDBchk, for the work database.
    ''' </summary>
    Public Function WorkDBchk(ByRef ER_String As String) As Integer
        Dim DA As MDBDB_F
        Call Access_JetSET(DA)
        Dim oleconnection As OleDb.OleDbConnection
        Dim RETCOD As Integer = 0
        ER_String = ""
        Try
            oleconnection = New OleDb.OleDbConnection(DA.MDB_WKDBConection)
            oleconnection.Open()
            oleconnection.Close()
            RETCOD = 0
            ER_String = ""
        Catch ex As Exception
            RETCOD = -1
            ER_String = ex.Message
        End Try
        Return RETCOD
    End Function
    ''' <summary>
    ''' Creates the work database file the same way as Make_JETDB. DA is passed ByVal, so the error
    ''' text stored in DA.ER_String does not reach the caller.
    ''' </summary>
    Public Function Make_TmpDB(ByVal DA As MDBDB_F) As Integer
        Dim objCatalog As Object
        Dim RC As Integer = 0
        Dim cat As String = DA.MDB_WKDBConection
        Try
            objCatalog = CreateObject("ADOX.Catalog")
            objCatalog.Create(cat)
        Catch ex As Exception
            RC = 1
            Dim nerror As Integer = 0
            nerror = ex.GetHashCode
            DA.ER_String = ex.Message
            If InStr(DA.ER_String, "存在") = 0 And InStr(DA.ER_String, "already") = 0 Then
                Dim Lmsg As String = "[" & DA.WKMSourceName & "]" & Space(1) & DA.ER_String
                MsgBox(Lmsg, MsgBoxStyle.Exclamation, "メッセージ")
            Else
                RC = 0
            End If
        End Try
        objCatalog = Nothing
        Return RC
    End Function
    ''' <summary>
    ''' Repeats the work database creation with DA passed ByRef, so ER_String does reach the caller.
    ''' InitApplication relies on this routine's acceptance of an existing file to report the work
    ''' database status.
    ''' </summary>
    Public Function Make_JETDBWORK(ByRef DA As MDBDB_F) As Integer
        Dim objCatalog As Object
        Dim RC As Integer = 0
        Dim cat As String = DA.MDB_WKDBConection
        Try
            objCatalog = CreateObject("ADOX.Catalog")
            objCatalog.Create(cat)

        Catch ex As Exception
            RC = 1
            Dim nerror As Integer = 0
            nerror = ex.GetHashCode
            DA.ER_String = ex.Message
            If InStr(DA.ER_String, "存在") = 0 And InStr(DA.ER_String, "already") = 0 Then
                Dim Lmsg As String = "[" & DA.WKMSourceName & "]" & Space(1) & DA.ER_String
                MsgBox(Lmsg, MsgBoxStyle.Exclamation, "メッセージ")
            Else
                RC = 0
            End If
        End Try
        objCatalog = Nothing
        Return RC
    End Function
End Module
