' Loads, displays and saves the ledger detail rows (出納明細) of the current fiscal year on the
' Formm02 entry form. When the form is shown, File_Open runs a fixed sequence of opens and
' lookups: year, era, association name, carry-over, then Data_MRead. It stops at the first step
' that returns non-zero, and the form closes if any step fails. Data_MRead fills the grid meidat
' through Grid_ADD with a running balance that starts from the carry-over shown in TZenKuri, so
' TZenKuri must be filled first. OKButton_Click validates with Inp_Chk, then Data_Set walks every
' grid row and updates, inserts or deletes the matching record, using the same column positions 0
' to 10 that the cell-click pickers rely on.
Imports VB = Microsoft.VisualBasic
Imports System.Data
Imports System.Data.OleDb

Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.ReportSource
Imports CrystalDecisions.Shared

Imports WinJichi.FormSrv
Imports WinJichi.LBasClear
Imports WinJichi.LBasType
Imports WinJichi.LibMain
Partial Public Class Formm02
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Reads every 出納明細 row of DA.年度 into the main grid in 登録番号 order, joined with 費目マスタ for the 款
    ''' and 項 names, and computes each row's balance as it goes. Returns 0 on success, or 1 after
    ''' showing the exception message. On success it also writes the totals to the text boxes, and
    ''' DA.登録番号 is left at the last row's number; it is unchanged when no row exists.
    ''' </summary>
    Private Function Data_MRead(ByRef DA As 明細_F) As Integer
        Dim SEG_M1 As MDBDB_F
        Dim wt As 明細_F
        Dim dst As String
        Dim DpFLG As Integer
        Dim WCOM As OleDbCommand
        Dim MyConnection As OleDbConnection
        Dim WMyReader As OleDbDataReader
        Dim VARCHK As Integer = 0
        Dim i As Integer
        Dim K As Integer
        Dim worT As Long
        Dim S_ADDT As Long
        Dim SM_FILE As String
        Dim SQLSTR As String
        Dim SW0 As Integer = 0
        Dim Err_pos As Integer
        Dim Err_name As String
        K = 0
        i = 0
        DpFLG = 0
        WCOM = Nothing
        MyConnection = Nothing
        WMyReader = Nothing

        Dim OP_DA As 明細_F


        worT = 0
        S_ADDT = 1


        SM_FILE = "出納明細"

        ' Access_JetSET fills SEG_M1, whose connection string opens the connection below.
        Call Access_JetSET(SEG_M1)
        Call 明細_Clear(OP_DA)

        ' The carry-over comes from TZenKuri, which File_Open fills from the 繰越 record before
        ' calling this. A non-numeric box leaves OP_DA's carry-over as 明細_Clear set it.
        If IsNumeric(TZenKuri.Text) Then
            OP_DA.繰越金額 = kanmanukiL(TZenKuri.Text)
        End If

        ' Grid_Set prepares the grid before rows are added, and LRowIndex restarts so it counts
        ' only the rows added by this read.
        Call Grid_Set()
        LRowIndex = 0

        dst = SM_FILE

        SQLSTR = " SELECT "
        SQLSTR = SQLSTR & " MEI.* "

        SQLSTR = SQLSTR & ",HIM.款費目名"
        SQLSTR = SQLSTR & ",HIM.項費目名"

        SQLSTR = SQLSTR & " FROM " & dst & " AS MEI"
        ' LEFT JOIN keeps ledger rows that have no matching master entry; their name columns come
        ' back as DBNull and are skipped in the loop.
        SQLSTR = SQLSTR & " LEFT JOIN 費目マスタ AS HIM"
        SQLSTR = SQLSTR & " ON MEI.入出 = HIM.入出"
        SQLSTR = SQLSTR & " AND MEI.年度 = HIM.年度"
        SQLSTR = SQLSTR & " AND MEI.款 = HIM.款"
        SQLSTR = SQLSTR & " AND MEI.項 = HIM.項"


        ' OleDb binds ? markers by position, so the parameter name added below is not used for
        ' matching; the single value bound is the fiscal year.
        SQLSTR = SQLSTR & " WHERE MEI.年度 = ?"

        'ソート
        SQLSTR = SQLSTR & " ORDER BY MEI.登録番号"

        Try
            'データベースへの接続
            MyConnection = New OleDbConnection(SEG_M1.MDB_DBConection)

            'データの取り出しコマンド
            WCOM = New OleDbCommand(SQLSTR, MyConnection)
            WCOM.Parameters.AddWithValue("@年度", DA.年度)
            ' A CommandTimeout of 0 lets the query wait without a time limit.
            WCOM.CommandTimeout = 0

            'データベース接続を開く
            MyConnection.Open()

            'データの読み取りを実行
            WMyReader = WCOM.ExecuteReader()

            DpFLG = 0
            Do While WMyReader.Read()
                DpFLG = 0

                Call 明細_Copy(wt, WMyReader)

                If Not IsDBNull(WMyReader("款費目名")) Then
                    wt.款費目名 = WMyReader("款費目名")
                End If
                If Not IsDBNull(WMyReader("項費目名")) Then
                    wt.項費目名 = WMyReader("項費目名")
                End If

                ' The first row starts from the carry-over and each later row from the previous
                ' balance, so balances follow 登録番号 order, not date order. Example: carry-over
                ' 10,000 and row 1 income 3,000 give 13,000; row 2 expense 5,000 then gives 8,000.
                If SW0 = 0 Then
                    worT = OP_DA.繰越金額 + wt.収入金額 - wt.支出金額
                    wt.差引残額 = worT
                    SW0 = 1
                Else
                    wt.差引残額 = worT + wt.収入金額 - wt.支出金額
                    worT = wt.差引残額
                End If

                ' Stored 登録番号 values are kept as read, so grid rows match their stored entries. Only
                ' a missing (0) value takes the 1-based read position (1, 2, 3, …) before Grid_ADD.
                If wt.登録番号 = 0 Then wt.登録番号 = S_ADDT
                S_ADDT = S_ADDT + 1
                Call Grid_ADD(wt)

                ' These totals feed Text_DSP; their final difference equals the last running
                ' balance.
                OP_DA.収入金額 = OP_DA.収入金額 + wt.収入金額
                OP_DA.支出金額 = OP_DA.支出金額 + wt.支出金額

                ' DA is ByRef, so the caller receives the number of the last row read; File_Open
                ' passes it on to Grid_TOADD.
                DA.登録番号 = wt.登録番号

                LRowIndex = LRowIndex + 1
            Loop

            WMyReader.Close()
            'データベース接続を閉じる
            MyConnection.Close()


            WCOM.Connection = Nothing
            WCOM.Transaction = Nothing

            wt.ER_String = ""

        Catch E As Exception
            ' Any failure in opening, reading or copying sets the result to 1 and shows the
            ' message; rows already added to the grid stay there and the totals are not shown.
            DpFLG = 1
            wt.ER_String = E.Message
            MessageBox.Show(wt.ER_String, "メッセージ")
        Finally
            ' Closing again here releases the reader and connection even when an exception skipped
            ' the closes inside the Try block.
            If WMyReader IsNot Nothing Then WMyReader.Close()
            If MyConnection IsNot Nothing Then MyConnection.Close()
        End Try


        ' Totals and the starting current cell (row 0, date column 1) are set only after a
        ' successful read.
        If DpFLG = 0 Then
            OP_DA.差引残額 = OP_DA.繰越金額 + OP_DA.収入金額 - OP_DA.支出金額
            Call Text_DSP(OP_DA)
            meidat.CurrentCell = meidat.Item(1, 0)
        End If

        Data_MRead = DpFLG
    End Function
    ''' <summary>
    ''' Runs the same query and balance logic as Data_MRead but fills the second grid through
    ''' Grid_LSet and Grid_LADD. The carry-over is not taken from TZenKuri, so balances start from
    ''' whatever 明細_Clear leaves in OP_DA. 登録番号 values are passed on exactly as stored, and the
    ''' totals are accumulated but not displayed. Returns 0 on success or 1 after an exception, like
    ''' Data_MRead.
    ''' </summary>
    Private Function Data_LMRead(ByRef DA As 明細_F) As Integer
        Dim SEG_M1 As MDBDB_F
        Dim wt As 明細_F
        Dim dst As String
        Dim DpFLG As Integer
        Dim WCOM As OleDbCommand
        Dim MyConnection As OleDbConnection
        Dim WMyReader As OleDbDataReader
        Dim VARCHK As Integer = 0
        Dim i As Integer
        Dim K As Integer
        Dim worT As Long
        Dim S_ADDT As Long
        Dim SM_FILE As String
        Dim SQLSTR As String
        Dim SW0 As Integer = 0
        Dim Err_pos As Integer
        Dim Err_name As String
        K = 0
        i = 0
        DpFLG = 0
        WCOM = Nothing
        MyConnection = Nothing
        WMyReader = Nothing

        Dim OP_DA As 明細_F


        worT = 0
        S_ADDT = 0


        SM_FILE = "出納明細"

        Call Access_JetSET(SEG_M1)
        Call 明細_Clear(OP_DA)


        Call Grid_LSet()
        LRowIndex = 0

        dst = SM_FILE

        SQLSTR = " SELECT "
        SQLSTR = SQLSTR & " MEI.* "

        SQLSTR = SQLSTR & ",HIM.款費目名"
        SQLSTR = SQLSTR & ",HIM.項費目名"

        SQLSTR = SQLSTR & " FROM " & dst & " AS MEI"
        SQLSTR = SQLSTR & " LEFT JOIN 費目マスタ AS HIM"
        SQLSTR = SQLSTR & " ON MEI.入出 = HIM.入出"
        SQLSTR = SQLSTR & " AND MEI.年度 = HIM.年度"
        SQLSTR = SQLSTR & " AND MEI.款 = HIM.款"
        SQLSTR = SQLSTR & " AND MEI.項 = HIM.項"

        SQLSTR = SQLSTR & " WHERE MEI.年度 = ?"

        'ソート
        SQLSTR = SQLSTR & " ORDER BY MEI.登録番号"


        Try
            'データベースへの接続
            MyConnection = New OleDbConnection(SEG_M1.MDB_DBConection)

            'データの取り出しコマンド
            WCOM = New OleDbCommand(SQLSTR, MyConnection)
            WCOM.Parameters.AddWithValue("@年度", DA.年度)
            WCOM.CommandTimeout = 0

            'データベース接続を開く
            MyConnection.Open()

            'データの読み取りを実行
            WMyReader = WCOM.ExecuteReader()

            DpFLG = 0
            Do While WMyReader.Read()
                DpFLG = 0

                Call 明細_Copy(wt, WMyReader)

                If Not IsDBNull(WMyReader("款費目名")) Then
                    wt.款費目名 = WMyReader("款費目名")
                End If
                If Not IsDBNull(WMyReader("項費目名")) Then
                    wt.項費目名 = WMyReader("項費目名")
                End If

                If SW0 = 0 Then
                    worT = OP_DA.繰越金額 + wt.収入金額 - wt.支出金額
                    wt.差引残額 = worT
                    SW0 = 1
                Else
                    wt.差引残額 = worT + wt.収入金額 - wt.支出金額
                    worT = wt.差引残額
                End If

                Call Grid_LADD(wt)

                OP_DA.収入金額 = OP_DA.収入金額 + wt.収入金額
                OP_DA.支出金額 = OP_DA.支出金額 + wt.支出金額

                DA.登録番号 = wt.登録番号

                LRowIndex = LRowIndex + 1
            Loop

            WMyReader.Close()
            'データベース接続を閉じる
            MyConnection.Close()

            WCOM.Connection = Nothing
            WCOM.Transaction = Nothing

            wt.ER_String = ""

        Catch E As Exception
            DpFLG = 1
            wt.ER_String = E.Message
            MessageBox.Show(wt.ER_String, "メッセージ")
        Finally
            If WMyReader IsNot Nothing Then WMyReader.Close()
            If MyConnection IsNot Nothing Then MyConnection.Close()
        End Try

        Data_LMRead = DpFLG
    End Function


    ''' <summary>
    ''' Inserts each grid row for DA.年度 as a new 出納明細 record through 明細_GINS, without looking up or
    ''' removing existing records. Rows whose 起票日 year is before 1950 are skipped. The first
    ''' non-zero result from 明細_GINS stops the loop and is returned, and rows inserted before it
    ''' remain.
    ''' </summary>
    Private Function Data_更新(ByVal DA As 明細_F) As Integer
        Dim SEG_M1 As MDBDB_F
        Dim RET As Integer
        Dim WK0 As 明細_F
        Dim SM_FILE As String
        Dim St_yy As Long
        Dim timestamp As String
        Dim SW0 As Integer = 0
        Dim i, j, K, l, m As Integer
        Dim R_CNT As Long
        Dim worT As Long
        Dim S_ADDT As Long
        Dim work As 明細_F
        Dim ASTF As OleDbParameter
        Dim COLS As Integer

        RET = 0
        SW0 = 0
        K = 0
        l = 0
        RET = 0
        j = 0
        worT = 1
        SM_FILE = "出納明細"

        Call Access_JetSET(SEG_M1)

        With meidat
            For K = 0 To .RowCount - 1
                Call 明細_Clear(work)

                work.年度 = DA.年度

                ' Columns are read by position: 0 登録番号, 1 起票日, 2 収入/支出 label, 3 款, 4 項, 5 and 6
                ' names, 7 摘要, 8 income, 9 expense, 10 balance. Reordering the grid columns
                ' changes what is saved.
                l = K
                j = 0
                If IsNumeric(.Item(j, l).Value) Then
                    work.登録番号 = kanmanukiL(.Item(j, l).Value)
                End If


                j = 1
                ' When the cell does not hold a date, the year test below sees this placeholder
                ' time value.
                work.起票日 = "00:00:00"
                If IsDate(.Item(j, l).Value) Then
                    timestamp = .Item(j, l).Value
                    work.起票日 = timestamp
                End If

                j = 2
                ' Any label other than 支出, including a blank cell, is saved as 0 (income).
                work.入出 = 0
                If Trim(.Item(j, l).Value) = "収入" Then
                    work.入出 = 0
                End If
                If Trim(.Item(j, l).Value) = "支出" Then
                    work.入出 = 1
                End If

                j = 3
                If IsNumeric(.Item(j, l).Value) Then
                    work.款 = kanmanukiL(.Item(j, l).Value)
                End If
                j = 4
                If IsNumeric(.Item(j, l).Value) Then
                    work.項 = kanmanukiL(.Item(j, l).Value)
                End If

                j = 5
                work.款費目名 = Trim(.Item(j, l).Value)
                j = 6
                work.項費目名 = Trim(.Item(j, l).Value)

                j = 7
                work.摘要 = Trim(.Item(j, l).Value)


                j = 8
                If IsNumeric(.Item(j, l).Value) Then
                    work.収入金額 = kanmanukiL(.Item(j, l).Value)
                End If
                j = 9
                If IsNumeric(.Item(j, l).Value) Then
                    work.支出金額 = kanmanukiL(.Item(j, l).Value)
                End If
                j = 10
                If IsNumeric(.Item(j, l).Value) Then
                    work.差引残額 = kanmanukiL(.Item(j, l).Value)
                End If
                WK0 = work


                RET = 0
                R_CNT = 0
                ' Format with yyyy followed by Val turns the date into a year number; a year below
                ' 1950 marks the row as not to be saved.
                If Val(Format(work.起票日, "yyyy")) < 1950 Then
                    R_CNT = 1
                End If

                If R_CNT = 0 Then
                    RET = 明細_GINS(work)
                End If


                If RET = 0 Then
                Else
                    Exit For
                End If
            Next K
        End With

        Data_更新 = RET
    End Function
    ''' <summary>
    ''' Saves the grid row by row for DA.年度. Each row is rebuilt from its cells, checked, then
    ''' looked up with 明細_Ginput to choose between update, insert and delete. Returns 0 when every
    ''' row succeeds; otherwise it stops at the first non-zero result and returns it, and rows
    ''' handled earlier are not rolled back here.
    ''' </summary>
    Private Function Data_Set(ByVal DA As 明細_F) As Integer
        Dim SEG_M1 As MDBDB_F
        Dim RET As Integer
        Dim G_RET As Integer
        Dim WK0 As 明細_F
        Dim SM_FILE As String
        Dim St_yy As Long
        Dim timestamp As String
        Dim SW0 As Integer = 0
        Dim i, j, K, l, m As Integer
        Dim R_CNT As Long
        Dim worT As Long
        Dim S_ADDT As Long
        Dim work As 明細_F
        Dim ASTF As OleDbParameter
        Dim COLS As Integer

        RET = 0
        SW0 = 0
        K = 0
        l = 0
        RET = 0
        j = 0
        worT = 1
        SM_FILE = "出納明細"

        Call Access_JetSET(SEG_M1)


        With meidat
            For K = 0 To .RowCount - 1
                Call 明細_Clear(work)

                work.年度 = DA.年度

                ' Column positions are the same as in Data_更新 and must match the grid layout.
                l = K
                j = 0
                If IsNumeric(.Item(j, l).Value) Then
                    work.登録番号 = kanmanukiL(.Item(j, l).Value)
                End If


                j = 1
                work.起票日 = "00:00:00"
                If IsDate(.Item(j, l).Value) Then
                    timestamp = .Item(j, l).Value
                    work.起票日 = timestamp
                End If

                j = 2
                work.入出 = 0
                If Trim(.Item(j, l).Value) = "収入" Then
                    work.入出 = 0
                End If
                If Trim(.Item(j, l).Value) = "支出" Then
                    work.入出 = 1
                End If

                j = 3
                If IsNumeric(.Item(j, l).Value) Then
                    work.款 = kanmanukiL(.Item(j, l).Value)
                End If
                j = 4
                If IsNumeric(.Item(j, l).Value) Then
                    work.項 = kanmanukiL(.Item(j, l).Value)
                End If

                j = 5
                work.款費目名 = Trim(.Item(j, l).Value)
                j = 6
                work.項費目名 = Trim(.Item(j, l).Value)

                j = 7
                work.摘要 = Trim(.Item(j, l).Value)


                j = 8
                If IsNumeric(.Item(j, l).Value) Then
                    work.収入金額 = kanmanukiL(.Item(j, l).Value)
                End If
                j = 9
                If IsNumeric(.Item(j, l).Value) Then
                    work.支出金額 = kanmanukiL(.Item(j, l).Value)
                End If
                j = 10
                If IsNumeric(.Item(j, l).Value) Then
                    work.差引残額 = kanmanukiL(.Item(j, l).Value)
                End If
                WK0 = work


                RET = 0
                R_CNT = 0
                ' A row fails the check when its year is before 1950, 款 is zero or negative, or 項
                ' or 入出 is negative. Example: a row whose 款 cell holds 0 fails on the 款 test.
                If Val(Format(work.起票日, "yyyy")) < 1950 Then
                    R_CNT = 1
                End If
                If work.入出 < 0 Then
                    R_CNT = 1
                End If
                If work.款 <= 0 Then
                    R_CNT = 1
                End If
                If work.項 < 0 Then
                    R_CNT = 1
                End If


                ' For a valid row, 明細_Ginput returning 0 means a stored record exists, so it is
                ' updated; any other result inserts a new record. The lookup is given WK0 and the
                ' write is given work.
                If R_CNT = 0 Then
                    G_RET = 明細_Ginput(WK0)
                    If G_RET = 0 Then
                        RET = 明細_GUPD(work)
                    Else
                        RET = 明細_GINS(work)
                    End If
                Else
                    ' An invalid row is deleted only when a stored record is found. An invalid row
                    ' with nothing stored is ignored and RET stays 0. Example: setting 款 to 0 on
                    ' an existing row removes that record on save.
                    G_RET = 明細_Ginput(WK0)
                    If G_RET = 0 Then
                        RET = 明細_GDEL(work)
                    End If
                End If


                If RET = 0 Then
                Else
                    Exit For
                End If
            Next K
        End With

        Data_Set = RET
    End Function


    ''' <summary>
    ''' Enables or disables the OK and End buttons together; OKButton_Click turns them off while
    ''' saving.
    ''' </summary>
    Private Sub Button_VB(ByVal mode As Boolean)
        OKButton.Enabled = mode
        EndButton.Enabled = mode
    End Sub
    ''' <summary>
    ''' Shows the association name that File_Open step 4 read into L名称_S.
    ''' </summary>
    Private Sub Title_Dsp()
        With TName
            .Text = Trim(L名称_S.自治会名)
        End With
    End Sub


    ''' <summary>
    ''' Runs steps 0 to 13 in order and stops at the first step that leaves RET non-zero, returning
    ''' that value; Formm02_Shown closes the form on non-zero. Later steps depend on earlier ones.
    ''' The year record from step 1 supplies the start date for the era in step 3 and the year for
    ''' the carry-over and detail lookups. TZenKuri, filled in step 7, supplies the starting balance
    ''' for Data_MRead in step 11.
    ''' </summary>
    Private Function File_Open() As Integer
        Dim RET As Integer
        Dim L費目_S As 費目_F
        Dim SM_FILE As String
        Dim L繰越_S As 繰越_F
        Dim L明細_S As 明細_F
        Dim SEG_M1 As MDBDB_F

        Dim wtim As Date
        Dim Dp_Flg, i As Integer
        i = 0
        SM_FILE = ""

        RET = 0
        wtim = "00:00:00"
        Dp_Flg = 0

        For i = 0 To 13
            Select Case i
                Case 0
                    Call 年度_Clear(L年度_S)
                    RET = JichiHDAO03_Open(SM_FILE, 0)
                Case 1
                    L年度_S.SELECT_NO = 1
                    L年度_S.NOW_FLG = 1
                    RET = 年度_Ginput(L年度_S)
                    ' The year lookup uses SELECT_NO 1 and NOW_FLG 1; on failure a prompt is shown
                    ' and the sequence ends.
                    If RET <> 0 Then
                        MsgBox("対象年度を設定して下さい。", MsgBoxStyle.Exclamation, "メッセージ")
                    End If

                Case 2
                    Call 年度_Dsp(L年度_S)

                Case 3
                    Call 和暦_Clear(L和暦_S)
                    RET = 和暦DAO_Open(SM_FILE, 0)
                    L和暦_S.年号NO = 和暦_Retdb(L年度_S.開始年月日, L和暦_S.和暦日付, 1)
                    L和暦_S.和暦名 = 和号_Ret(L和暦_S.年号NO)

                Case 4
                    RET = JichiHDAO05_Open(SM_FILE, 0)
                    If RET = 0 Then
                        RET = 名称_Ginput(L名称_S)
                        ' An empty association name counts as a failure even when the lookup
                        ' succeeded, so the form cannot open until a name is registered.
                        If Len(Trim(L名称_S.自治会名)) = 0 And RET = 0 Then
                            RET = 1
                        End If
                    End If

                    If RET <> 0 Then
                        MsgBox("自治会名称を先に登録して下さい。", MsgBoxStyle.Exclamation, "メッセージ")
                    Else
                        Call Title_Dsp()
                    End If

                Case 5
                    RET = JichiHDAO04_Open(SM_FILE, 0)

                Case 6
                    Call 繰越_Clear(L繰越_S)
                    L繰越_S.年度 = L年度_S.年度
                    RET = 繰越_Ginput(L繰越_S)
                    ' The carry-over lookup result is discarded, so a missing 繰越 record does not
                    ' stop the sequence; step 7 then shows whatever L繰越_S holds.
                    RET = 0

                Case 7
                    Call Text_kuDSP(L繰越_S)

                Case 8
                    RET = JichiHDAO01_Open(SM_FILE, 0)
                    L費目_S.入出 = OGATA_INOUT
                    L費目_S.年度 = L年度_S.年度


                Case 9
                    RET = JichiDAO01_Open(SM_FILE, 0)


                Case 10
                    Call 明細_Clear(L明細_S)
                    L明細_S.入出 = OGATA_INOUT
                    L明細_S.年度 = L年度_S.年度

                Case 11
                    ' The result of Data_MRead is overwritten by Grid_TOADD, so a read error alone
                    ' does not end the sequence. Grid_TOADD receives the 登録番号 that the read left
                    ' in L明細_S.
                    RET = Data_MRead(L明細_S)
                    RET = Grid_TOADD(L明細_S)

                Case 12
                    RET = 件数_Chk()


            End Select
            If RET <> 0 Then
                Exit For
            End If
        Next i
        File_Open = RET
    End Function

    ''' <summary>
    ''' Writes the prior-year carry-over into TZenKuri, formatted with kanma to the box's MaxLength;
    ''' Data_MRead later parses this text back with kanmanukiL.
    ''' </summary>
    Private Sub Text_kuDSP(ByVal DA As 繰越_F)
        Dim i As Integer
        i = 0
        With TZenKuri
            .Text = kanma(DA.前年繰越額, .MaxLength, 0)
        End With
    End Sub
    ''' <summary>
    ''' Shows the carry-over, income total, expense total and closing balance computed by
    ''' Data_MRead, each formatted with kanma to its box's MaxLength.
    ''' </summary>
    Private Sub Text_DSP(ByVal DA As 明細_F)
        Dim i As Integer
        i = 0

        With TZenKuri
            .Text = kanma(DA.繰越金額, .MaxLength, 0)
        End With

        With TInGak
            .Text = kanma(DA.収入金額, .MaxLength, 0)
        End With

        With TOutGak
            .Text = kanma(DA.支出金額, .MaxLength, 0)
        End With

        With TJiKuri
            .Text = kanma(DA.差引残額, .MaxLength, 0)
        End With

    End Sub
    ''' <summary>
    ''' Sets up the form's controls at load. The amount and header boxes are cleared and made
    ''' read-only. Each listed control gets the next TabIndex in the order written (0, 1, 2, …) with
    ''' TabStop off, and tooltips are attached.
    ''' </summary>
    Private Sub Text_Act()
        Dim i As Integer
        i = 0

        ToolTip1 = New ToolTip()
        With TZenKuri
            .Text = ""
            .TabIndex = i
            .TabStop = False
            .ReadOnly = True
            i = i + 1
        End With
        With TInGak
            .Text = ""
            .TabIndex = i
            .TabStop = False
            .ReadOnly = True
            i = i + 1
        End With
        With TOutGak
            .Text = ""
            .TabIndex = i
            .TabStop = False
            .ReadOnly = True
            i = i + 1
        End With
        With TJiKuri
            .Text = ""
            .TabIndex = i
            .TabStop = False
            .ReadOnly = True
            i = i + 1
        End With

        ' Starts in cell-selection mode; Row_Chk_Click changes the label, colour and grid
        ' SelectionMode when the box is toggled.
        With Row_Chk
            .Text = "列選択モード"
            .Checked = False
            .BackColor = System.Drawing.Color.LightGoldenrodYellow
            .TabIndex = i
            .TabStop = False
            i = i + 1
        End With
        ' The mode checkbox reuses LBL0's text as its tooltip.
        ToolTip1.SetToolTip(Row_Chk, LBL0.Text)

        With TName
            .Text = ""
            .TabIndex = i
            .TabStop = False
            .ReadOnly = True
            i = i + 1
        End With

        With MonthCalendar
            .Height = 346
            .Width = 444
            .TabIndex = i
            .TabStop = False
            i = i + 1
        End With

        With Kan_LIst
            .TabIndex = i
            .TabStop = False
            i = i + 1
        End With
        With Kou_LIst
            .TabIndex = i
            .TabStop = False
            i = i + 1
        End With

        With OKButton
            .TabIndex = i
            .TabStop = False
            i = i + 1
        End With
        ToolTip1.SetToolTip(OKButton, "入力済みの[出納明細]情報をデータベースに更新します。")
        With EndButton
            .TabIndex = i
            .TabStop = False
            i = i + 1
        End With

        With KACLSButton
            .TabIndex = i
            .TabStop = False
            i = i + 1
        End With
        With KOCLSButton
            .TabIndex = i
            .TabStop = False
            i = i + 1
        End With


        With meidat
            .TabIndex = i
            .TabStop = False
            i = i + 1
        End With
        ToolTip1.SetToolTip(meidat, "[出納明細]情報を入力します。")


        With ManuButton
            .TabIndex = i
            .TabStop = False
            i = i + 1
        End With

        With TNendo
            .Text = ""
            .TabIndex = i
            .TabStop = False
            .ReadOnly = True
            i = i + 1
        End With
        With THani
            .Text = ""
            .TabIndex = i
            .TabStop = False
            .ReadOnly = True
            i = i + 1
        End With

        With LButton
            .TabIndex = i
            .TabStop = False
            i = i + 1
        End With
        With LLBMSG
            .Text = ""
            .TabIndex = i
            .TabStop = False
            i = i + 1
        End With
        With ClsButton
            .TabIndex = i
            .TabStop = False
            i = i + 1
        End With

    End Sub
    ''' <summary>
    ''' Validation is turned off as the mouse goes down, before focus moves to the button. The
    ''' focused control, such as a grid cell, then does not run its Validating handler, so closing
    ''' is not held up by it.
    ''' </summary>
    Private Sub EndButton_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles EndButton.MouseDown
        EndButton.CausesValidation = False
    End Sub
    Private Sub EndButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles EndButton.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Resets setting(0) to setting(5), sets LOAD_FLG, lays out the form, and prepares both grids
    ''' and the buttons. The wait cursor set at the end stays until Formm02_Shown finishes
    ''' File_Open.
    ''' </summary>
    Private Sub Formm02_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim i As Integer

        i = 0

        For i = 0 To 5
            setting(i) = 0
        Next


        LOAD_FLG = 1
        Call Form_Set(Me, 2)

        Call Text_Act()
        Call List_VB(0)
        Call Frame_VB(0)


        Call Grid_LSet()
        Call Grid_Set()
        Call Button_VB(True)

        Cursor = Cursors.WaitCursor
    End Sub


    ''' <summary>
    ''' File_Open runs only after the form has been shown; any non-zero result closes the form, and
    ''' the cursor is restored either way.
    ''' </summary>
    Private Sub Formm02_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        Dim RET As Integer
        Dim d As Integer

        RET = File_Open()
        Cursor = Cursors.Default

        If RET = 0 Then
            ' Errors while moving focus are ignored for the rest of this handler.
            On Error Resume Next
            OKButton.Focus()
            meidat.Select()

        Else
            Me.Close()
        End If
    End Sub


    ''' <summary>
    ''' Inp_Chk must return 0, and it fills wk, whose 年度 Data_Set stamps on every saved row. The
    ''' confirmation defaults to No. The buttons are disabled during the save and re-enabled
    ''' whatever Data_Set returns, and only success is reported here.
    ''' </summary>
    Private Sub OKButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OKButton.Click
        Dim Ret As Integer
        Dim ANS As Integer
        Dim wk As 明細_F
        Dim i As Integer
        Dim Msg_str(4) As String
        Dim wtim As Date
        i = 0


        Event_chk = 0
        Ret = Inp_Chk(wk)
        If Ret <> 0 Then
            Exit Sub
        End If

        ANS = MsgBox("入力情報を更新しますか？。", MsgBoxStyle.DefaultButton2 + MsgBoxStyle.YesNo + MsgBoxStyle.Question, "確認")
        If ANS = MsgBoxResult.Yes Then
            Cursor = Cursors.WaitCursor
            Call Button_VB(False)

            Ret = Data_Set(wk)
            If Ret = 0 Then
                MsgBox("更新しました。", MsgBoxStyle.Exclamation, "メッセージ")
            End If

            Cursor = Cursors.Default
            Call Button_VB(True)
        End If

    End Sub


    ''' <summary>
    ''' Checked selects whole rows and unchecked selects single cells; the label and colour show the
    ''' current mode.
    ''' </summary>
    Private Sub Row_Chk_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Row_Chk.Click
        With Row_Chk
            If .Checked = False Then
                .Text = "列選択モード"
                .BackColor = System.Drawing.Color.LightGoldenrodYellow
                meidat.SelectionMode = DataGridViewSelectionMode.CellSelect
            Else
                .Text = "行選択モード"
                .BackColor = System.Drawing.Color.Gold
                meidat.SelectionMode = DataGridViewSelectionMode.FullRowSelect
            End If
        End With
    End Sub

    ''' <summary>
    ''' Opens the picker for the clicked column. Column 1 (date) shows the calendar, column 3 loads
    ''' the 款 list and column 4 the 項-level list. Both lists are built for the row's 入出 from 入出_CHK,
    ''' which is also kept in L入出; any other column calls List_VB(0). The Visible checks stop a list
    ''' from being rebuilt while its panel is already shown.
    ''' </summary>
    Private Sub meidat_CellClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles meidat.CellClick
        Dim KOU As 費目_F
        Dim COM_K1 As Integer
        Dim COM_K2 As Integer
        Dim ARI As Integer = 1
        Dim wtim As Object
        Dim R_FLG As Integer = 0

        wtim = meidat.CurrentCell.Value
        COM_K1 = meidat.CurrentCell.ColumnIndex
        COM_K2 = meidat.CurrentCell.RowIndex
        L入出 = 入出_CHK(COM_K2)

        Select Case COM_K1
            Case 1   '起票日 

                If MonthCalendar.Visible = False Then
                    Call List_VB(3)
                End If

            Case 3   '款


                If GP1.Visible = False Then
                    L入出 = 入出_CHK(COM_K2)
                    KOU.入出 = L入出
                    ARI = 款_Aditm(KOU)
                    Call List_VB(1)
                End If

            Case 4   '項

                If GP2.Visible = False Then
                    L入出 = 入出_CHK(COM_K2)
                    KOU.入出 = L入出
                    KOU.H_LEVEL = 0
                    ARI = 款費目_Input(KOU, 0)
                    Call List_VB(2)
                End If


            Case Else
                Call List_VB(0)
        End Select
    End Sub


    ''' <summary>
    ''' Handling DataError stops the grid from showing its default error dialog when a cell value
    ''' cannot be converted or committed.
    ''' </summary>
    Private Sub meidat_DataError(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewDataErrorEventArgs) Handles meidat.DataError
        e.Cancel = False
    End Sub

End Class
