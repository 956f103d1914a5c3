''' <summary>
''' Builds, edits and prints a yearly 決算書 from the Access data reached through Access_JetSET, and
''' shows it in the meidat grid. On Shown, File_Open opens the DAO tables, fills the shared L年度_S,
''' L和暦_S and L名称_S and reloads any saved 決算書 rows for the year, and File_POpen opens the print
''' side; if either fails, the form closes. OKButton rebuilds everything in a fixed order:
''' Meisai_Read and Meisai_TotalRead roll 出納明細 sums into 費目 and 繰越 records, Data_Set writes 決算書 rows
''' and the grid from 費目マスタ, and Data_繰越 updates this year's and next year's 繰越. UPDButton writes
''' the edited grid back through Data_UPD, and PriButton builds the closing text, copies 決算書 into
''' the print table and calls the report. Each step returns 0 on success, and a nonzero result stops
''' the chain that called it.
''' </summary>
Public Class FormP04
    Private ToolTip1 As ToolTip
    ''' <summary>
    ''' Current year record, filled in File_Open by 年度_Ginput; its 年度 and 開始年月日 drive Inp_Chk, the
    ''' title and the 和暦 dates built in Data_繰越文字.
    ''' </summary>
    Private L年度_S As LBasType.年度_F
    ''' <summary>
    ''' 和暦 name and date text for L年度_S.開始年月日, set in File_Open step 3; Title_Dsp and Data_繰越文字 use
    ''' only the first two characters of 和暦日付.
    ''' </summary>
    Private L和暦_S As LBasType.和暦_F
    ''' <summary>
    ''' Holds the 自治会名 read in File_Open step 4; a blank name there counts as a failure and closes
    ''' the form.
    ''' </summary>
    Private L名称_S As LBasType.名称_F
    Private EnKey_Chk As Integer = 0
    ''' <summary>
    ''' Set to 0 by the OK, UPD and Pri handlers and set by StopButton_Click; only Data_PSet reads
    ''' it, between rows.
    ''' </summary>
    Private Event_chk As Integer = 0
    ''' <summary>
    ''' Six entries, indexes 0 to 5, all zeroed in FormP04_Load.
    ''' </summary>
    Private setting(5) As Integer
    '*********************************************************
    Private Function Grid_DELSet(ByVal SROW As Integer) As Integer
        Dim Wrk1 As String = ""
        Dim Grid_Err As Integer = 0
        With meidat
            Try
                .Rows.Remove(.Rows(SROW))
            Catch ex As Exception
                Wrk1 = Trim(ex.Message)
                Grid_Err = 1

            End Try
        End With
        Return (Grid_Err)
    End Function

    '********************************************
    '* Grit Set & Callback Function             *
    '********************************************
    Private Sub Grid_ADD(ByVal DA As LBasType.費目_F)
        Dim wrk_in As String = ""
        Dim wrk_szk As String = ""

        ' 入出 1 is shown as 支出 and every other value as 収入; Data_UPD maps the text back and turns
        ' only 支出 into 1.
        wrk_in = "収入"
        If DA.入出 = 1 Then wrk_in = "支出"

        With meidat
            ' Money columns go through kanma with width 11 and 0 decimals, and the 款 column goes
            ' through skanma with width 3. Data_UPD relies on IsNumeric and kanmanukiL to read
            ' these cells back.
            .Rows.Add(CStr(DA.行番号), wrk_in _
                         , skanma(CStr(DA.款), 3, 0) _
                         , Trim(DA.款費目名) _
                         , kanma(CStr(DA.款予算額), 11, 0) _
                         , kanma(CStr(DA.款決算額), 11, 0) _
                         , kanma(CStr(DA.款決算増減), 11, 0) _
                         , Trim(DA.説明))

        End With
    End Sub

    '*************************************************************
    '* Grit Set Clear                                            *
    '*************************************************************
    Private Sub Grid_Clear()
        With meidat
            .Columns.Clear()
            .Rows.Clear()
        End With
    End Sub

    '*************************************************************
    '* Grit Set                                                  *
    '*************************************************************
    Private Sub Grid_Set()

        Dim mode As Integer = 0     ' mode = 1 --> 文字型 2 --> 数字型  3 -->コンボ 

        Dim i As Integer = 0
        ' colmax is the last index, so ReDim GRID_col(colmax) gives eight columns, 0 to 7, in the
        ' order 行番号, 入出, 費目, 費目名称, 予算額, 決算額, 増減, 説明. Grid_ADD and Data_UPD both depend on that
        ' order.
        Dim colmax As Integer = 7

        Dim GRID_col() As DataGridViewTextBoxColumn
        ' Called at the start of each load, so rows already in the grid are discarded along with
        ' the old columns.
        Grid_Clear()
        With meidat
            Try

                .Font = New Font("ＭＳ ゴシック", 10)
                .SelectionMode = DataGridViewSelectionMode.CellSelect
                .RowHeadersVisible = False
                .AutoGenerateColumns = False            ' 自動的に列が作成されることを禁ずる
                .AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.None
                ReDim GRID_col(colmax)
                i = 0 '1:行番号
                GRID_col(i) = New DataGridViewTextBoxColumn
                GRID_col(i).DataPropertyName = "行番号"
                GRID_col(i).HeaderText = "行番号"
                GRID_col(i).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                GRID_col(i).Width = 30

                i = i + 1  '2:入出
                GRID_col(i) = New DataGridViewTextBoxColumn
                GRID_col(i).DataPropertyName = "入出"
                GRID_col(i).HeaderText = "入出"
                GRID_col(i).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                GRID_col(i).Width = 40

                i = i + 1  '3:費目
                GRID_col(i) = New DataGridViewTextBoxColumn
                GRID_col(i).DataPropertyName = "費目"
                GRID_col(i).HeaderText = "費目"
                GRID_col(i).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                GRID_col(i).Width = 40
                i = i + 1  '4:費目名称
                GRID_col(i) = New DataGridViewTextBoxColumn
                GRID_col(i).DataPropertyName = "費目名称"
                GRID_col(i).HeaderText = "費目名称"
                GRID_col(i).Width = 120
                i = i + 1  '5:予算額
                GRID_col(i) = New DataGridViewTextBoxColumn
                GRID_col(i).DataPropertyName = "予算額"
                GRID_col(i).HeaderText = "予算額"
                GRID_col(i).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                GRID_col(i).Width = 110
                i = i + 1  '6:決算額
                GRID_col(i) = New DataGridViewTextBoxColumn
                GRID_col(i).DataPropertyName = "決算額"
                GRID_col(i).HeaderText = "決算額"
                GRID_col(i).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                GRID_col(i).Width = 110

                i = i + 1  '7:増減額
                GRID_col(i) = New DataGridViewTextBoxColumn
                GRID_col(i).DataPropertyName = "増減"
                GRID_col(i).HeaderText = "増減"
                GRID_col(i).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                GRID_col(i).Width = 110

                i = i + 1  '8:説明
                GRID_col(i) = New DataGridViewTextBoxColumn
                GRID_col(i).DataPropertyName = "説明"
                GRID_col(i).HeaderText = "説明"

                GRID_col(i).Width = 600
                '**********************************************
                '* ｸﾞﾘｯﾄﾞﾃｰﾌﾞﾙｽﾀｲﾙ を ColumnStyle に追加する。 *
                '**********************************************

                For i = 0 To colmax
                    .Columns.Add(GRID_col(i))
                Next
                ' Freezing column 2 also holds columns 0 and 1 in place, so 行番号, 入出 and 費目 stay
                ' visible while the wide 説明 column scrolls.
                .Columns(2).Frozen = True
            Catch ex As Exception
                ' A failure while building columns is only reported, and the caller carries on
                ' with whatever columns were added.
                MessageBox.Show(ex.ToString(), "Grid_Setで例外発生")
            End Try
        End With
    End Sub

    ''' <summary>
    ''' Shows the year in TNendo, padded to that box's MaxLength, and shows the period in THani as
    ''' 開始年月日 ～ 終了年月日 in yyyy/MM/dd form.
    ''' </summary>
    Private Sub 年度_Dsp(ByVal DA As LBasType.年度_F)
        With TNendo
            .Text = skanma(DA.年度, .MaxLength, 0)
        End With
        With THani
            .Text = Format(DA.開始年月日, "yyyy/MM/dd") & " ～ " & Format(DA.終了年月日, "yyyy/MM/dd")
        End With
    End Sub

    Private Sub ManuButton_Click(sender As System.Object, e As System.EventArgs) Handles ManuButton.Click
        HELP_Read(Me)
    End Sub
    ''' <summary>
    ''' Passes the report file name and the print table name to Report_Out and returns its result.
    ''' PriButton_Click calls it only after Data_PSet returned 0, and it does not look at the value.
    ''' </summary>
    Private Function Print_Out(PtblName As String, NameRPT As String) As Integer

        Dim Retcd As Integer = 0
        ''''************************************************
        ''''* Crystal Report 作成                          *
        ''''************************************************
        Dim wrk_rptname As String

        wrk_rptname = ""
        wrk_rptname = NameRPT

        Retcd = Report_Out(wrk_rptname, 100, PtblName)

        Print_Out = Retcd
    End Function

    ''' <summary>
    ''' Clears DA and fills only 年度 and 自治会名, the two values every action needs. Returns 1 after a
    ''' message when L年度_S.年度 is 0 or TName is blank, and 0 otherwise. 自治会名 here is the whole title
    ''' text that Title_Dsp put in TName, not only the stored name.
    ''' </summary>
    Private Function Inp_Chk(ByRef DA As LBasType.費目_F) As Integer
        Dim Retcd As Integer = 0
        Dim wrk_date As Date
        Dim tbox As TextBox

        費目_Clear(DA)

        ' The checks run in order and return on the first failure, so the 自治会名 message only
        ' appears once a year is set.
        For ix As Integer = 0 To 1
            Select Case ix
                Case 0  '   対象年度
                    DA.年度 = L年度_S.年度
                    If DA.年度 = 0 Then
                        MsgBox("対象年度を設定して下さい。", MsgBoxStyle.Exclamation, "メッセージ")
                        Return (1)
                    End If
                Case 1  '   自治会名称
                    tbox = TName
                    DA.自治会名 = Trim(tbox.Text)
                    If Len(Trim(DA.自治会名)) = 0 Then
                        MsgBox("自治会名を取得できません。", MsgBoxStyle.Exclamation, "メッセージ")
                        Return (1)
                    End If
            End Select
        Next

        Return (Retcd)

    End Function

    ''' <summary>
    ''' Refills the grid from rows already saved in 決算書 for DA.年度, ordered by 入出, 行番号 and 款, and
    ''' writes nothing back. Returns 1 when no rows exist or on an exception, and File_Open treats
    ''' that as a failure.
    ''' </summary>
    Private Function Data_Yread(ByVal DA As LBasType.費目_F) As Integer
        Dim Retcd As Integer = 0
        Dim reccnt As Long = 0
        Dim RecMax As Long = 0
        Dim cnt1 As Integer = 0
        Dim ix As Integer = 0
        Dim grid_line As Long = 0
        '***
        Dim FLG_Set As Integer = 0

        '**********************************************************************



        Dim MDBDB As MDBDB_F
        '*******************************************************
        '*             ServerへofdbPath=でiniDBして            *
        '*　       JichiMSTDAO～各テーブルをOPEN　　　         *
        '*******************************************************
        Access_JetSET(MDBDB)

        Dim dbcom04 As OleDb.OleDbCommand
        Dim dbcms04 As OleDb.OleDbConnection
        Dim retReader04 As OleDb.OleDbDataReader
        Dim SQL04 As String
        Dim Table04 As String
        Dim Wrk As 費目_F
        '******************************************************************

        Grid_Set()

        Table04 = "決算書"
        SQL04 = " SELECT * "
        SQL04 += " FROM " & Table04

        ' 年度 is numeric and is concatenated straight into the SQL text.
        SQL04 += " WHERE 年度 = " & DA.年度

        SQL04 += " ORDER BY 入出,行番号,款"

        Try
            dbcms04 = New System.Data.OleDb.OleDbConnection(MDBDB.MDB_DBConection)
            dbcom04 = New System.Data.OleDb.OleDbCommand(SQL04, dbcms04)
            dbcom04.CommandTimeout = 0
            dbcms04.Open()

            retReader04 = dbcom04.ExecuteReader()

            ' Starts at 1 and drops to 0 on the first row read, so an empty result set reports
            ' failure.
            Retcd = 1
            While retReader04.Read()
                Retcd = 0
                決算_Copy(Wrk, retReader04)

                ' 増減 is recomputed rather than read. For 入出 0 it is 決算 minus 予算, and for 入出 1 it
                ' is 予算 minus 決算, so a positive value means more income or less spending than
                ' budgeted. Example: an income budget of 100,000 with 120,000 actual gives 20,000,
                ' and a spending budget of 100,000 with 80,000 actual also gives 20,000. Other 入出
                ' values keep what 決算_Copy set.
                Select Case Wrk.入出
                    Case 0
                        Wrk.款決算増減 = Wrk.款決算額 - Wrk.款予算額
                    Case 1
                        Wrk.款決算増減 = Wrk.款予算額 - Wrk.款決算額
                End Select
                Grid_ADD(Wrk)
            End While

            ' On success the reader is closed before its connection; in the Catch branch the same
            ' two objects are closed only if they were created.
            retReader04.Close()
            dbcms04.Close()
            ' **********************************************************
            With dbcom04

                .Connection = Nothing

                .Transaction = Nothing

            End With
            Wrk.ER_String = ""

        Catch ex As Exception
            Retcd = 1
            Wrk.ER_String = ex.Message
            MessageBox.Show(Wrk.ER_String, "メッセージ")
            If retReader04 IsNot Nothing Then retReader04.Close()
            If dbcms04 IsNot Nothing Then dbcms04.Close()
        End Try

        Return Retcd
    End Function

    ''' <summary>
    ''' Sums every 収入金額 and 支出金額 in 出納明細 for the year and stores them in that year's 繰越 record. The
    ''' record is updated when 繰越_Ginput finds it (returns 0) and inserted otherwise. On success the
    ''' same totals are copied into DA's 費目収入金額, 費目支出金額 and 費目翌年繰越額.
    ''' </summary>
    Private Function Meisai_TotalRead(ByRef DA As LBasType.費目_F) As Integer
        Dim Retcd As Integer = 0
        Dim reccnt As Long = 0
        Dim RecMax As Long = 0
        Dim cnt1 As Integer = 0
        Dim ix As Integer = 0
        Dim grid_line As Long = 0
        '***
        Dim FLG_Set As Integer = 0

        '**********************************************************************

        Dim MDBDB As MDBDB_F
        '*******************************************************
        '*             ServerへofdbPath=でiniDBして            *
        '*　       JichiMSTDAO～各テーブルをOPEN　　　         *
        '*******************************************************
        Access_JetSET(MDBDB)

        Dim dbcom04 As OleDb.OleDbCommand
        Dim dbcms04 As OleDb.OleDbConnection
        Dim retReader04 As OleDb.OleDbDataReader

        Dim Wrk As 明細_F
        Dim ByData As 繰越_F
        Dim FLG As Integer = 0

        Dim SQL04 As String
        Dim Table04 As String
        '******************************************************************

        Table04 = "出納明細"
        ' The query has aggregates and no GROUP BY, so it yields one row even when the year has no
        ' entries. The sums are then NULL, and the IsDBNull checks leave the amounts as 明細_Clear
        ' set them.
        SQL04 = " SELECT "

        SQL04 += " SUM(収入金額) AS 収入"

        SQL04 += ",SUM(支出金額) AS 支出"

        SQL04 += " FROM " & Table04

        SQL04 += " WHERE 年度 = " & DA.年度

        Try
            dbcms04 = New System.Data.OleDb.OleDbConnection(MDBDB.MDB_DBConection)
            dbcom04 = New System.Data.OleDb.OleDbCommand(SQL04, dbcms04)
            dbcom04.CommandTimeout = 0
            dbcms04.Open()

            retReader04 = dbcom04.ExecuteReader()

            Retcd = 1
            While retReader04.Read()
                Retcd = 0

                明細_Clear(Wrk)

                If Not IsDBNull(retReader04("収入")) Then
                    Wrk.収入金額 = retReader04("収入")
                End If

                If Not IsDBNull(retReader04("支出")) Then
                    Wrk.支出金額 = retReader04("支出")
                End If
                '**********************************************************************
                Dim Wrk繰越 As 繰越_F

                繰越_Clear(Wrk繰越)
                ' 繰越_Ginput works on the copy in ByData. When no record is found, the insert
                ' branch still starts from Wrk繰越, which has only 年度 set after clearing.
                Wrk繰越.年度 = DA.年度
                ByData = Wrk繰越

                FLG = 繰越_Ginput(ByData)

                If FLG = 0 Then
                    ByData.収入額 = Wrk.収入金額
                    ByData.支出額 = Wrk.支出金額
                    ' Here 翌年繰越額 is just 収入 minus 支出, without 前年繰越額. Data_繰越, which runs later in
                    ' OKButton_Click, recomputes it with 前年繰越額 included. Example: 収入 300,000 and
                    ' 支出 280,000 give 20,000 at this point.
                    ByData.翌年繰越額 = ByData.収入額 - ByData.支出額
                    Retcd = 繰越_GUPD(ByData)
                    If Retcd = 0 Then
                        DA.費目収入金額 = ByData.収入額
                        DA.費目支出金額 = ByData.支出額
                        DA.費目翌年繰越額 = ByData.翌年繰越額
                    End If
                Else
                    Wrk繰越.収入額 = Wrk.収入金額
                    Wrk繰越.支出額 = Wrk.支出金額
                    Wrk繰越.翌年繰越額 = Wrk繰越.収入額 - Wrk繰越.支出額
                    Retcd = 繰越_GINS(Wrk繰越)
                    If Retcd = 0 Then
                        DA.費目収入金額 = Wrk繰越.収入額
                        DA.費目支出金額 = Wrk繰越.支出額
                        DA.費目翌年繰越額 = Wrk繰越.翌年繰越額
                    End If
                End If

                ' A failed update or insert ends the loop, and its code is returned.
                If Retcd <> 0 Then
                    Exit While
                End If
            End While

            retReader04.Close()
            dbcms04.Close()
            ' **********************************************************
            With dbcom04

                .Connection = Nothing

                .Transaction = Nothing

            End With
            Wrk.ER_String = ""

        Catch ex As Exception
            Retcd = 1
            Wrk.ER_String = ex.Message
            MessageBox.Show(Wrk.ER_String, "メッセージ")
            If retReader04 IsNot Nothing Then retReader04.Close()
            If dbcms04 IsNot Nothing Then dbcms04.Close()
        End Try

        Return Retcd
    End Function


    ''' <summary>
    ''' First runs 費目_CLSGUPD for the year and, only if that returns 0, 費目繰越GUPD; the result is then
    ''' replaced by the query's outcome. It then totals 出納明細 per 入出, 款 and 項 and writes each total
    ''' as the 決算額 of the matching 費目 record, updating an existing record or inserting a new one.
    ''' </summary>
    Private Function Meisai_Read(ByVal DA As LBasType.費目_F) As Integer
        Dim Retcd As Integer = 0
        Dim reccnt As Long = 0
        Dim RecMax As Long = 0
        Dim cnt1 As Integer = 0
        Dim ix As Integer = 0
        Dim grid_line As Long = 0
        '***
        Dim FLG_Set As Integer = 0

        '**********************************************************************

        Dim MDBDB As MDBDB_F
        '*******************************************************
        '*             ServerへofdbPath=でiniDBして            *
        '*　       JichiMSTDAO～各テーブルをOPEN　　　         *
        '*******************************************************
        Access_JetSET(MDBDB)

        Dim dbcom04 As OleDb.OleDbCommand
        Dim dbcms04 As OleDb.OleDbConnection
        Dim retReader04 As OleDb.OleDbDataReader

        Dim Wrk As 明細_F
        Dim ByData As 費目_F
        Dim FLG As Integer = 0

        Dim SQL04 As String
        Dim Table04 As String
        '******************************************************************

        Retcd = 費目_CLSGUPD(DA)
        If Retcd = 0 Then
            Call 費目繰越GUPD(DA)
        End If

        Table04 = "出納明細"
        SQL04 = " SELECT DISTINCT "
        SQL04 += " 入出,款,項"

        SQL04 += ",SUM(収入金額) AS 収入"

        SQL04 += ",SUM(支出金額) AS 支出"

        SQL04 += " FROM " & Table04

        SQL04 += " WHERE 年度 = " & DA.年度

        ' Grouping by 入出, 款 and 項 gives one row per 費目 key with its 収入 and 支出 sums.
        SQL04 += " GROUP BY"
        SQL04 += " 入出,款,項"

        SQL04 += " ORDER BY 入出,款,項"

        Try
            dbcms04 = New System.Data.OleDb.OleDbConnection(MDBDB.MDB_DBConection)
            dbcom04 = New System.Data.OleDb.OleDbCommand(SQL04, dbcms04)
            dbcom04.CommandTimeout = 0
            dbcms04.Open()

            retReader04 = dbcom04.ExecuteReader()

            ' An empty result leaves 1, which stops OKButton_Click before Meisai_TotalRead and
            ' Data_Set run.
            Retcd = 1
            While retReader04.Read()
                Retcd = 0

                明細_Clear(Wrk)

                If Not IsDBNull(retReader04("入出")) Then
                    Wrk.入出 = retReader04("入出")
                End If

                If Not IsDBNull(retReader04("款")) Then
                    Wrk.款 = retReader04("款")
                End If

                If Not IsDBNull(retReader04("項")) Then
                    Wrk.項 = retReader04("項")
                End If

                ' Only the side matching 入出 is used: 入出 0 takes the 収入 sum and any other value
                ' takes the 支出 sum. A NULL sum leaves 出納金額 as 明細_Clear set it.
                If Wrk.入出 = 0 Then
                    If Not IsDBNull(retReader04("収入")) Then
                        Wrk.出納金額 = retReader04("収入")
                    End If
                Else
                    If Not IsDBNull(retReader04("支出")) Then
                        Wrk.出納金額 = retReader04("支出")
                    End If

                End If
                '******************************************************************

                Dim Wrkhio As 費目_F
                ' Wrkhio carries the four key fields. ByData gets a copy for the lookup, so Wrkhio
                ' stays as built for the insert branch.
                Wrkhio.年度 = DA.年度
                Wrkhio.入出 = Wrk.入出
                Wrkhio.款 = Wrk.款
                Wrkhio.項 = Wrk.項
                ByData = Wrkhio

                FLG = 費目_Ginput(ByData)
                ' 費目_Ginput returns 0 when the record exists; then only 決算額 is changed, through
                ' 費目決算_GUPD. Otherwise a new 費目 record is inserted with the key and 決算額.
                If FLG = 0 Then
                    ByData.決算額 = Wrk.出納金額
                    Retcd = 費目決算_GUPD(ByData)
                Else
                    Wrkhio.決算額 = Wrk.出納金額
                    Retcd = 費目_GINS(Wrkhio)
                End If

                If Retcd <> 0 Then
                    Exit While
                End If

            End While

            retReader04.Close()
            dbcms04.Close()
            ' **********************************************************
            With dbcom04

                .Connection = Nothing

                .Transaction = Nothing

            End With
            Wrk.ER_String = ""

        Catch ex As Exception
            Retcd = 1
            Wrk.ER_String = ex.Message
            MessageBox.Show(Wrk.ER_String, "メッセージ")
            If retReader04 IsNot Nothing Then retReader04.Close()
            If dbcms04 IsNot Nothing Then dbcms04.Close()
        End Try

        Return Retcd
    End Function

    ''' <summary>
    ''' Builds the five closing lines 繰越文字列A to E in DA for printing. A needs the year's 繰越 record;
    ''' the others come from L和暦_S, L名称_S and 和暦 dates derived from L年度_S.開始年月日. Returns FLG from
    ''' 繰越_Ginput, so a year with no 繰越 record returns nonzero and PriButton_Click stops before
    ''' Data_PSet.
    ''' </summary>
    Private Function Data_繰越文字(ByRef DA As LBasType.費目_F) As Integer
        Dim Retcd As Integer = 0
        Dim FLG As Integer = 0
        Dim i As Integer = 0
        Dim TMPWK As String = ""
        Dim TMPWK2 As String = ""
        Dim ByData As 繰越_F
        Dim HYData As 和暦_F

        TMPWK = ""

        For i = 0 To 5
            Select Case i
                Case 0  ' 開始
                    和暦_Clear(HYData)
                    ' Case 0 only prepares HYData for case 1, which puts its 和暦名 and 和暦日付 into the
                    ' carry-forward sentence. Cases 4 and 5 call Hizuke_ParaSet and 和暦_Retdb with
                    ' different final arguments, and each clears HYData first.
                    HYData.開始西暦 = Hizuke_ParaSet(L年度_S.開始年月日, 1, 0, 0, 0)
                    HYData.年号NO = 和暦_Retdb(HYData.開始西暦, HYData.和暦日付, 2)
                    HYData.和暦名 = 和号_Ret(HYData.年号NO)

                Case 1  ' 繰越額文字列 
                    繰越_Clear(ByData)
                    ByData.年度 = DA.年度

                    FLG = 繰越_Ginput(ByData)

                    If FLG = 0 Then

                        ' Total income includes 前年繰越額. Example: 前年繰越額 50,000 plus 収入額 300,000
                        ' shows as 350,000, minus 支出額 280,000, and the result is the stored 翌年繰越額.
                        ' That is 70,000 once Data_繰越 has run, because the text shows the stored
                        ' value rather than recomputing it.
                        DA.繰越文字列A = Trim(Mkanma(CStr(ByData.前年繰越額 + ByData.収入額), 11, 0)) & "円(収入総額)" & _
                                        "-" & Trim(Mkanma(CStr(ByData.支出額), 11, 0)) & "円(支出総額)"

                        DA.繰越文字列A += "=" & Trim(Mkanma(CStr(ByData.翌年繰越額), 11, 0)) & "円(残額は" _
                                        & Trim(HYData.和暦名) & Trim(HYData.和暦日付) & "年度会計へ繰越)"

                    End If
                Case 2
                    ' Only the first two characters of L和暦_S.和暦日付 are used, matching the title
                    ' that Title_Dsp builds in 和暦 mode.
                    TMPWK = Trim(L和暦_S.和暦名) & VBStrings.Left(L和暦_S.和暦日付, 2) & "年度" & Space(1) & Trim(L名称_S.自治会名)

                    TMPWK += "の会計を報告します。"

                    DA.繰越文字列B = "以上のとおり、" & TMPWK

                Case 3
                    ' Eighteen leading spaces position this line, and the RTrim in Data_PSet
                    ' leaves them in place.
                    DA.繰越文字列C = Space(18) & Trim(L名称_S.自治会名) & Space(1) & "会長"

                Case 4
                    和暦_Clear(HYData)
                    HYData.開始西暦 = Hizuke_ParaSet(L年度_S.開始年月日, 1, 0, 0, 1)
                    HYData.年号NO = 和暦_Retdb(HYData.開始西暦, HYData.和暦日付, 1)
                    HYData.和暦名 = 和号_Ret(HYData.年号NO)

                    DA.繰越文字列D = Trim(HYData.和暦名) & Trim(HYData.和暦日付) & Space(2) & "監査をし、決算書のとおり相違ないことを認めます。"

                Case 5
                    和暦_Clear(HYData)
                    HYData.開始西暦 = Hizuke_ParaSet(L年度_S.開始年月日, 1, 0, 0, 0)
                    HYData.年号NO = 和暦_Retdb(HYData.開始西暦, HYData.和暦日付, 1)
                    HYData.和暦名 = 和号_Ret(HYData.年号NO)

                    DA.繰越文字列E = Trim(HYData.和暦名) & Trim(HYData.和暦日付) & Space(2) & "監査"

            End Select
        Next

        Return FLG

    End Function

    ''' <summary>
    ''' Brings the 繰越 records up to date for DA.年度 and then pushes the result into DA.年度 + 1. Step 0
    ''' reads the year's totals with 年度金額_Ginput. Step 1 sets this year's 収入額, 支出額 and 翌年繰越額 = 前年繰越額
    ''' + 収入額 − 支出額. Step 2 stores that 翌年繰越額 as next year's 前年繰越額. Only the last step's Retcd is
    ''' returned.
    ''' </summary>
    Private Function Data_繰越(ByRef DA As LBasType.費目_F) As Integer
        Dim Retcd As Integer = 0

        Dim ByDataM As 費目_F
        Dim FLG As Integer = 0

        Dim ByData As 繰越_F
        Dim ByDataK As 繰越_F

        Dim zenwork As Long = 0

        For i As Integer = 0 To 2
            Select Case i
                Case 0  ' 金額取得
                    費目_Clear(ByDataM)
                    ByDataM.年度 = DA.年度
                    Retcd = 年度金額_Ginput(ByDataM)

                Case 1  ' 前年繰越額取得
                    繰越_Clear(ByData)
                    繰越_Clear(ByDataK)
                    ByData.年度 = DA.年度
                    ' The lookup runs on ByDataK, so ByData keeps only 年度 when nothing is found.
                    ' The insert branch then starts with 前年繰越額 as 繰越_Clear left it.
                    ByDataK = ByData

                    FLG = 繰越_Ginput(ByDataK)

                    If FLG = 0 Then
                        ByData = ByDataK
                        ByData.収入額 = ByDataM.費目収入金額
                        ByData.支出額 = ByDataM.費目支出金額
                        ' Example: 前年繰越額 50,000, 収入額 300,000 and 支出額 280,000 give a 翌年繰越額 of
                        ' 70,000, which case 2 writes as next year's 前年繰越額.
                        ByData.翌年繰越額 = ByData.前年繰越額 + ByData.収入額 - ByData.支出額

                        Retcd = 繰越_GUPD(ByData)
                    Else
                        ByData.年度 = DA.年度
                        ByData.収入額 = ByDataM.費目収入金額
                        ByData.支出額 = ByDataM.費目支出金額
                        ByData.翌年繰越額 = ByData.前年繰越額 + ByData.収入額 - ByData.支出額

                        Retcd = 繰越_GINS(ByData)
                    End If
                    ' zenwork carries the value from step 1 to step 2 across loop passes.
                    zenwork = ByData.翌年繰越額
                Case 2  '翌年繰越額計算　翌年
                    繰越_Clear(ByData)
                    繰越_Clear(ByDataK)
                    ' Next year's record is created if missing, holding only 年度 and 前年繰越額. When it
                    ' exists, only 前年繰越額 changes, so running this again overwrites the value
                    ' rather than adding to it.
                    ByData.年度 = DA.年度 + 1
                    ByDataK = ByData

                    FLG = 繰越_Ginput(ByDataK)

                    If FLG = 0 Then
                        ByData = ByDataK
                        ByData.前年繰越額 = zenwork
                        Retcd = 繰越_GUPD(ByData)
                    Else
                        ByData.前年繰越額 = zenwork
                        Retcd = 繰越_GINS(ByData)
                    End If
            End Select

        Next


        Return (Retcd)

    End Function

    ''' <summary>
    ''' Rebuilds the 決算書 rows for the year from 費目マスタ, writing each row with 決算書_GINS and showing it
    ''' with Grid_ADD. Existing 決算書 rows for the year are removed first when JichiH001_Max reports
    ''' any. 行番号 runs from 1 in write order across all rows, including spacer and total rows. Stops
    ''' at the first failed insert and returns its code.
    ''' </summary>
    Private Function Data_Set(ByVal DA As LBasType.費目_F) As Integer
        Dim Retcd As Integer = 0

        Dim reccnt As Long = 0
        Dim readcnt As Integer = 0
        Dim z As Integer = 0
        '************
        Dim ChklastGroup As Integer = 0
        Dim Kiricnt As Integer = 0
        Dim WrkP As Integer = 0
        Dim PCk As Integer
        '**********************************************************************
        Dim FLG_Set As Integer = 0

        '**********************************************************************

        Dim MDBDB As MDBDB_F
        '*******************************************************
        '*             ServerへofdbPath=でiniDBして            *
        '*　       JichiMSTDAO～各テーブルをOPEN　　　         *
        '*******************************************************
        Access_JetSET(MDBDB)

        Dim dbcomc1 As OleDb.OleDbCommand
        Dim dbcmsc1 As OleDb.OleDbConnection
        Dim retReaderc1 As OleDb.OleDbDataReader
        Dim SQLc1 As String
        Dim Tablec1 As String
        Dim Wrk As 費目_F
        Dim ByDataM As 費目_F
        Dim MODEFlgc1 As Integer
        Dim srcWHERE As String = ""
        '******************************************************************
        '******************************************************************
        Tablec1 = "決算書"
        If JichiH001_Max(Tablec1, DA) > 0 Then
            Retcd = JichiH001_UPDEL(Tablec1, DA)
        End If

        reccnt = 1


        Grid_Set()


        '**************************************************************************************
        Tablec1 = "費目マスタ"
        SQLc1 = " SELECT * "

        SQLc1 += " FROM " & Tablec1

        SQLc1 += " WHERE 年度 = " & DA.年度

        SQLc1 += " ORDER BY 入出,款,項"

        Dim HikaWork As 費目_F
        費目_Clear(HikaWork)

        Dim SyugoData As 費目_F
        Try
            dbcmsc1 = New System.Data.OleDb.OleDbConnection(MDBDB.MDB_DBConection)
            dbcomc1 = New System.Data.OleDb.OleDbCommand(SQLc1, dbcmsc1)
            dbcomc1.CommandTimeout = 0
            dbcmsc1.Open()

            retReaderc1 = dbcomc1.ExecuteReader()

            Retcd = 1
            ' -1 matches no real 入出, so the first row always enters the group-change branch, where
            ' SyugoData is only cleared.
            HikaWork.入出 = -1

            While retReaderc1.Read()
                Retcd = 0
                費目_Copy(Wrk, retReaderc1)

                '****************************************************************************
                '******************************************************************************
                '* 数字のみの項目にnull値が入っているとテーブル名以外は移送されない          *
                '******************************************************************************


                If HikaWork.入出 <> Wrk.入出 Then

                    If HikaWork.入出 < 0 Then
                        費目_Clear(SyugoData)

                    Else
                        SyugoData.年度 = DA.年度
                        SyugoData.入出 = HikaWork.入出
                        SyugoData.行番号 = reccnt
                        SyugoData.款 = 99
                        SyugoData.款費目名 = "合　計"
                        Retcd = 決算書_GINS(SyugoData)
                        If Retcd <> 0 Then
                            Exit While
                        Else
                            Grid_ADD(SyugoData)
                            reccnt += 1
                        End If
                        費目_Clear(SyugoData)
                    End If
                    HikaWork.入出 = Wrk.入出
                    HikaWork.款 = -1
                End If
                ' The first 項 of each 款 carries the 款 figures from 款金額_Ginput and its 増減. Later 項
                ' rows of the same 款 have these zeroed and 款費目名 blanked, so each 款 amount appears
                ' once. Example: a 款 with three 項 shows its 予算額 only on the first of the three.
                If HikaWork.款 <> Wrk.款 Then
                    HikaWork.款 = Wrk.款
                    ' 款 予算額取得
                    費目_Clear(ByDataM)
                    ByDataM.前年繰越費目 = Wrk.前年繰越費目
                    ByDataM.年度 = Wrk.年度
                    ByDataM.入出 = Wrk.入出
                    ByDataM.款 = Wrk.款

                    z = 款金額_Ginput(ByDataM)
                    Wrk.款予算額 = ByDataM.款予算額
                    Wrk.款決算額 = ByDataM.款決算額
                    ' ByDataM.入出 was copied from Wrk.入出, so this follows the same sign rule as
                    ' Data_Yread.
                    Select Case ByDataM.入出
                        Case 0
                            Wrk.款決算増減 = Wrk.款決算額 - Wrk.款予算額
                        Case 1
                            Wrk.款決算増減 = Wrk.款予算額 - Wrk.款決算額
                    End Select

                Else
                    Wrk.款予算額 = 0
                    Wrk.款決算額 = 0
                    Wrk.款決算増減 = 0
                    Wrk.款費目名 = ""
                    ByDataM = Wrk

                End If

                ' 出力 0 blanks 項費目名 and leaves 説明 as copied from the master. Any other value sets
                ' 説明 to the piece of 項費目名 that Moji_Wari returns, followed by a space and the
                ' formatted 決算額.
                If Wrk.出力 = 0 Then
                    Wrk.項費目名 = ""
                Else
                    Kiricnt = Moji_Len(Trim(Wrk.項費目名))
                    PCk = 0
                    Wrk.説明 = Moji_Wari(Trim(Wrk.項費目名), 1, 50, PCk) _
                              & Space(1) & Trim(kanma(CStr(Wrk.決算額), 11, 0))

                End If

                ' Later 項 rows carry zero 款 amounts, so adding every row counts each 款 once. 増減 is
                ' recomputed from the running sums with the group's sign rule.
                SyugoData.款予算額 += Wrk.款予算額
                SyugoData.款決算額 += Wrk.款決算額
                Select Case HikaWork.入出
                    Case 0
                        SyugoData.款決算増減 = SyugoData.款決算額 - SyugoData.款予算額
                    Case 1
                        SyugoData.款決算増減 = SyugoData.款予算額 - SyugoData.款決算額
                End Select

                ' Each master row yields two 決算書 rows: this one, and then a copy under the next
                ' 行番号 with 予算額, 決算額, 増減, 款費目名 and 説明 cleared but 入出 and 款 kept.
                ByDataM = Wrk
                ByDataM.行番号 = reccnt

                Retcd = 決算書_GINS(ByDataM)
                If Retcd <> 0 Then
                    Exit While
                Else
                    Grid_ADD(ByDataM)
                    reccnt += 1
                End If
                ByDataM.款予算額 = 0
                ByDataM.款決算額 = 0
                ByDataM.款決算増減 = 0
                ByDataM.款費目名 = ""
                ByDataM.説明 = ""
                ByDataM.行番号 = reccnt
                Retcd = 決算書_GINS(ByDataM)
                If Retcd <> 0 Then
                    Exit While
                Else
                    Grid_ADD(ByDataM)
                    reccnt += 1
                End If
            End While
            ' After the loop, the last group's total is written only when either sum is nonzero.
            ' Totals written inside the loop have no such condition.
            If SyugoData.款予算額 <> 0 Or SyugoData.款決算額 <> 0 Then
                SyugoData.年度 = DA.年度

                SyugoData.入出 = HikaWork.入出
                SyugoData.行番号 = reccnt

                SyugoData.款 = 99
                SyugoData.款費目名 = "合　計"

                Retcd = 決算書_GINS(SyugoData)
                If Retcd = 0 Then
                    Grid_ADD(SyugoData)
                End If
            End If

            retReaderc1.Close()
            dbcmsc1.Close()
            ' **********************************************************
            With dbcomc1

                .Connection = Nothing

                .Transaction = Nothing

            End With

            Wrk.ER_String = ""

        Catch ex As Exception
            Retcd = 1
            Wrk.ER_String = ex.Message
            MessageBox.Show(Wrk.ER_String, "メッセージ")
            If retReaderc1 IsNot Nothing Then retReaderc1.Close()
            If dbcmsc1 IsNot Nothing Then dbcmsc1.Close()
        End Try
        Data_Set = Retcd
    End Function

    ''' <summary>
    ''' Saves the grid as the year's 決算書. Existing rows are removed, then each grid row with a
    ''' nonzero 款 is inserted under a new 行番号 starting at 1. Rows deleted through the right-click
    ''' menu are gone, and the remaining rows are renumbered without gaps. 増減 is recomputed from the
    ''' 予算額 and 決算額 cells.
    ''' </summary>
    Private Function Data_UPD(ByVal DA As LBasType.費目_F) As Integer
        Dim Retcd As Integer = 0
        Dim Grid_Row As Integer = 0
        Dim Grid_Col As Integer = 0
        Dim NyuWork As String
        Dim seq As Long = 1

        Dim i As Integer = 0
        '******************************************************
        '*　  DB Server よりのデータと USERのデータ比較　　*
        '******************************************************
        Dim ByData As 費目_F

        Dim Hantei As Integer = 0
        Dim MDBDB As MDBDB_F
        '*******************************************************
        '*             ServerへofdbPath=でiniDBして            *
        '*　       JichiMSTDAO～各テーブルをOPEN　　　         *
        '*******************************************************

        Dim TMPWK As String
        Dim Table As String
        '******************************************************************
        Table = "決算書"
        TMPWK = ""
        Access_JetSET(MDBDB)

        If JichiH001_Max(Table, DA) > 0 Then
            Retcd = JichiH001_UPDEL(Table, DA)
        End If

        With meidat
            For i = 0 To .RowCount - 1

                費目_Clear(ByData)

                ByData.年度 = DA.年度

                ' DataGridView.Item takes the column index first, so Grid_Row holds the column
                ' index and Grid_Col the row index, despite their names.
                Grid_Col = i
                ' 行番号
                Grid_Row = 0
                If IsNumeric(.Item(Grid_Row, Grid_Col).Value) Then
                    ByData.行番号 = kanmanukiL(.Item(Grid_Row, Grid_Col).Value)

                End If

                ' 入出
                Grid_Row = 1

                ' Any text other than 支出, including an empty cell, is stored as 入出 0.
                ByData.入出 = 0

                If Len(Trim(.Item(Grid_Row, Grid_Col).Value)) > 0 Then
                    TMPWK = Trim(.Item(Grid_Row, Grid_Col).Value)
                    If Trim(TMPWK) = "支出" Then
                        ByData.入出 = 1
                    End If
                End If

                ' 款
                Grid_Row = 2
                ' A cell that is not numeric leaves its field as 費目_Clear set it.
                If IsNumeric(.Item(Grid_Row, Grid_Col).Value) Then
                    ByData.款 = kanmanukiL(.Item(Grid_Row, Grid_Col).Value)

                End If

                ' 款費目名
                Grid_Row = 3
                ByData.款費目名 = Trim(.Item(Grid_Row, Grid_Col).Value)

                ' 予算額
                Grid_Row = 4
                If IsNumeric(.Item(Grid_Row, Grid_Col).Value) Then
                    ByData.款予算額 = kanmanukiL(.Item(Grid_Row, Grid_Col).Value)
                End If

                ' 決算額
                Grid_Row = 5
                If IsNumeric(.Item(Grid_Row, Grid_Col).Value) Then
                    ByData.款決算額 = kanmanukiL(.Item(Grid_Row, Grid_Col).Value)
                End If

                ' 予算増減
                Grid_Row = 6
                ' The 増減 cell goes into 款予算増減; the 款決算増減 that is written is recomputed below.
                If IsNumeric(.Item(Grid_Row, Grid_Col).Value) Then
                    ByData.款予算増減 = kanmanukiL(.Item(Grid_Row, Grid_Col).Value)
                End If

                ' 説明
                Grid_Row = 7
                ByData.説明 = Trim(.Item(Grid_Row, Grid_Col).Value)

                '*******************************************************************************
                If ByData.款 = 0 Then
                Else
                    ' Rows whose 款 stayed 0, for example those with an empty or non-numeric 款
                    ' cell, are skipped and use up no 行番号.
                    Select Case ByData.入出
                        Case 0
                            ByData.款決算増減 = ByData.款決算額 - ByData.款予算額
                        Case 1
                            ByData.款決算増減 = ByData.款予算額 - ByData.款決算額
                    End Select

                    ' seq, not the grid's 行番号 cell, becomes the stored number, so the value read
                    ' from column 0 is overwritten.
                    ByData.行番号 = seq
                    Retcd = 決算書_GINS(ByData)
                    If Retcd <> 0 Then
                        Exit For
                    End If
                    seq += 1
                End If

            Next
        End With
        Data_UPD = Retcd
    End Function

    ''' <summary>
    ''' Copies the year's 決算書 rows, ordered by 行番号, into the print table through 決算_GPINS, adding
    ''' 自治会名 and the five 繰越文字列 from DA to every row. The print 決算書 table is emptied first through
    ''' JichiP00_Max and JichiP00_UPDEL. Returns 0 when done, the first nonzero insert code, -9999
    ''' after a stop request, or 1 when no rows exist or on an exception.
    ''' </summary>
    Private Function Data_PSet(ByVal DA As LBasType.費目_F) As Integer
        Dim Retcd As Integer = 0

        Dim reccnt As Long = 0
        Dim readcnt As Integer = 0
        Dim z As Integer = 0
        '************
        Dim ChklastGroup As Integer = 0
        Dim Kiricnt As Long = 0
        Dim WrkP As Integer = 0
        Dim PCk As Integer
        '**********************************************************************
        Dim FLG_Set As Integer = 0

        '**********************************************************************

        Dim MDBDB As MDBDB_F
        '*******************************************************
        '*             ServerへofdbPath=でiniDBして            *
        '*　       JichiMSTDAO～各テーブルをOPEN　　　         *
        '*******************************************************
        Access_JetSET(MDBDB)

        Dim dbcomc1 As OleDb.OleDbCommand
        Dim dbcmsc1 As OleDb.OleDbConnection
        Dim retReaderc1 As OleDb.OleDbDataReader
        Dim SQLc1 As String
        Dim Tablec1 As String
        Dim Wrk As 費目_F
        Dim MODEFlgc1 As Integer
        Dim srcWHERE As String = ""
        '******************************************************************
        '******************************************************************
        Tablec1 = "決算書"
        If JichiP00_Max(Tablec1) > 0 Then
            Retcd = JichiP00_UPDEL(Tablec1)
        End If

        reccnt = 1


        '**************************************************************************************
        Tablec1 = "決算書"

        SQLc1 = " SELECT * "

        SQLc1 += " FROM " & Tablec1

        SQLc1 += " WHERE 年度 = " & DA.年度

        SQLc1 += " ORDER BY 行番号,入出,款"

        Dim HikaWork As 費目_F

        Try
            dbcmsc1 = New System.Data.OleDb.OleDbConnection(MDBDB.MDB_DBConection)
            dbcomc1 = New System.Data.OleDb.OleDbCommand(SQLc1, dbcmsc1)
            dbcomc1.CommandTimeout = 0
            dbcmsc1.Open()

            retReaderc1 = dbcomc1.ExecuteReader()

            Retcd = 1
            '*
            While retReaderc1.Read()
                Retcd = 0
                決算_Copy(Wrk, retReaderc1)

                Select Case Wrk.入出
                    Case 0
                        Wrk.款決算増減 = Wrk.款決算額 - Wrk.款予算額
                    Case 1
                        Wrk.款決算増減 = Wrk.款予算額 - Wrk.款決算額
                End Select

                With Wrk
                    Dim P費目 As 費目_F = Wrk

                    P費目.自治会名 = Trim(DA.自治会名)
                    P費目.繰越文字列A = RTrim(DA.繰越文字列A)
                    P費目.繰越文字列B = RTrim(DA.繰越文字列B)
                    P費目.繰越文字列C = RTrim(DA.繰越文字列C)
                    P費目.繰越文字列D = RTrim(DA.繰越文字列D)
                    P費目.繰越文字列E = RTrim(DA.繰越文字列E)

                    ' 印刷登録番号 numbers the rows from 1 in read order.
                    P費目.印刷登録番号 = reccnt

                    Retcd = 決算_GPINS(Tablec1, P費目)

                    If Retcd <> 0 Then
                        Exit While
                    End If
                End With
                ' **********************************************************
                Application.DoEvents()
                ' DoEvents lets a StopButton click run while this loop holds the UI thread. A
                ' nonzero Event_chk ends the copy with -9999, which PriButton_Click reports before
                ' skipping the print. Rows already inserted stay in the print table.
                If Event_chk <> 0 Then
                    Retcd = -9999
                    Exit While
                End If
                reccnt += 1
            End While
            retReaderc1.Close()
            dbcmsc1.Close()
            ' **********************************************************
            With dbcomc1

                .Connection = Nothing

                .Transaction = Nothing

            End With

            Wrk.ER_String = ""

        Catch ex As Exception
            Retcd = 1
            Wrk.ER_String = ex.Message
            MessageBox.Show(Wrk.ER_String, "メッセージ")
            If retReaderc1 IsNot Nothing Then retReaderc1.Close()
            If dbcmsc1 IsNot Nothing Then dbcmsc1.Close()
        End Try
        Data_PSet = Retcd

    End Function

    ''' <summary>
    ''' While disabled, OK, UPD, Pri and End cannot be pressed during a job; StopButton is switched
    ''' separately, in PriButton_Click.
    ''' </summary>
    Private Sub Button_VB(ByVal mode As Boolean)

        OKButton.Enabled = mode
        UPDButton.Enabled = mode
        PriButton.Enabled = mode
        EndButton.Enabled = mode
    End Sub

    ''' <summary>
    ''' Copies TName's text into DA.自治会名 without the blank check that Inp_Chk performs.
    ''' </summary>
    Private Sub Title_Read(ByRef DA As LBasType.費目_F)
        With TName
            DA.自治会名 = Trim(.Text)
        End With
    End Sub

    ''' <summary>
    ''' Builds the title in TName from the year, the 自治会名 and 決算書, separated by two spaces. When
    ''' Title_Chk1 is checked it uses the Western year number; otherwise it uses the 和暦名 plus the
    ''' first two characters of 和暦日付. Inp_Chk later takes this whole text as 自治会名, so it is what
    ''' gets printed.
    ''' </summary>
    Private Sub Title_Dsp()
        Dim mode As Integer = 0

        With Title_Chk1
            If .Checked Then
                mode = 1
            End If
        End With

        With TName
            Select Case mode
                Case 0
                    .Text = Trim(L和暦_S.和暦名) & VBStrings.Left(L和暦_S.和暦日付, 2) & "年度" _
                            & Space(2) & Trim(L名称_S.自治会名) & Space(2) & "決算書"

                Case 1
                    .Text = CStr(L年度_S.年度) & "年度" _
                           & Space(2) & Trim(L名称_S.自治会名) & Space(2) & "決算書"

            End Select
        End With

    End Sub

    ''' <summary>
    ''' Runs nine setup steps in order and stops at the first nonzero Retcd, which FormP04_Shown
    ''' treats as fatal. It opens the year, 和暦, title, totals, 費目 and 決算額 tables, fills L年度_S, L和暦_S
    ''' and L名称_S, and shows the year and title. When the year already has 決算書 rows, it reloads them
    ''' into the grid.
    ''' </summary>
    Private Function File_Open() As Integer
        Dim Retcd As Integer = 0
        Dim Nini As Integer = 0
        Dim cnt As Integer = 0
        Dim TBLNAME As String = ""
        Dim SQL As String = ""
        Dim WHERE1 As String = ""
        Dim WHERE2 As String = ""
        Dim ORDERBY As String = ""
        Dim GROUPBY As String = ""
        Dim i As Integer = 0

        Dim Skbn As Integer = 0
        Dim Time1 As Date = CDate("00:00:00")

        Dim Cym As Integer = 0
        Dim RecMaxc As Long = 0
        Dim WHERE21, WHERE31, WHERE41, WHERE51 As String
        Dim GROUPBY1 As String = ""

        Dim Wrk As 費目_F


        Dim tbox As TextBox
        Dim cbox As ComboBox
        Dim lbox As System.Windows.Forms.ListBox
        Dim strKn1 As String
        Dim strKn2 As String
        Dim iary As Integer()
        '*******************************************************************************
        For i = 0 To 8
            Select Case i
                Case 0  '   年度テーブルのOpen
                    年度_Clear(L年度_S)
                    Retcd = JichiHDAO03_Open("", 0)

                Case 1  '   対象年度取得　
                    ' SELECT_NO and NOW_FLG are set before 年度_Ginput reads the year; a failure
                    ' shows a message and ends setup.
                    L年度_S.SELECT_NO = 1
                    L年度_S.NOW_FLG = 1
                    Retcd = 年度_Ginput(L年度_S)

                    If Retcd <> 0 Then
                        MsgBox("対象年度を設定して下さい。", MsgBoxStyle.Exclamation, "メッセージ")
                    End If

                ' This step does not change Retcd, so the value from step 1 carries over.
                Case 2
                    年度_Dsp(L年度_S)

                Case 3  ' 和暦テーブルのOpen
                    和暦_Clear(L和暦_S)
                    Retcd = 和暦DAO_Open("", 0)

                    ' The 和暦 values depend on L年度_S from step 1, so this step must follow it.
                    ' Retcd here reflects 和暦DAO_Open only.
                    L和暦_S.年号NO = 和暦_Retdb(L年度_S.開始年月日, L和暦_S.和暦日付, 1)
                    L和暦_S.和暦名 = 和号_Ret(L和暦_S.年号NO)

                Case 4  '   Titleテーブルのopen
                    Retcd = JichiHDAO05_Open("", 0)
                    If Retcd = 0 Then
                        Retcd = 名称_Ginput(L名称_S)
                        ' A name read successfully but blank is turned into a failure, so the
                        ' title is shown only for a nonblank name.
                        If Len(Trim(L名称_S.自治会名)) = 0 And Retcd = 0 Then
                            Retcd = 1

                        End If
                    End If
                    If Retcd <> 0 Then
                        MsgBox("自治会名称を先に登録して下さい。", MsgBoxStyle.Exclamation, "メッセージ")
                    Else
                        Call Title_Dsp()
                    End If

                Case 5  ' 集計金額テーブルのopen
                    Retcd = JichiHDAO04_Open("", 0)

                Case 6  ' 科目マスタのopen
                    Retcd = JichiHDAO01_Open("", 0)
                    ' Wrk is filled for step 8, where it gives JichiH001_Max and Data_Yread the
                    ' year and an 入出 of OGATA_INOUT.
                    Wrk.入出 = OGATA_INOUT
                    Wrk.年度 = L年度_S.年度

                Case 7  ' 決算額のopen
                    Retcd = JichiHDAO12_Open("", 0)

                Case 8
                    TBLNAME = "決算書"
                    ' If no 決算書 rows exist, Retcd keeps the value from step 7, and the grid stays
                    ' empty with the columns set up in FormP04_Load.
                    If JichiH001_Max(TBLNAME, Wrk) > 0 Then
                        Retcd = Data_Yread(Wrk)

                    End If
            End Select
            ' *
            If Retcd <> 0 Then
                Exit For
            End If

        Next

        Return (Retcd)

    End Function

    ''' <summary>
    ''' Opens the print-side table with JichiPDAO04_Open; the loop's second pass matches no case and
    ''' does nothing.
    ''' </summary>
    Private Function File_POpen() As Integer
        Dim Retcd As Integer = 0

        Dim TBLNAME As String = ""

        Dim KeyWork As String = ""


        '*******************************************************************************

        ' **************************************************************************
        For i As Integer = 0 To 1
            Select Case i

                Case 0
                    Retcd = JichiPDAO04_Open(KeyWork, 0)

            End Select
            ' *
            If Retcd <> 0 Then
                Exit For
            End If
            ' *
        Next

        Return Retcd
    End Function

    ''' <summary>
    ''' Sets the initial texts, colours and check states and gives the controls consecutive TabIndex
    ''' values from 0, all with TabStop off. Title_Chk0 starts checked and Title_Chk1 unchecked,
    ''' which matches the 和暦 branch of Title_Dsp. TName, TNendo and THani are read-only and are
    ''' filled later by File_Open.
    ''' </summary>
    Private Sub Text_Act()
        Dim i As Integer
        i = 0
        ToolTip1 = New ToolTip()
        With Row_Chk
            .Text = "列選択モード"
            .Checked = False
            .BackColor = Color.LightGoldenrodYellow
            .TabIndex = i
            .TabStop = False
            i = i + 1
        End With
        ' The Row_Chk tooltip text is taken from LBL0.Text.
        ToolTip1.SetToolTip(Row_Chk, LBL0.Text)
        With TName
            .Text = ""
            .TabIndex = i
            .TabStop = False
            .ReadOnly = True
            i = i + 1
        End With
        With OKButton
            .TabIndex = i
            .TabStop = False
            i = i + 1
        End With
        ToolTip1.SetToolTip(OKButton, "費目マスタに入力済みの[予算額]及び[前年予算額]の取り込みと" & _
                                            "[増減額]計算を行い[決算書]テーブルを新規作成します。")

        With PriButton
            .TabIndex = i
            .TabStop = False
            i = i + 1
        End With
        With EndButton
            .TabIndex = i
            .TabStop = False
            i = i + 1
        End With
        With StopButton
            .TabIndex = i
            .TabStop = False
            i = i + 1
        End With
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
        With Title_Chk0
            .Checked = True
            .BackColor = Color.LightSalmon
            .TabIndex = i
            .TabStop = False
            i = i + 1
        End With
        With Title_Chk1
            .Checked = False
            .BackColor = Color.Cyan
            .TabIndex = i
            .TabStop = False
            i = i + 1
        End With
        With INOUT_Chk

            .Text = "OFF"
            .Checked = False
            .BackColor = Color.Wheat
            .TabIndex = i
            .TabStop = False
            i = i + 1
        End With
    End Sub

    Private Sub EndButton_MouseDown(sender As System.Object, e As System.Windows.Forms.MouseEventArgs) Handles EndButton.MouseDown
        With EndButton
            ' With CausesValidation off, moving focus to EndButton raises no validation on the
            ' control being left, so the form can close even when that control would fail
            ' validation.
            .CausesValidation = False
        End With

    End Sub

    Private Sub EndButton_Click(sender As System.Object, e As System.EventArgs) Handles EndButton.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Resets setting, applies Form_Set, prepares the controls and an empty grid, and leaves the
    ''' wait cursor on; FormP04_Shown does the data loading and restores the cursor.
    ''' </summary>
    Private Sub FormP04_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        Dim i As Integer
        Dim TMPWK As String = ""

        For i = 0 To 5
            setting(i) = 0
        Next
        Call Form_Set(Me, 2)
        Text_Act()

        Grid_Set()

        StopButton.Enabled = False
        Call Button_VB(True)
        Me.Cursor = System.Windows.Forms.Cursors.WaitCursor 'set cursor type busy

    End Sub

    ''' <summary>
    ''' The tables are opened here rather than in Load, so the form is already visible. If File_Open
    ''' or File_POpen returns nonzero, the form closes itself.
    ''' </summary>
    Private Sub FormP04_Shown(sender As System.Object, e As System.EventArgs) Handles MyBase.Shown
        Dim Retcd As Integer = 0
        For i As Integer = 0 To 1

            Select Case i

                Case 0
                    Retcd = File_Open()

                Case 1
                    Retcd = File_POpen()

            End Select

            If Retcd <> 0 Then
                Exit For
            End If
        Next
        Me.Cursor = System.Windows.Forms.Cursors.Default 'set cursor type to Default   
        If Retcd = 0 Then
            ' On Error Resume Next keeps a focus failure from raising an error.
            On Error Resume Next
            PriButton.Focus()
        Else
            Me.Close()
        End If


    End Sub

    ''' <summary>
    ''' Runs Inp_Chk, then Data_繰越文字 to build the closing lines in DA, then Data_PSet to fill the
    ''' print table. Only if both return 0 does it call Print_Out with 決算書 and the chosen report.
    ''' INOUT_Chk selects 決算書改.rpt instead of 決算書.rpt. StopButton is enabled only during this
    ''' handler.
    ''' </summary>
    Private Sub PriButton_Click(sender As System.Object, e As System.EventArgs) Handles PriButton.Click
        Dim i As Integer
        Dim Retcd As Integer = 0
        Dim SQL As String
        Dim PTBL As String
        Dim tbox As TextBox
        Dim DA As 費目_F
        Dim Tablec1ORAC1 As String = ""
        '*****
        Dim TableY1 As String = "決算書"
        '******************************************************************
        ' 印刷モード
        '******************************************************************
        Dim NameRPT As String
        Dim LocalNo As Integer = 0
        '******************************************************************
        Tablec1ORAC1 = ""

        NameRPT = "\決算書.rpt"
        If INOUT_Chk.Checked Then
            NameRPT = "\決算書改.rpt"
        End If
        ' Cleared before each run, so a stop request from an earlier print does not cancel this
        ' one.
        Event_chk = 0
        Retcd = Inp_Chk(DA)

        If Retcd <> 0 Then
            Exit Sub
        End If

        Me.Cursor = System.Windows.Forms.Cursors.WaitCursor 'set cursor type busy
        StopButton.Enabled = True
        Call Button_VB(False)

        For i = 0 To 1
            Select Case i
                Case 0
                    Retcd = Data_繰越文字(DA)

                Case 1
                    Retcd = Data_PSet(DA)
            End Select
            If Retcd <> 0 Then
                Exit For
            End If
        Next

        ' -9999 comes only from Data_PSet, after a stop request.
        If Retcd = -9999 Then
            MsgBox("ユーザーにより中止されました。", MsgBoxStyle.Exclamation, "メッセージ")
        End If
        If Retcd = 0 Then
            Call Print_Out(CStr(TableY1), CStr(NameRPT))
        End If
        Me.Cursor = System.Windows.Forms.Cursors.Default 'set cursor type to Default
        StopButton.Enabled = False
        Call Button_VB(True)

    End Sub

    ''' <summary>
    ''' Rebuilds everything from the cash book. When 決算書 rows already exist for the year the user
    ''' must confirm, with No as the default button; 6 is the Yes result. The four steps depend on
    ''' each other in this order: 費目 決算額 first, then this year's 繰越 totals, then the 決算書 rows and
    ''' grid from 費目マスタ, then the 繰越 chain into the next year. The first nonzero result stops the
    ''' rest.
    ''' </summary>
    Private Sub OKButton_Click(sender As System.Object, e As System.EventArgs) Handles OKButton.Click
        Dim Retcd As Integer = 0
        Dim Kyes As Integer = 6

        Dim DA As 費目_F
        Dim TBKB As String
        Dim i As Integer

        Dim TableY1 As String = "決算書"

        Event_chk = 0

        Retcd = Inp_Chk(DA)

        If Retcd <> 0 Then
            Exit Sub
        End If

        If JichiH001_Max(TableY1, DA) > 0 Then
            Kyes = MsgBox("現在の情報をクリアし、新規情報として取り込みますか？。", _
                           MsgBoxStyle.YesNo Or MsgBoxStyle.Question Or MsgBoxStyle.DefaultButton2, "確認")
        Else
            Kyes = 6
        End If
        If Kyes = 6 Then
            Me.Cursor = System.Windows.Forms.Cursors.WaitCursor 'set cursor type busy

            Call Button_VB(False)
            For i = 0 To 3
                Select Case i
                    Case 0
                        Retcd = Meisai_Read(DA)
                    Case 1
                        Retcd = Meisai_TotalRead(DA)
                    Case 2
                        Retcd = Data_Set(DA)
                    Case 3
                        Retcd = Data_繰越(DA)
                End Select
                If Retcd <> 0 Then
                    Exit For
                End If
            Next
            Me.Cursor = System.Windows.Forms.Cursors.Default 'set cursor type to Default
            Call Button_VB(True)
        End If

    End Sub

    ''' <summary>
    ''' Saves the edited grid with Data_UPD and, if that succeeds, recalculates the 繰越 records with
    ''' Data_繰越, which reads its totals through 年度金額_Ginput rather than from the grid.
    ''' </summary>
    Private Sub UPDButton_Click(sender As System.Object, e As System.EventArgs) Handles UPDButton.Click
        Dim i As Integer
        Dim Retcd As Integer = 0
        Dim DA As 費目_F
        Event_chk = 0

        Retcd = Inp_Chk(DA)

        If Retcd <> 0 Then
            Exit Sub

        End If

        Me.Cursor = System.Windows.Forms.Cursors.WaitCursor 'set cursor type busy
        Call Button_VB(False)

        For i = 0 To 1
            Select Case i
                Case 0
                    Retcd = Data_UPD(DA)

                Case 1
                    Retcd = Data_繰越(DA)

            End Select
            If Retcd <> 0 Then
                Exit For
            End If
        Next

        Me.Cursor = System.Windows.Forms.Cursors.Default 'set cursor type to Default

        Call Button_VB(True)
    End Sub

    ''' <summary>
    ''' Switches the grid between cell selection and full-row selection; right-click deletion works
    ''' only in full-row mode.
    ''' </summary>
    Private Sub Row_Chk_Click(sender As System.Object, e As System.EventArgs) Handles Row_Chk.Click
        With Row_Chk
            If .Checked = False Then
                .Text = "列選択モード"
                .BackColor = Color.LightGoldenrodYellow
                meidat.SelectionMode = DataGridViewSelectionMode.CellSelect

            Else
                .Text = "行選択モード"
                .BackColor = Color.Gold
                meidat.SelectionMode = DataGridViewSelectionMode.FullRowSelect
            End If
        End With
    End Sub

    ''' <summary>
    ''' A right-click in full-row mode deletes the clicked row from the grid after confirmation, but
    ''' only when its 行番号 cell is numeric and nonzero. Header clicks have a negative index and are
    ''' ignored. A right-click in cell mode shows a hint. Any other button turns row mode off again,
    ''' so each deletion needs row mode chosen anew.
    ''' </summary>
    Private Sub meidat_CellMouseClick(sender As System.Object, e As System.Windows.Forms.DataGridViewCellMouseEventArgs) Handles meidat.CellMouseClick
        If e.Button = Windows.Forms.MouseButtons.Right Then
            If meidat.SelectionMode = DataGridViewSelectionMode.FullRowSelect Then
                If e.ColumnIndex >= 0 And e.RowIndex >= 0 Then
                    Dim SelectedRowsIndex As Integer = e.RowIndex
                    Dim meidataD As 費目_F
                    費目_Clear(meidataD)

                    With meidat
                        If IsNumeric(.Rows(e.RowIndex).Cells(0).Value) Then
                            meidataD.行番号 = .Rows(e.RowIndex).Cells(0).Value
                        End If
                    End With

                    If meidataD.行番号 <> 0 Then

                        If MsgBox("行番号 " & CStr(meidataD.行番号) & " の情報を削除しますか？", _
                                  MsgBoxStyle.YesNo Or MsgBoxStyle.Question Or MsgBoxStyle.DefaultButton2, "確認") = MsgBoxResult.Yes Then
                            Call Grid_DELSet(SelectedRowsIndex)
                        End If
                        SelectedRowsIndex = -99
                    End If
                End If
            Else
                MsgBox("先に、下部の[列選択]をクリックし、[行選択]にして下さい。", MsgBoxStyle.Exclamation, "メッセージ")
            End If
        Else
            With Row_Chk
                If .Checked = True Then
                    .Checked = False
                    .Text = "列選択モード"
                    .BackColor = Color.LightGoldenrodYellow
                    meidat.SelectionMode = DataGridViewSelectionMode.CellSelect
                End If
            End With

        End If
    End Sub

    ''' <summary>
    ''' Runs before CellMouseClick and selects the row under a right-click, so the row named in the
    ''' delete prompt is highlighted.
    ''' </summary>
    Private Sub meidat_CellMouseDown(sender As System.Object, e As System.Windows.Forms.DataGridViewCellMouseEventArgs) Handles meidat.CellMouseDown
        If e.Button = Windows.Forms.MouseButtons.Right Then
            If meidat.SelectionMode = DataGridViewSelectionMode.FullRowSelect Then
                If e.ColumnIndex >= 0 And e.RowIndex >= 0 Then
                    With meidat

                        .ClearSelection()
                        .Rows(e.RowIndex).Selected = True

                    End With
                End If
            Else
                MsgBox("先に、下部の[列選択]をクリックし、[行選択]にして下さい。", MsgBoxStyle.Exclamation, "メッセージ")
            End If
        Else
            With Row_Chk
                If .Checked = True Then
                    .Checked = False
                    .Text = "列選択モード"
                    .BackColor = Color.LightGoldenrodYellow
                    meidat.SelectionMode = DataGridViewSelectionMode.CellSelect
                End If
            End With
        End If

    End Sub

    ''' <summary>
    ''' Title_Chk0 and Title_Chk1 act as a pair. Clicking one sets the other to the opposite state,
    ''' colours the checked one salmon and the other cyan, and rebuilds the title.
    ''' </summary>
    Private Sub Title_Chk0_Click(sender As System.Object, e As System.EventArgs) Handles Title_Chk0.Click
        Dim tflag As Integer = 0
        With Title_Chk0
            If .Checked Then
                .BackColor = Color.LightSalmon
            Else
                .BackColor = Color.Cyan
                tflag = 1
            End If
        End With
        With Title_Chk1
            If tflag = 0 Then
                .Checked = False
                .BackColor = Color.Cyan
            Else
                .Checked = True
                .BackColor = Color.LightSalmon
            End If
        End With
        Call Title_Dsp()
    End Sub

    ''' <summary>
    ''' Same as Title_Chk0_Click with the two boxes' roles swapped.
    ''' </summary>
    Private Sub Title_Chk1_Click(sender As System.Object, e As System.EventArgs) Handles Title_Chk1.Click
        Dim tflag As Integer = 0
        With Title_Chk1
            If .Checked Then
                .BackColor = Color.LightSalmon
            Else
                .BackColor = Color.Cyan
                tflag = 1
            End If
        End With
        With Title_Chk0
            If tflag = 0 Then
                .Checked = False
                .BackColor = Color.Cyan
            Else
                .Checked = True
                .BackColor = Color.LightSalmon
            End If
        End With
        Call Title_Dsp()
    End Sub

    ''' <summary>
    ''' Only changes the look and text; PriButton_Click reads Checked to choose the report file.
    ''' </summary>
    Private Sub INOUT_Chk_Click(sender As System.Object, e As System.EventArgs) Handles INOUT_Chk.Click
        With INOUT_Chk

            If .Checked Then
                .BackColor = Color.Goldenrod
                .Text = "ON"
            Else
                .BackColor = Color.Wheat
                .Text = "OFF"
            End If
        End With
    End Sub
    ''' <summary>
    ''' 中止: Data_PSet checks Event_chk after each row and stops with -9999.
    ''' </summary>
    Private Sub StopButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles StopButton.Click
        ' Stop_Chk's return value is stored as is, and any nonzero value counts as a stop.
        ' StopButton is enabled only while PriButton_Click runs.
        Event_chk = Stop_Chk()
    End Sub
End Class
