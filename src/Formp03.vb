Imports System.Data.OleDb
Imports WinJichi.LBasType
Imports WinJichi.FormSrv

''' <summary>
''' Screen that writes the daily ledger of one side, receipts or payments, grouped by 款 over a date
''' and category range, for printing or Excel output.
''' </summary>
Public Class Formp03
    Const Rpt_Nme As String = "\費目日報.rpt"
    Dim L年度_S As 年度_F
    Dim L和暦_S As 和暦_F
    Dim L名称_S As 名称_F
    Dim L入出 As Integer = 0
    ''' <summary>
    ''' 0 when the category list fills the start boxes, 1 when it fills the end boxes.
    ''' </summary>
    Dim LDOKO As Integer = 0
    Dim Event_chk As Integer = 0         'ｲﾍﾞﾝﾄ中止ﾌﾗｸﾞ
    Dim EnKey_Chk As Integer = 0
    Dim Active_chk As Integer = 0
    ''' <summary>
    ''' setting(0) is nonzero while the category list may act on a click.
    ''' </summary>
    Dim setting(5) As Integer
    Dim startX As Integer = 0   '移動量
    Dim StartY As Integer = 0   '移動量

    '*************************************************************************************************
    '*　処理名　：款費目コ－ド入力処理                                                               *
    '*　機能　　：マスタベース款費目コードを入力チェックする                                         *
    '*                                                                                               *
    '*************************************************************************************************
    Private Function 款費目_Input(ByRef DA As 費目_F, ByVal Sno As Integer) As Integer
        ' Checks that the year and the 款 are set, then looks the 款 up through LBasInp.款費目_Ginput.
        ' When the lookup finds it, the record is copied back into DA, and its code and name go to
        ' the start boxes for Sno 0 or the end boxes for Sno 1. Any other Sno changes no box. It
        ' returns 1 only when the year or the 款 is 0. After the lookup it returns 0 whether or not
        ' a record was found, and DA then keeps the caller's values apart from 年度.
        Dim wkAD As 費目_F
        Dim HENSHU_MD As Integer = 0
        Dim G_Sw As Integer = 0
        Dim i As Integer = 0

        G_Sw = 0
        LBasClear.費目_Clear(wkAD)
        DA.入出 = DA.入出               '入出区分
        ' The year always comes from the loaded year record, whatever the caller set.
        DA.年度 = L年度_S.年度
        ' The lookup works on the copy wkAD, so DA is replaced only when the lookup returns 0. A
        ' nonzero lookup result leaves DA and both box pairs as they were.
        wkAD = DA                             '運用管理レコード設定
        ' Each check runs in turn, and the first failing one stops the rest.
        For i = 0 To 1
            Select Case i
                Case 0      '年度
                    If DA.年度 = 0 Then
                        G_Sw = 1
                    End If
                Case 1      '科目コード
                    If DA.款 = 0 Then
                        G_Sw = 1
                    End If
            End Select
            If G_Sw <> 0 Then
                Exit For
            End If
        Next
        If G_Sw <> 0 Then
            Return G_Sw
        End If

        G_Sw = LBasInp.款費目_Ginput(wkAD)
        If G_Sw = 0 Then
            DA = wkAD
            ' Both callers pass LDOKO here, so the same value that positions the category list
            ' also picks which code and name boxes receive the result.
            If Sno = 0 Then
                Tcode.Text = LibMain.skanma(wkAD.款, Tcode.MaxLength, 0)
                THName.Text = Trim(wkAD.款費目名)
            End If
            If Sno = 1 Then
                Tcode1.Text = LibMain.skanma(wkAD.款, Tcode1.MaxLength, 0)
                THName1.Text = Trim(wkAD.款費目名)
            End If
            G_Sw = 0
        Else
            G_Sw = 0
        End If
        Return G_Sw
    End Function

    '*************************************************************************************************
    '*　処理名　：ジャンプリスト処理                                                                 *
    '*　機能　　：費目一覧の表示・非表示                                                            *
    '*                                                                                               *
    '*************************************************************************************************
    Private Sub List_VB(ByVal Sno As Integer)
        ' Shows the category list GP1 for Sno 1 and hides it for any other value. Because it is
        ' always hidden first, a repeated call with 1 moves it under the name box chosen by LDOKO.
        ' Example: a name box at top 40 with height 20 puts the list at top 60, aligned with the
        ' box's left edge. LDOKO must be set before the call, and a value other than 0 or 1 leaves
        ' the list at its last position.
        GP1.Visible = False
        Select Case Sno
            Case 1                      '費目検索表示
                With GP1
                    Select Case LDOKO
                        Case 0
                            .Top = THName.Top + THName.Height
                            .Left = THName.Left
                        Case 1
                            .Top = THName1.Top + THName1.Height
                            .Left = THName1.Left
                    End Select
                    .Visible = True
                    ' BringToFront keeps the list drawn over the controls below the name box,
                    ' which it overlaps once it is moved there.
                    .BringToFront()
                End With
        End Select
    End Sub

    '*************************************************************************************************
    '*　処理名　：款費目リスト設定処理                                                               *
    '*　機能　　：リストボックスに内容を設定する                                                     *
    '*                                                                                               *
    '*************************************************************************************************
    Private Function 款_Aditm(ByVal DA As 費目_F) As Integer
        ' Fills Kan_LIst with one entry for each distinct pair of 款 and 款費目名 for DA's year and
        ' side, in 款 order and without 款 0, and then selects the first entry. It returns 0 when at
        ' least one row was read, and 1 when the query returned nothing or raised an error.
        ' File_Open treats 1 as a failure, so a year with no categories for this side closes the
        ' screen.
        Dim DTMDB As MDBDB_F
        Dim wkAD As 費目_F
        Dim wk_rs As System.Data.OleDb.OleDbDataReader
        Dim CMdmd As System.Data.OleDb.OleDbCommand
        Dim DBcn As System.Data.OleDb.OleDbConnection

        Dim DB_MDB As String
        Dim DB_SQL As String
        Dim R_Cnt As Integer = 0

        Access_JetSET(DTMDB)
        Me.Cursor = Cursors.WaitCursor
        With Kan_LIst
            ' The list is cleared first, so a repeated call replaces the entries instead of adding
            ' to them.
            .Items.Clear()
            '------------------------------------------------------------------
            DB_MDB = "費目マスタ"
            'SELECT規文作成
            DB_SQL = " SELECT DISTINCT "
            DB_SQL += " 款 AS 款NO"
            DB_SQL += ",款費目名 AS 費目名"

            ' The year and side are joined into the SQL as numbers taken from DA. The 款 <> 0
            ' condition keeps the empty code out of the list.
            DB_SQL += " FROM " & DB_MDB
            DB_SQL += " WHERE 年度 = " & DA.年度
            DB_SQL += " AND 入出 =" & DA.入出
            DB_SQL += " AND 款 <>" & 0

            DB_SQL += " ORDER BY 款"
            Try
                '**************************************************
                'SELECT実行
                '***************************************************
                DBcn = New OleDbConnection(DTMDB.MDB_DBConection)
                CMdmd = New OleDbCommand(DB_SQL, DBcn)
                ' A CommandTimeout of 0 lets the command wait with no time limit.
                CMdmd.CommandTimeout = 0
                DBcn.Open()
                wk_rs = CMdmd.ExecuteReader                             'データリーダーに読込
                ' R_Cnt starts at 1 and each row read sets it to 0, so it stays 1 only when the
                ' query returns no rows.
                R_Cnt = 1
                While wk_rs.Read                                        'データリーダーから１行読込
                    R_Cnt = 0
                    ' The record is cleared for each row so that a null column shows as empty
                    ' instead of keeping the previous row's value.
                    Call LBasClear.費目_Clear(wkAD)                     'レコードクリヤー
                    If Not IsDBNull(wk_rs.Item("款NO")) Then
                        wkAD.款 = wk_rs.Item("款NO")
                    End If
                    If Not IsDBNull(wk_rs.Item("費目名")) Then
                        wkAD.款費目名 = wk_rs.Item("費目名")
                    End If
                    ' Items take the form code:name. Kan_LIst_Click reads the code back from the
                    ' text before the first colon.
                    .Items.Add(LibMain.skanma(wkAD.款, 3, 0) & ":" & wkAD.款費目名)
                End While
                wk_rs.Close()
                DBcn.Close()                                            '終了処理
                '************************************************
                'データリーダーを閉じる
                '***********************************************
                With CMdmd
                    .Connection = Nothing
                    .Transaction = Nothing
                End With
                '----------------------------------------------------------------------------------------

                If .Items.Count > 0 Then
                    ' Setting -1 first makes the assignment of 0 count as a change even when index
                    ' 0 was already selected.
                    .SelectedIndex = -1
                    .SelectedIndex = 0
                End If
                '------------------------------------------------------------------
                wkAD.ER_String = ""
            Catch ex As Exception
                ' On an error a message is shown, the result is 1, and the reader and connection
                ' are closed if they were opened. Items added before the error stay in the list.
                R_Cnt = 1
                wkAD.ER_String = ex.Message                            'エラ内容
                MessageBox.Show(wkAD.ER_String, "メッセージ")
                If wk_rs IsNot Nothing Then wk_rs.Close()
                If DBcn IsNot Nothing Then DBcn.Close()
            End Try
        End With
        ' Outside the Try, so the default cursor comes back on both the normal path and the error
        ' path.
        Me.Cursor = Cursors.Default              'カーソルを砂時計からデフォルトに戻す
        Return R_Cnt
    End Function

    '*************************************************************************************************
    '*　処理名　：Excel出力準備                                                                      *
    '*                                                                                               *
    '*　機能                                                                                         *
    '*                                                                                               *
    '*************************************************************************************************
    Private Function ExCel_Aloc(ByRef BookName As String) As Integer
        ' Runs ExlBas.EXCEL_FileChk and then ExlBas.出納明細EXL_Open for the given book name, stops at
        ' the first nonzero result and returns it. A result of 0 means both steps succeeded.
        ' Data_Set calls this on every run but acts on a failure only when Excel output is chosen.
        Dim S_Sw As Integer = 0
        Dim i As Integer
        ExCel_Aloc = 0
        S_Sw = 0
        For i = 0 To 1
            Select Case i
                Case 0
                    S_Sw = ExlBas.EXCEL_FileChk(BookName)
                Case 1
                    S_Sw = ExlBas.出納明細EXL_Open(BookName)
            End Select
            If S_Sw <> 0 Then
                Exit For
            End If
        Next i
        Return S_Sw
    End Function

    '*************************************************************************************************
    '*　処理名　：印刷出力                                                                           *
    '*                                                                                               *
    '*　機能                                                                                         *
    '*                                                                                               *
    '*************************************************************************************************
    Private Sub Print_Out(ByVal PtblName As String)
        ' Hands Rpt_Nme and the given table name to Report.Report_Out. PriButton_Click passes
        ' 費目日報, the table that Data_Set has just filled.
        Dim DA_Name As String
        Dim P_Sw As Integer = 0
        DA_Name = ""
        DA_Name = Rpt_Nme
        P_Sw = Report.Report_Out(DA_Name, 100, PtblName)
    End Sub


    '*************************************************************************************************
    '*　処理名　：印刷　頁行数入力                                                                   *
    '*                                                                                               *
    '*　機能                                                                                         *
    '*                                                                                               *
    '*************************************************************************************************
    Private Function 行数_Input(ByVal DA As 行数_F) As Integer
        ' Saves a lines-per-page value as record 2. If LBasInp.行数_Ginput finds the record, it is
        ' updated through 行数_GUPD; otherwise it is inserted through 行数_GINS. Then TGyosu is
        ' redisplayed. A 行数 of 0 returns 0 at once, with nothing saved or shown. Otherwise the
        ' result of the update or insert is returned.
        Dim Wa_Ad As 行数_F
        Dim Msg_ps As Integer = 0
        Dim LIns_SW As Integer = 0
        If DA.行数 = 0 Then
            Exit Function
        End If
        ' File_Open reads the same record number 2, so a saved value becomes the default the next
        ' time the screen opens.
        DA.登録番号 = 2                    '機能キー
        ' The lookup runs on the copy Wa_Ad, while the update or insert and the redisplay use DA,
        ' which holds the value typed in.
        Wa_Ad = DA
        Msg_ps = LBasInp.行数_Ginput(Wa_Ad)
        If Msg_ps = 0 Then
            LIns_SW = LBasUPD.行数_GUPD(DA)
        Else
            LIns_SW = LBasIns.行数_GINS(DA)
        End If
        Call Text_Gyo(DA)
        Return LIns_SW
    End Function

    '*************************************************************************************************
    '*　処理名　：印刷　前頁繰越処理                                                                 *
    '*                                                                                               *
    '*　機能                                                                                         *
    '*                                                                                               *
    '*************************************************************************************************
    Private Function Front_Read(ByRef FA As 明細_F, ByRef LA As 明細_F, ByRef T_NO As Long, ByRef Sgyo数 As Integer, ByVal BookName As String) As Integer
        ' Writes one 期間集計 line holding the chosen side's total from the period start up to the day
        ' before FA.起票日, for 款 FA.款 to LA.款. It also sets FA.差引残額 to that total so that later
        ' lines continue from it. Nothing is written when the sum is 0 or null, and the result is
        ' then 0 if the read succeeded. After a written line, T_NO and Sgyo数 each go up by 1. When
        ' the table insert does not succeed, its code is returned and neither counter moves.
        Dim DTMDB As MDBDB_F
        Dim wkAD As 明細_F
        Dim LMeiB As 明細_F
        Dim DB_MDB As String
        Dim DB_SQL As String
        Dim STr As String = ""
        Dim wk_rs As System.Data.OleDb.OleDbDataReader
        Dim CMdmd As System.Data.OleDb.OleDbCommand
        Dim DBcn As System.Data.OleDb.OleDbConnection
        Dim LD_YMD As Date = CDate("00:00:00")
        Front_Read = 0

        Call Access_JetSET(DTMDB)
        ' LD_YMD is the period start returned by LBasDB00.出納_開始日 for FA, the same call that
        ' File_Open uses to find the first slip date.
        LD_YMD = LBasDB00.出納_開始日(FA)
        wkAD.収入金額 = 0
        wkAD.支出金額 = 0
        Front_Read = 1
        FA.O_YMD = "#"
        '------------------------------------------------------------------
        DB_MDB = "出納明細"

        '   SELECT規文作成
        DB_SQL = " SELECT "
        ' Only the column of the chosen side is summed, so the total matches the side the ledger
        ' is printed for.
        Select Case FA.入出
            Case 0
                DB_SQL += " SUM(収入金額) AS 金額計"
            Case 1
                DB_SQL += " SUM(支出金額) AS 金額計"
        End Select
        DB_SQL += " FROM " & DB_MDB
        DB_SQL += " WHERE 年度 = " & FA.年度        '年度
        ' The lower bound is inclusive and the upper bound exclusive, so the period ends the day
        ' before FA.起票日.
        DB_SQL += " AND 起票日 >=" & FA.O_YMD & Format(LD_YMD, "yyyy/MM/dd") & FA.O_YMD
        DB_SQL += " AND 起票日 <" & FA.O_YMD & Format(FA.起票日, "yyyy/MM/dd") & FA.O_YMD
        ' The 款 range is inclusive at both ends, the same as in Data_Set's detail query.
        DB_SQL += " AND 款 >=" & FA.款
        DB_SQL += " AND 款 <=" & LA.款
        DB_SQL += " AND 入出 =" & FA.入出
        '**************************************************
        'SELECT実行
        '***************************************************
        Try
            DBcn = New OleDbConnection(DTMDB.MDB_DBConection)
            CMdmd = New OleDbCommand(DB_SQL, DBcn)
            CMdmd.CommandTimeout = 0
            DBcn.Open()
            wk_rs = CMdmd.ExecuteReader
            ' Front_Read stays 1 unless the reader returns a row.
            Front_Read = 1
            ' An aggregate with no GROUP BY returns one row even when nothing matches. Its sum is
            ' then null and the amount stays 0.
            If wk_rs.Read Then                                        'データリーダーから１行読込
                Front_Read = 0
                Call LBasClear.明細_Clear(wkAD)                     'レコードクリヤー
                Select Case FA.入出
                    Case 0
                        If Not IsDBNull(wk_rs.Item("金額計")) Then
                            wkAD.収入金額 = wk_rs.Item("金額計")
                        End If
                    Case 1
                        If Not IsDBNull(wk_rs.Item("金額計")) Then
                            wkAD.支出金額 = wk_rs.Item("金額計")
                        End If
                End Select
                '------------------------------------------------------------
                If wkAD.収入金額 <> 0 Or wkAD.支出金額 <> 0 Then
                    ' The summary line takes the year and side from FA, with 登録番号 0, because it
                    ' stands for many details rather than one stored slip.
                    wkAD.年度 = FA.年度                    '年度
                    wkAD.入出 = FA.入出
                    wkAD.登録番号 = 0

                    ' Both dates take FA.起票日, and 年, 月 and 日 are its two-digit parts, as for
                    ' detail lines, so the summary line is dated at the start of the printed
                    ' range.
                    wkAD.起票日 = FA.起票日
                    wkAD.確定日 = FA.起票日
                    wkAD.年 = Format(wkAD.起票日, "yy")
                    wkAD.月 = Format(wkAD.起票日, "MM")
                    wkAD.日 = Format(wkAD.起票日, "dd")

                    wkAD.款費目名 = "期間集計"
                    ' Example: from 2014/04/01 with FA.起票日 = 2014/06/01, the text reads
                    ' 04月01日～06月01日 の収支.
                    wkAD.摘要 = Format(LD_YMD, "MM月dd日") & "～" & Format(FA.起票日, "MM月dd日") & " の収支"
                    Select Case FA.入出                            '入出区分
                        Case 0                                          '収入
                            ' wkAD was cleared just above, so 差引残額 starts at 0 and ends equal to
                            ' the period total. Example: a total of 12,000 gives a balance of
                            ' 12,000.
                            wkAD.差引残額 = wkAD.差引残額 + wkAD.収入金額
                        Case 1                                          '支出
                            wkAD.差引残額 = wkAD.差引残額 + wkAD.支出金額
                    End Select

                    ' FA.差引残額 takes the period total, so lines written after this one continue
                    ' from it.
                    FA.差引残額 = wkAD.差引残額
                    wkAD.頁NO = FA.頁NO                    '頁数
                    LMeiB = wkAD
                    ' T_NO supplies the print number, and it advances only after a successful
                    ' table insert, so the numbers stay consecutive.
                    LMeiB.印刷登録番号 = T_NO                 '登録NO
                    Front_Read = LBasInsP.出納_GPINS(STr, LMeiB)
                    If Front_Read = 0 Then
                        ' The workbook receives the line only when Excel output is on, and only
                        ' after the table insert has succeeded.
                        If FA.Exc_FLG <> 0 Then
                            Front_Read = ExlBas.出納明細EXL_GINS(BookName, LMeiB)
                        End If
                        T_NO = T_NO + 1                     '登録NO
                        Sgyo数 = Sgyo数 + 1                   '印刷行数
                    End If
                    '----------------------------------------
                End If
                '-------------------------------------------------------------------
            End If
            '----------------------------------------------------------------------------------------
            wk_rs.Close()
            DBcn.Close()                                            '終了処理
            '************************************************
            'データリーダーを閉じる
            '***********************************************
            With CMdmd
                .Connection = Nothing
                .Transaction = Nothing
            End With
            wkAD.ER_String = ""
        Catch ex As Exception
            Front_Read = 1
            wkAD.ER_String = ex.Message                            'エラ内容
            MessageBox.Show(wkAD.ER_String, "メッセージ")
            If wk_rs IsNot Nothing Then wk_rs.Close()
            If DBcn IsNot Nothing Then DBcn.Close()
        End Try
        Return Front_Read
    End Function

    '*************************************************************************************************
    '*　処理名　：印刷　実績データ出力処理                                                      *
    '*                                                                                               *
    '*　機能　　：印刷　実績データ出力処理                                                       *
    '*************************************************************************************************
    Private Function Data_Set(ByRef FA As 明細_F, ByVal LA As 明細_F) As Integer
        ' Builds the 費目日報 print table, and the workbook when Excel output is on, from the slip
        ' details of one side between FA's and LA's dates and 款 codes. Each 款 forms one group with
        ' its own running balance and totals. Groups are paged at FA.行数 lines, with carry lines at
        ' page ends and filler lines that have no date or amounts closing a group's last page. It
        ' returns 0 after a full run, -9999 when stopped, the Excel open result when the workbook
        ' cannot be opened, and 1 when no rows match or an error is raised. Otherwise it returns
        ' the last nonzero insert code.
        Dim DTMDB As MDBDB_F
        Dim wkAD As 明細_F
        Dim LMeiB As 明細_F
        Dim PrtAD As 明細_F
        Dim DB_MDB As String
        Dim DB_SQL As String
        Dim wk_rs As System.Data.OleDb.OleDbDataReader
        Dim CMdmd As System.Data.OleDb.OleDbCommand
        Dim DBcn As System.Data.OleDb.OleDbConnection

        ' Tabstr names the print table that is checked and cleared before the run. Lpname names
        ' the workbook that receives the same lines when Excel output is on.
        Dim Tabstr As String = "費目日報"
        Dim Lpname As String = "費目日報"
        '集計終了後　データーサーチ
        Dim STr As String = ""
        Dim GyouCnt As Integer
        Dim LSWa As Integer
        ' CpLA is the shared record for carry, brought-forward and filler lines. Between those
        ' lines it also holds the current group's 収入金額 and 支出金額 totals, which the carry lines
        ' print.
        Dim CpLA As 明細_F
        ' PrintNo is the Long counter written to 印刷登録番号. It goes up by 1 after every written line.
        Dim PrintNo As Long     '印刷№

        ' GyouCnt is the number of the next line on the current page, counted from 1. A page holds
        ' FA.行数 lines, including carry and filler lines.
        GyouCnt = 1
        Call Access_JetSET(DTMDB)
        ' When JichiP00_Max reports a count above 0 for the print table, JichiP00_UPDEL is called
        ' on that table before anything is written.
        If LBasDBP0.JichiP00_Max(Tabstr) > 0 Then
            LSWa = LBasDBP0.JichiP00_UPDEL(Tabstr)
        End If
        ' "#" is the Jet SQL date delimiter, so the date conditions read like 起票日 >=#2014/04/01#.
        FA.O_YMD = "#"
        ' Print numbers restart at 1 on each run.
        PrintNo = 1

        ' ExCel_Aloc runs whether or not Excel output is chosen, but its result stops the run only
        ' when FA.Exc_FLG is set.
        LSWa = ExCel_Aloc(Lpname)
        If FA.Exc_FLG <> 0 And LSWa <> 0 Then
            MsgBox("EXCELファイルを開けません。", MsgBoxStyle.Exclamation, "メッセージ")
            Return LSWa
        End If

        ' Page numbering starts at 1. LMeiB and CpLA start cleared, so LMeiB.款 is 0 until the
        ' first row arrives.
        FA.頁NO = 1
        Call LBasClear.明細_Clear(LMeiB)
        Call LBasClear.明細_Clear(CpLA)
        If FA.入出 = 0 Then
            FA.入出名 = "収入"
        End If
        If FA.入出 = 1 Then
            FA.入出名 = "支出"
        End If
        '開始処理
        CpLA.収入金額 = 0
        ' The balance starts at 0, and each group change resets it again.
        FA.差引残額 = 0
        '----------------------------------------
        LSWa = 1
        Dim ファイル名 As String = ""
        '   データーベース名
        DB_MDB = "出納明細"

        '   SELECT規文作成
        DB_SQL = " SELECT "
        ' All detail columns are read and copied by LBasCopy.明細_Copy. Only the category name comes
        ' from the join.
        DB_SQL += " MEI.*"
        DB_SQL += ",HIM.款費目名"
        DB_SQL += " FROM " & DB_MDB & " AS MEI"
        ' The LEFT JOIN keeps detail rows that have no matching 費目マスタ entry. Their 款費目名 comes back
        ' null and is skipped below.
        DB_SQL += " LEFT JOIN 費目マスタ AS HIM"
        DB_SQL += " ON MEI.年度 = HIM.年度"
        DB_SQL += " AND MEI.入出 = HIM.入出"
        DB_SQL += " AND MEI.款 = HIM.款"
        DB_SQL += " AND MEI.項 = HIM.項"
        DB_SQL += " WHERE MEI.年度 = " & FA.年度        '年度
        ' Both date bounds are inclusive here. Example: 2014/04/01 to 2015/03/31 takes every slip
        ' dated in that span, including both end days.
        DB_SQL += " AND MEI.起票日 >=" & FA.O_YMD & Format(FA.起票日, "yyyy/MM/dd") & FA.O_YMD
        DB_SQL += " AND MEI.起票日 <=" & FA.O_YMD & Format(LA.起票日, "yyyy/MM/dd") & FA.O_YMD

        ' Neither Inp_Chk nor this query checks the order of the codes, so a start code above the
        ' end code matches no rows and the run returns 1.
        DB_SQL += " AND MEI.款 >=" & FA.款
        DB_SQL += " AND MEI.款 <=" & LA.款

        DB_SQL += " AND MEI.入出 =" & FA.入出
        '   ソート順 0日付順　1伝票№順
        Select Case FA.Sort_FLG
            Case 0
                ' Both orders begin with 款, which the group test below needs. If rows were not
                ' sorted by 款, a 款 seen again after another one would open a second group with a
                ' fresh balance.
                DB_SQL += " ORDER BY MEI.款,MEI.起票日,MEI.登録番号"
            Case 1
                DB_SQL += " ORDER BY MEI.款,MEI.登録番号"
        End Select
        '**************************************************
        'SELECT実行
        '***************************************************
        Try
            DBcn = New OleDbConnection(DTMDB.MDB_DBConection)
            CMdmd = New OleDbCommand(DB_SQL, DBcn)
            CMdmd.CommandTimeout = 0
            DBcn.Open()
            wk_rs = CMdmd.ExecuteReader
            ' LSWa stays 1 until a row is read. A range with no rows therefore returns 1, no
            ' padding is written, and PriButton_Click neither prints nor shows a message.
            LSWa = 1
            ' Each row becomes one detail line. The group, page and carry handling runs first, so
            ' the detail always lands on the page those steps leave open.
            While wk_rs.Read
                LSWa = 0
                ' The row is copied field by field into wkAD. The category name is taken
                ' separately because it comes from the joined master and may be null.
                Call LBasCopy.明細_Copy(wkAD, wk_rs)
                If Not IsDBNull(wk_rs.Item("款費目名")) Then
                    wkAD.款費目名 = wk_rs.Item("款費目名")
                End If
                ' A new 款 starts a new group, so the running balance and the group totals in CpLA
                ' restart at 0.
                If LMeiB.款 <> wkAD.款 Then
                    FA.差引残額 = 0
                    CpLA.収入金額 = 0
                    CpLA.支出金額 = 0
                    ' LMeiB.款 is 0 only before the first group, so the first group always starts
                    ' on page 1 with nothing to pad.
                    If LMeiB.款 = 0 Then
                        FA.頁NO = 1
                    Else
                        If FA.行数 >= GyouCnt Then
                            While FA.行数 >= GyouCnt
                                CpLA.頁NO = FA.頁NO
                                CpLA.入出 = FA.入出
                                CpLA.入出名 = FA.入出名
                                CpLA.年度 = FA.年度
                                CpLA.年 = ""
                                CpLA.月 = ""
                                CpLA.日 = ""
                                ' Filler lines still carry the previous group's 款 and name,
                                ' because LMeiB is updated only after this loop.
                                CpLA.款 = LMeiB.款
                                CpLA.款費目名 = LMeiB.款費目名
                                CpLA.自治会名 = Trim(FA.自治会名)
                                ' Fillers carry a zero balance and zero amounts. Zeroing the
                                ' totals here loses nothing, because the new group's totals were
                                ' reset just above.
                                CpLA.差引残額 = 0
                                CpLA.収入金額 = 0
                                CpLA.支出金額 = 0
                                ' Each filler takes its own print number, like any other line.
                                CpLA.印刷登録番号 = PrintNo
                                ' STr already holds the table name, set by the preceding detail
                                ' line.
                                LSWa = LBasInsP.出納_GPINS(STr, CpLA)
                                If LSWa <> 0 Then
                                    Exit While
                                End If
                                If FA.Exc_FLG <> 0 Then
                                    LSWa = ExlBas.出納明細EXL_GINS(Lpname, CpLA)
                                End If
                                PrintNo = PrintNo + 1
                                GyouCnt = GyouCnt + 1
                            End While
                            ' GyouCnt is reset to 1 only inside this If. When 行数 is below GyouCnt,
                            ' as with 行数 = 0, the count carries on into the next group.
                            GyouCnt = 1
                        End If
                        ' Page numbers run on across groups. A group that follows one ending on
                        ' page 2 starts on page 3.
                        FA.頁NO = FA.頁NO + 1
                    End If
                    ' LMeiB remembers the current group's 款 and name. Carry, brought-forward and
                    ' filler lines take theirs from it.
                    LMeiB.款 = wkAD.款
                    LMeiB.款費目名 = wkAD.款費目名
                Else
                    ' When the page is down to its last line, that line becomes the carry-forward
                    ' line. The next page then opens with a brought-forward line. Both show the
                    ' running balance and the group totals so far. Example: with 行数 = 30, page 1
                    ' holds 29 detail lines and the carry line, and each later page holds the
                    ' brought-forward line, 28 detail lines and the carry line.
                    If FA.行数 = GyouCnt Then
                        CpLA.頁NO = FA.頁NO
                        CpLA.入出 = FA.入出
                        CpLA.入出名 = FA.入出名
                        CpLA.年度 = FA.年度
                        CpLA.年 = ""
                        CpLA.月 = ""
                        CpLA.日 = ""
                        CpLA.款 = LMeiB.款
                        CpLA.款費目名 = LMeiB.款費目名
                        CpLA.摘要 = "次頁繰越"
                        CpLA.自治会名 = Trim(FA.自治会名)
                        CpLA.差引残額 = FA.差引残額
                        CpLA.印刷登録番号 = PrintNo
                        STr = "費目日報"
                        LSWa = LBasInsP.出納_GPINS(STr, CpLA)
                        If LSWa <> 0 Then
                            Exit While
                        End If
                        If FA.Exc_FLG <> 0 Then
                            LSWa = ExlBas.出納明細EXL_GINS(Lpname, CpLA)
                        End If
                        PrintNo = PrintNo + 1
                        GyouCnt = GyouCnt + 1
                        ' The carry line closes the page, so line counting restarts at 1 for the
                        ' new page.
                        GyouCnt = 1
                        ' The brought-forward line opens the new page, so its page number is read
                        ' after the increment.
                        FA.頁NO = FA.頁NO + 1
                        CpLA.頁NO = FA.頁NO
                        CpLA.入出 = FA.入出
                        CpLA.入出名 = FA.入出名
                        CpLA.年度 = FA.年度
                        CpLA.年 = ""
                        CpLA.月 = ""
                        CpLA.日 = ""
                        CpLA.款 = LMeiB.款
                        CpLA.款費目名 = LMeiB.款費目名
                        ' CpLA.差引残額 and the group totals are not reassigned, so the
                        ' brought-forward line repeats the figures of the carry line.
                        CpLA.摘要 = "前頁より"
                        CpLA.自治会名 = Trim(FA.自治会名)
                        CpLA.印刷登録番号 = PrintNo
                        STr = "費目日報"
                        LSWa = LBasInsP.出納_GPINS(STr, CpLA)
                        If LSWa <> 0 Then
                            Exit While
                        End If
                        If FA.Exc_FLG <> 0 Then
                            LSWa = ExlBas.出納明細EXL_GINS(Lpname, CpLA)
                        End If
                        ' Clears the label so that later filler lines, which reuse CpLA, print
                        ' nothing in 摘要.
                        CpLA.摘要 = ""
                        PrintNo = PrintNo + 1
                        GyouCnt = GyouCnt + 1
                    End If
                End If

                ' The side and side name come from FA, so each detail line carries the side name
                ' set at the start of the run.
                wkAD.入出 = FA.入出
                wkAD.入出名 = FA.入出名

                '
                Select Case wkAD.入出                            '入出区分
                    Case 0                                          '収入
                        ' Within a group the balance only adds the chosen side's amounts. Example:
                        ' a balance of 5,000 and a receipt of 1,200 give 6,200, and the group's
                        ' 収入金額 total grows by the same 1,200.
                        wkAD.差引残額 = FA.差引残額 + wkAD.収入金額
                        CpLA.収入金額 = CpLA.収入金額 + wkAD.収入金額
                    Case 1                                          '支出
                        wkAD.差引残額 = FA.差引残額 + wkAD.支出金額
                        CpLA.支出金額 = CpLA.支出金額 + wkAD.支出金額
                End Select
                '
                FA.差引残額 = wkAD.差引残額
                ' Carry lines take the dates of the latest detail line.
                CpLA.起票日 = wkAD.起票日
                CpLA.確定日 = wkAD.確定日
                ' These are the two-digit parts of the slip date; 2014/06/05 gives 14, 06 and 05.
                wkAD.年 = Format(wkAD.起票日, "yy")
                wkAD.月 = Format(wkAD.起票日, "MM")
                wkAD.日 = Format(wkAD.起票日, "dd")
                wkAD.自治会名 = Trim(FA.自治会名)
                ' The detail line takes the page number that is current after any group change or
                ' carry above.
                wkAD.頁NO = FA.頁NO
                ' The line is written from the copy PrtAD, which receives the print number.
                PrtAD = wkAD
                ' 印刷登録番号 numbers every written line from 1 in output order, whether it is a
                ' detail, carry or filler line.
                PrtAD.印刷登録番号 = PrintNo
                STr = "費目日報"        '費目日報
                ' When the table insert does not succeed, the loop ends at once and its code
                ' becomes the result.
                LSWa = LBasInsP.出納_GPINS(STr, PrtAD)
                If LSWa <> 0 Then
                    Exit While
                End If

                If FA.Exc_FLG <> 0 Then
                    LSWa = ExlBas.出納明細EXL_GINS(Lpname, PrtAD)
                End If
                PrintNo = PrintNo + 1
                GyouCnt = GyouCnt + 1
                ' DoEvents lets a click on the stop button run during the loop. That click sets
                ' Event_chk, and any nonzero value ends the loop here.
                System.Windows.Forms.Application.DoEvents()     '画面視認
                If Event_chk <> 0 Then
                    ' -9999 is the code that PriButton_Click checks to show the stop message.
                    LSWa = -9999
                    Exit While                               'イベント中止
                End If
            End While
            '----------------------------------------------------------------------------------------
            wk_rs.Close()
            DBcn.Close()                                            '終了処理
            ' データリーダーを閉じる
            With CMdmd
                .Connection = Nothing
                .Transaction = Nothing
            End With

            wkAD.ER_String = ""
        Catch ex As Exception
            ' Any exception ends the run with 1 after a message. Lines already written stay in the
            ' table and the workbook.
            LSWa = 1
            wkAD.ER_String = ex.Message                            'エラ内容
            MessageBox.Show(wkAD.ER_String, "メッセージ")
            If wk_rs IsNot Nothing Then wk_rs.Close()
            If DBcn IsNot Nothing Then DBcn.Close()
        End Try
        ' The last page is padded only after a full run, so a stopped or failed run leaves it
        ' short.
        If LSWa = 0 Then
            ' Pads the last page of the final group; the filler lines keep LMeiB's 款.
            If FA.行数 >= GyouCnt Then
                While FA.行数 >= GyouCnt
                    CpLA.頁NO = FA.頁NO
                    CpLA.入出 = FA.入出
                    CpLA.入出名 = FA.入出名
                    CpLA.年度 = FA.年度
                    CpLA.年 = ""
                    CpLA.月 = ""
                    CpLA.日 = ""
                    CpLA.款 = LMeiB.款
                    CpLA.款費目名 = LMeiB.款費目名
                    CpLA.自治会名 = Trim(FA.自治会名)
                    CpLA.差引残額 = 0
                    CpLA.収入金額 = 0
                    CpLA.支出金額 = 0
                    CpLA.印刷登録番号 = PrintNo
                    ' STr already holds the table name here. LSWa = 0 means at least one detail
                    ' insert succeeded, and each detail sets STr before its insert.
                    LSWa = LBasInsP.出納_GPINS(STr, CpLA)
                    If LSWa <> 0 Then
                        Exit While
                    End If
                    If FA.Exc_FLG <> 0 Then
                        LSWa = ExlBas.出納明細EXL_GINS(Lpname, CpLA)
                    End If
                    PrintNo = PrintNo + 1
                    GyouCnt = GyouCnt + 1
                End While
            End If

        End If
        '----------------------------------------
        Return LSWa
    End Function
    '*************************************************************************************************
    '*　処理名　：印刷　入力チェック処理                                                              *
    '*                                                                                               *
    '*　機能                                                                                         *
    '*                                                                                               *
    '*************************************************************************************************
    Private Function Inp_Chk(ByRef FA As 明細_F, ByRef LA As 明細_F) As Integer
        ' Clears FA and LA and fills them from the screen in eight steps. It stops at the first
        ' failing step, which shows its own message. FA receives the side, the year, the start
        ' date, the start 款, the lines per page, the Excel and sort flags and the heading text. LA
        ' receives the end date and the end 款. The result is 0 when every step passes and 1
        ' otherwise.
        Dim Fkmk As Integer
        Call LBasClear.明細_Clear(FA)
        Call LBasClear.明細_Clear(LA)
        ' The side comes from OGATA_INOUT, the same value that sets the INOUT button and the
        ' category list.
        FA.入出 = OGATA_INOUT
        ' The year always comes from the loaded record, not from anything on the screen.
        FA.年度 = L年度_S.年度
        Dim G_Chk As Integer = 0
        For Fkmk = 0 To 7
            Select Case Fkmk
                Case 0
                    '   伝票入力　起票日
                    With Ymd0
                        ' The box text is passed through LibMain.strDate and written back to the
                        ' box before the date check.
                        .Text = LibMain.strDate(.Text)
                        If IsDate(.Text) = False Then
                            G_Chk = 1
                        Else
                            ' A year before 1900 fails the step just as text that is not a date
                            ' does.
                            If Format(.Text, "yyyy") < "1900" Then
                                G_Chk = 1
                            End If
                        End If
                        If G_Chk <> 0 Then
                            MsgBox("出納伝票の日付が見つかりません。" & vbLf & "伝票未入力の可能性があります。", MsgBoxStyle.Exclamation, "メッセージ")
                        Else
                            ' Formatting and converting again keeps only the date part.
                            FA.起票日 = CDate(Format(CDate(.Text), "yyyy/MM/dd"))
                        End If
                    End With
                Case 1      '終了日
                    G_Chk = 0
                    With Ymd1
                        .Text = LibMain.strDate(.Text)
                        If IsDate(.Text) = False Then
                            G_Chk = 1
                        Else
                            If Format(.Text, "yyyy") < "1900" Then
                                G_Chk = 1
                            End If
                        End If
                        If G_Chk <> 0 Then
                            MsgBox("対象年度が未設定です。" & vbLf & "対象年度を設定して下さい。", MsgBoxStyle.Exclamation, "メッセージ")
                        Else
                            LA.起票日 = CDate(Format(CDate(.Text), "yyyy/MM/dd"))
                        End If
                    End With
                Case 2      '開始款費目No
                    With Tcode
                        ' A non-numeric entry leaves 款 as it was after clearing, and a 款 of 0
                        ' fails this step.
                        If IsNumeric(.Text) Then
                            FA.款 = LibMain.kanmanukiL(.Text)
                        End If
                        If FA.款 = 0 Then
                            MsgBox("開始 [費目]NOを取得できません。" & vbLf & "[費目]NOを確認して下さい。", MsgBoxStyle.Exclamation, "メッセージ")
                            G_Chk = 1
                            .Focus()
                        End If
                    End With
                Case 3      '終了款費目No
                    With Tcode1
                        If IsNumeric(.Text) Then
                            LA.款 = LibMain.kanmanukiL(.Text)
                        End If
                        If LA.款 = 0 Then
                            MsgBox("終了 [費目]NOを取得できません。" & vbLf & "[費目]NOを確認して下さい。", MsgBoxStyle.Exclamation, "メッセージ")
                            G_Chk = 1
                            .Focus()
                        End If
                    End With
                Case 4      '行数
                    ' This step checks nothing. A 行数 of 0 gives Data_Set no page breaks and no
                    ' filler lines.
                    Call Text_GyoGet(FA)
                Case 5      'Excel
                    With Exc_chk
                        FA.Exc_FLG = 0
                        If .Checked = True Then
                            FA.Exc_FLG = 1
                        End If
                    End With
                Case 6      'ソート順　0日付順　1伝票№順
                    With Sort_Chk1
                        ' 0 sorts by date and then entry number, and 1 by entry number alone, both
                        ' within 款.
                        FA.Sort_FLG = 0
                        If .Checked = True Then
                            FA.Sort_FLG = 1
                        End If
                    End With
                Case 7      '自治会名称
                    With TName
                        ' 自治会名 takes the whole heading shown in TName, which Title_Dsp builds from
                        ' the year and the association name. That heading is what every printed
                        ' line carries.
                        FA.自治会名 = Trim(.Text)
                    End With
                    ' An empty heading fails the step, so a run cannot start without one.
                    If Len(Trim(FA.自治会名)) = 0 Then
                        MsgBox("自治会名を取得できません。", MsgBoxStyle.Exclamation, "メッセージ")
                        G_Chk = 1
                    End If
            End Select
            If G_Chk <> 0 Then
                Exit For
            End If
        Next Fkmk
        Inp_Chk = G_Chk
    End Function
    '*************************************************************************************************
    '*　処理名　：行数取得処理                                                                       *
    '*　機能　　：行数エリアより行数を取得する                                                      *
    '*************************************************************************************************
    Private Sub Text_GyoGet(ByRef DA As 明細_F)
        ' Reads TGyosu into DA.行数. An empty or non-numeric box leaves DA.行数 unchanged.
        With TGyosu
            If IsNumeric(.Text) Then
                DA.行数 = LibMain.kanmanukiL(.Text)
            End If
        End With
    End Sub
    '*************************************************************************************************
    '*　処理名　：行数再表示処理                                                                     *
    '*　機能　　：行数エリアを再表示する                                                            *
    '*************************************************************************************************
    Private Sub Text_Gyo(ByVal DA As 行数_F)
        ' Writes DA.行数 back to TGyosu through LibMain.skanma, using the box's MaxLength.
        With TGyosu
            .Text = LibMain.skanma(DA.行数, .MaxLength, 0)
        End With
    End Sub
    '*************************************************************************************************
    '*　処理名　：事業名称出力設定処理                                                               *
    '*                                                                                               *
    '*　機能　　：名称レコードを事業名称表示項目へ出力する                                          *
    '*                                                                                               *
    '*************************************************************************************************
    Private Sub Title_Dsp()
        '--------------------------------------------------------------------------------------------
        Dim STS As Integer = 0
        ' Builds the heading in TName in the year style chosen by Title_Chk1. Unchecked gives the
        ' era name, the first two characters of the era date text and 年度. Checked gives the
        ' Western year and 年度, for example 2014年度. Both end with two spaces and the association
        ' name. L和暦_S, L年度_S and L名称_S must be loaded first, and File_Open loads them before its
        ' first call.
        With Title_Chk1
            If .Checked = True Then
                STS = 1
            End If
        End With
        With TName
            Select Case STS
                Case 0      '和暦
                    .Text = Trim(L和暦_S.和暦名) & Strings.Left(L和暦_S.和暦日付, 2) & "年度" & Space(2) & Trim(L名称_S.自治会名)
                Case 1      '西暦
                    .Text = L年度_S.年度 & "年度" & Space(2) & Trim(L名称_S.自治会名)
            End Select
        End With
        '--------------------------------------------------------------------------------------------
    End Sub

    '*************************************************************************************************
    '*　処理名　：年度コードの期間名称出力処理                                                       *
    '*                                                                                               *
    '*　機能　　：年度レコードに該当した期間名称，開始終了年月を出力する                            *
    '*                                                                                               *
    '*************************************************************************************************
    Private Sub 年度_Dsp(ByVal DA As 年度_F)
        '--------------------------------------------------------------------------------------------
        With TNendo
            ' Shows the year number and, below it, the year's start and end dates joined by ～.
            .Text = LibMain.skanma(DA.年度, .MaxLength, 0)
        End With
        With THani
            .Text = Format(DA.開始年月日, "yyyy/MM/dd") & " ～ " & Format(DA.終了年月日, "yyyy/MM/dd")
        End With
        '--------------------------------------------------------------------------------------------
    End Sub

    '*************************************************************************************************
    '*　処理名　：印刷出力　初期処理                                                                 *
    '*　機能　　：自治会名称レコード，年度レコードを読込初期処理を行う　　　　　                    *
    '*************************************************************************************************
    Private Function File_Open() As Integer
        ' Runs twelve setup steps in order and stops at the first nonzero result, which
        ' Formp03_Shown treats as a reason to close the screen. The steps load the latest year and
        ' show it, derive its era, load the association name and show the heading, fill the
        ' category list, set the date range from the first slip, and read the saved lines-per-page
        ' value. Later steps read L年度_S and LA01, which earlier steps set, so the order must stay.
        File_Open = 0
        Dim LA01 As 費目_F
        Dim LA05 As 明細_F
        Dim LAD As String = ""
        Dim Lws As String = ""
        Dim Fkmk As Integer
        '****************************************************************************************************
        Dim LA06 As 行数_F
        Dim G_Chk As Integer = 0
        For Fkmk = 0 To 11
            Select Case Fkmk
                Case 0
                    '-----------------------------------年度マスタofオープン----------------------------------
                    Call LBasClear.年度_Clear(L年度_S)
                    G_Chk = LBASDBDAO00.JichiHDAO03_Open(LAD, 0)
                Case 1      '年度マスタ入力　初期処理　最新年度取得
                    L年度_S.SELECT_NO = 1   '最新取得
                    L年度_S.NOW_FLG = 1
                    G_Chk = LBasInp.年度_Ginput(L年度_S)
                    If G_Chk <> 0 Then
                        MsgBox("対象年度を設定して下さい。", MsgBoxStyle.Exclamation, "メッセージ")
                    End If
                Case 2      '対象年度設定
                    Call 年度_Dsp(L年度_S)
                Case 3
                    '-----------------------------------和暦マスタofオープン----------------------------------
                    Call LBasClear.和暦_Clear(L和暦_S)
                    ' G_Chk here holds only the result of opening the era table. The era lookups
                    ' that follow do not change it.
                    G_Chk = LBASDBDAO00.和暦DAO_Open(LAD, 0)
                    ' The era is taken from the start date of the loaded year.
                    L和暦_S.年号NO = LBasInp.和暦_Retdb(L年度_S.開始年月日, L和暦_S.和暦日付, 1)
                    L和暦_S.和暦名 = LBasInp.和号_Ret(L和暦_S.年号NO)
                Case 4
                    '-----------------------------------自治会名称マスタofオープン--------------------------
                    G_Chk = LBASDBDAO00.JichiHDAO05_Open(LAD, 0)
                    If G_Chk = 0 Then
                        G_Chk = LBasInp.名称_Ginput(L名称_S)
                        ' An empty association name counts as a failure, even when the read itself
                        ' succeeded.
                        If Len(Trim(L名称_S.自治会名)) = 0 And G_Chk = 0 Then
                            G_Chk = 1
                        End If
                    End If
                    If G_Chk <> 0 Then
                        MsgBox("自治会名称を先に登録して下さい。", MsgBoxStyle.Exclamation, "メッセージ")
                    Else
                        Call Title_Dsp()
                    End If
                Case 5
                    '-----------------------------------文字マスタofオープン----------------------------------
                    G_Chk = LBASDBDAO00.JichiHDAO04_Open(Lws, 0)
                Case 6      '費目マスタ入力　初期処理
                    G_Chk = LBASDBDAO00.JichiHDAO01_Open(LAD, 0)
                    ' LA01 carries the side and year into the next step's 款_Aditm. That call
                    ' returns 1 for an empty list, which ends the steps and closes the screen.
                    LA01.入出 = OGATA_INOUT
                    LA01.年度 = L年度_S.年度
                Case 7
                    '-----------------------------------款費目リスト設定----------------------------------
                    G_Chk = 款_Aditm(LA01)             '年度　費目　レコード読込み処理
                Case 8
                    '-----------------------------------出納明細レコードofオープン--------------------------
                    G_Chk = LBASDBDAO00.JichiDAO01_Open(LAD, 0)
                Case 9      '伝票入力　
                    '---------------------------------------------------------------------------------------
                    LA05.年度 = L年度_S.年度
                    ' The start date is the earlier of the first slip date and the start of the
                    ' year.
                    LA05.起票日 = LBasDB00.出納_開始日(LA05)
                    ' Example: a first slip on 2014/05/10 in a year starting 2014/04/01 gives
                    ' 2014/04/01, while a first slip on 2014/03/28 keeps 2014/03/28.
                    If LA05.起票日 > L年度_S.開始年月日 Then
                        LA05.起票日 = L年度_S.開始年月日
                    End If
                    ' A year of 1950 or earlier is taken as no slips found, and the screen closes.
                    If Val(Format(LA05.起票日, "yyyy")) > 1950 Then
                        With Ymd0
                            ' Ymd0 and Ymd1 are hidden and read-only, so these two dates are the
                            ' range every print uses.
                            .Text = Format(LA05.起票日, "yyyy/MM/dd")       '日付
                        End With
                        With Ymd1
                            .Text = Format(L年度_S.終了年月日, "yyyy/MM/dd")       '日付
                        End With
                    Else
                        MsgBox("出納伝票の日付が見つかりません。" & vbLf & "伝票未入力の可能性があります。", MsgBoxStyle.Exclamation, "メッセージ")
                        G_Chk = 1
                    End If
                Case 10
                    '------------------------------------行数参照ﾌｧｲﾙofオープン--------------------------------
                    G_Chk = LBASDBDAO00.JichiHDAO06_Open(LAD, 0)
                Case 11
                    '------------------------------------行数参照ﾌｧｲﾙﾚｺｰﾄﾞ読込--------------------------------
                    Call LBasClear.行数_Clear(LA06)
                    LA06.登録番号 = 2
                    G_Chk = LBasInp.行数_Ginput(LA06)
                    ' A missing lines-per-page record is not an error; the screen opens with
                    ' whatever LA06 holds.
                    G_Chk = 0
                    Call Text_Gyo(LA06)
            End Select
            If G_Chk <> 0 Then
                Exit For
            End If
        Next Fkmk
        Return G_Chk
    End Function
    '*************************************************************************************************
    '*　処理名　：印刷出力　初期処理　追加　                                                         *
    '*　機能　　：費目日報ファイルofオープン　　　　                                                *
    '*　　　　　　ファイル消去を行う　　　　　　　　　　                                            *
    '*************************************************************************************************
    Private Function File_POpen() As Integer
        ' Opens the 費目日報 print table through LBASDBDAOP0.JichiPDAO03_Open and returns its result.
        ' Formp03_Shown runs it only after File_Open has succeeded, and closes the screen when it
        ' is nonzero.
        File_POpen = 0
        Dim LAD As String = ""
        Dim Lws As String = ""
        Dim LSW01 As Integer = 0
        For LSW01 = 0 To 1
            Select Case LSW01
                Case 0
                    LAD = "費目日報"
                    File_POpen = LBASDBDAOP0.JichiPDAO03_Open(LAD, 0)
            End Select
            If File_POpen <> 0 Then
                Exit For
            End If
        Next LSW01
    End Function

    '*************************************************************************************************
    '*　処理名　：関連ボタン・入力項目制御処理                                                       *
    '*                                                                                               *
    '*　機能　　：全てのボタンを制御する                                                             *
    '*           * これらのボタンは押下後，使用不能となる                                            *
    '*           *                                                                                   *
    '*************************************************************************************************
    Private Sub Button_VB(ByVal mode As Boolean)
        ' True enables the Excel box and the print and end buttons and hides the stop button.
        ' False disables them and shows the stop button, so during a run only the stop button can
        ' act. PriButton_Click calls it with False before Data_Set and with True afterwards.
        Dim pmode As Boolean = True
        If mode = True Then
            pmode = False
        End If
        Exc_chk.Enabled = mode                    'Excel出力
        PriButton.Enabled = mode                    '印刷
        EndButton.Enabled = mode                    '終了
        StopButton.Visible = pmode                     '中止
    End Sub

    '*************************************************************************************************
    '*　処理名　：StChk_Clear                                                                       *
    '*　機能　　：開始・終了費目ボタン　クリア                                                      *
    '*                                                                                               *
    '*************************************************************************************************
    Private Sub StChk_Clear(ByVal Sno As Object)
        ' Unchecks the start (0) or end (1) selector button and restores its idle colour. Any
        ' other value changes nothing.
        Select Case Sno
            Case 0      '開始
                With St_chk0
                    .Checked = False
                    .BackColor = Color.Linen
                End With
            Case 1      '終了

                With St_chk1
                    .Checked = False
                    .BackColor = Color.Linen
                End With
        End Select
    End Sub

    '*************************************************************************************************
    '*　処理名　：活性コントロール制御処理                                                           *
    '*                                                                                               *
    '*　機能　　：日付入力項目を非表示にする                                                        *
    '*                                                                                               *
    '*************************************************************************************************
    Private Sub Text_VisibleNOt()
        ' Hides the two date boxes and their labels. They still hold the values that File_Open
        ' sets and Inp_Chk reads.
        LBL0.Visible = False
        LBL1.Visible = False
        With Ymd0
            .Visible = False
        End With
        With Ymd1
            .Visible = False
        End With
    End Sub
    '*************************************************************************************************
    '*　処理名　：表示･活性コントロール制御処理                                                     *
    '*                                                                                               *
    '*　機能　　：表示・入力項目の活性コントロールを行う                                            *
    '*           *                                                                                   *
    '*************************************************************************************************
    Private Sub Text_Act()
        ' Sets each control's starting value, colour and tab index, numbering the indexes from 0
        ' in the order listed. TabStop is turned off for all of them, so focus moves by the key
        ' handlers rather than by tab order. Formp03_Load calls this before File_Open fills the
        ' boxes.
        Dim Z_No As Integer = 0
        '----------------------------------------------------------------------------------------
        '入出区分
        With INOUT_Chk
            .ForeColor = Color.White
            ' An OGATA_INOUT of 0 shows receipts, and any other value shows payments. The button
            ' is disabled and only displays the side.
            If OGATA_INOUT = 0 Then
                .Checked = False
            Else
                .Checked = True
            End If
            If .Checked = True Then
                .Text = "支 出"
                .BackColor = Color.PowderBlue
            Else
                .Text = "収 入"
                .BackColor = Color.Violet
            End If
            ' INOUT_Chk takes tab index 0 and is disabled, so the side it shows cannot be changed
            ' on this screen.
            .TabIndex = Z_No
            .TabStop = False
            .Enabled = False
            Z_No = Z_No + 1
        End With
        '----------------------------------------------------------------------------------------
        With Title_Chk0
            ' The 和暦 style starts chosen, which matches Title_Dsp's branch for an unchecked
            ' Title_Chk1.
            .Checked = True
            .BackColor = Color.LightSalmon
            .TabIndex = Z_No
            .TabStop = False
            Z_No = Z_No + 1
        End With
        With Title_Chk1
            .Checked = False
            .BackColor = Color.Cyan
            .TabIndex = Z_No
            .TabStop = False
            Z_No = Z_No + 1
        End With
        '----------------------------------------------------------------------------------------
        '日付0
        With Ymd0
            ' File_Open step 9 overwrites both dates.
            .Text = Format(Now, "yyyy/MM/dd")       '日付
            .TabIndex = Z_No
            .TabStop = False
            ' The dates are read-only, so only code sets them.
            .ReadOnly = True
            Z_No = Z_No + 1
        End With
        '----------------------------------------------------------------------------------------
        '日付1
        With Ymd1
            .Text = Format(Now, "yyyy/MM/dd")       '日付
            .TabIndex = Z_No
            .TabStop = False
            .ReadOnly = True
            Z_No = Z_No + 1
        End With
        '----------------------------------------------------------------------------------------
        '年度処理
        With TNendo
            .Text = ""
            .TabIndex = Z_No
            .TabStop = False
            .ReadOnly = True
            Z_No = Z_No + 1
        End With
        '----------------------------------------------------------------------------------------
        '期間
        With THani
            .Text = ""
            .TabIndex = Z_No
            .TabStop = False
            .ReadOnly = True
            Z_No = Z_No + 1
        End With
        '----------------------------------------------------------------------------------------
        '事業名
        With TName
            .Text = ""
            .TabIndex = Z_No
            .TabStop = False
            .ReadOnly = True
            Z_No = Z_No + 1
        End With
        '----------------------------------------------------------------------------------------
        With Tcode
            ' Tcode and Tcode1 stay editable, while their name boxes are read-only and filled only
            ' by 款費目_Input.
            .Text = ""
            .TabIndex = Z_No
            .TabStop = False
            Z_No = Z_No + 1
        End With
        With THName
            .Text = ""
            .TabIndex = Z_No
            .TabStop = False
            .ReadOnly = True
            Z_No = Z_No + 1
        End With
        With Tcode1
            .Text = ""
            .TabIndex = Z_No
            .TabStop = False
            Z_No = Z_No + 1
        End With
        With THName1
            .Text = ""
            .TabIndex = Z_No
            .TabStop = False
            .ReadOnly = True
            Z_No = Z_No + 1
        End With
        '----------------------------------------------------------------------------------------
        With Kan_LIst
            .TabIndex = Z_No
            .TabStop = False
            Z_No = Z_No + 1
        End With
        '閉じるボタン
        With KACLSButton
            .TabIndex = Z_No
            .TabStop = False
            Z_No = Z_No + 1
        End With
        'チェックボックス
        With St_chk0
            .Checked = False
            .BackColor = Color.Linen
            .TabIndex = Z_No
            .TabStop = False
            Z_No = Z_No + 1
        End With
        With St_chk1
            .Checked = False
            .BackColor = Color.Linen
            .TabIndex = Z_No
            .TabStop = False
            Z_No = Z_No + 1
        End With
        'ボタン
        With Sort_Chk0
            ' Date order starts chosen, so FA.Sort_FLG is 0 unless Sort_Chk1 is checked.
            .Checked = True
            .BackColor = Color.LightSalmon
            .TabIndex = Z_No
            .TabStop = False
            Z_No = Z_No + 1
        End With
        With Sort_Chk1
            .Checked = False
            .BackColor = Color.Cyan
            .TabIndex = Z_No
            .TabStop = False
            Z_No = Z_No + 1
        End With
        With TGyosu
            .Text = ""
            .TabIndex = Z_No
            .TabStop = False
            Z_No = Z_No + 1
        End With
        With Exc_chk
            ' Excel output starts off, so a run prints unless the box is ticked.
            .Checked = False
            .TabIndex = Z_No
            .TabStop = False
            Z_No = Z_No + 1
        End With

        With PriButton                         '実行
            .TabIndex = Z_No
            .TabStop = False
            Z_No = Z_No + 1
        End With
        With StopButton                         '中止
            .TabIndex = Z_No
            .TabStop = False
            Z_No = Z_No + 1
        End With
        With EndButton
            .TabIndex = Z_No
            .TabStop = False
            Z_No = Z_No + 1
        End With
    End Sub

    '************************************************************************************************
    '*　処理名　：EVENT Ymd0_Enter PROC                                                              *
    '*　機能　　：日付入力　選択ＥＶＥＮＴ                                                          *
    '*                                                                                               *
    '*                                                                                               *
    '*************************************************************************************************
    Private Sub Ymd0_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles Ymd0.Enter
        ' Selecting the whole text lets typing replace the date instead of adding to it. The other
        ' entry boxes do the same.
        With Ymd0
            .SelectionStart = 0
            .SelectAll()
        End With
        EnKey_Chk = 0
    End Sub
    '************************************************************************************************
    '*　処理名　：KEY DOWN PROC                                                                      *
    '*　機能　　：ＣＲ押下ＥＶＥＮＴ                                                                 *
    '*                                                                                               *
    '*                                                                                               *
    '*************************************************************************************************
    Private Sub Ymd0_PreviewKeyDown(ByVal sender As Object, ByVal e As PreviewKeyDownEventArgs) Handles Ymd0.PreviewKeyDown
        ' A valid date moves focus on to Ymd1, and the Up key jumps back to Tcode1.
        Dim G_Sw As Integer = 0
        ' Enter and Tab reformat the date. Text that is not a date is cleared, and focus stays in
        ' the box.
        If e.KeyData = Keys.Enter Or e.KeyData = Keys.Tab Then       'cr key 押下
            With Ymd0
                If Len(Trim(.Text)) > 0 Then
                    .Text = Format(LibMain.strDate(.Text), "yyyy/MM/dd")
                    If IsDate(.Text) = False Then
                        .Text = ""
                    End If
                End If
                ' IsInputKey makes the control take the key itself instead of leaving it to the
                ' form's own navigation.
                e.IsInputKey = True
                If Len(Trim(.Text)) > 0 Then
                    Ymd1.Focus()
                Else
                    .Focus()
                End If
            End With
        End If
        If e.KeyData = Keys.Up Then
            Tcode1.Focus()
        End If
    End Sub
    '************************************************************************************************
    '*　処理名　：EVENT Ymd1_Enter PROC                                                              *
    '*　機能　　：日付入力　選択ＥＶＥＮＴ                                                          *
    '*                                                                                               *
    '*                                                                                               *
    '*************************************************************************************************
    Private Sub Ymd1_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles Ymd1.Enter
        With Ymd1
            .SelectionStart = 0
            .SelectAll()
        End With
        EnKey_Chk = 0
    End Sub
    '************************************************************************************************
    '*　処理名　：KEY DOWN PROC                                                                      *
    '*　機能　　：ＣＲ押下ＥＶＥＮＴ                                                                 *
    '*                                                                                               *
    '*                                                                                               *
    '*************************************************************************************************
    Private Sub Ymd1_PreviewKeyDown(ByVal sender As Object, ByVal e As PreviewKeyDownEventArgs) Handles Ymd1.PreviewKeyDown
        ' Handles keys the same way as Ymd0, except that a valid date moves on to the print button
        ' and Up returns to Ymd0.
        Dim G_Sw As Integer = 0
        If e.KeyData = Keys.Enter Or e.KeyData = Keys.Tab Then       'cr key 押下
            With Ymd1
                If Len(Trim(.Text)) > 0 Then
                    .Text = Format(LibMain.strDate(.Text), "yyyy/MM/dd")
                    If IsDate(.Text) = False Then
                        .Text = ""
                    End If
                End If
                e.IsInputKey = True
                If Len(Trim(.Text)) > 0 Then
                    PriButton.Focus()
                Else
                    .Focus()
                End If
            End With
        End If
        If e.KeyData = Keys.Up Then
            Ymd0.Focus()
        End If
    End Sub

    '*************************************************************************************************
    '*　処理名　：Form Shown処理                                                                     *
    '*　機能　　：各ファイルのオープン，初期表示を行う                                              *
    '*                                                                                               *
    '*************************************************************************************************
    Private Sub Formp03_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        ' Runs File_Open and then File_POpen, and skips the second if the first fails. The wait
        ' cursor set in Formp03_Load is cleared here. On success focus goes to the start code box.
        ' On failure the screen closes, after whatever messages the failing step showed.
        Dim LSW01 As Integer = 0
        Dim G_Chk As Integer

        For LSW01 = 0 To 1
            Select Case LSW01
                Case 0
                    G_Chk = File_Open()      '出力処理　初期処理 年度マスタ　自治会名称マスタ　費目マスタ
                Case 1
                    G_Chk = File_POpen()     '出力ファイルofオープン　費目日報一覧表作成　最終工程
            End Select
            If G_Chk <> 0 Then
                Exit For
            End If
        Next LSW01
        Me.Cursor = Cursors.Default
        If G_Chk = 0 Then
            ' On Error Resume Next keeps a focus failure from raising an error.
            On Error Resume Next
            Tcode.Focus()
        Else
            Me.Close()
        End If
    End Sub
    '*************************************************************************************************
    '*　処理名　：Form load処理                                                                      *
    '*　機能　　：画面初期設定，各種設定を行う　　　cf. form_set                                    *
    '*                                                                                               *
    '*************************************************************************************************
    Private Sub Formp03_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        '----------------------------------------------------------------------------------------
        Dim Z_No As Integer = 0
        ' Clears the list flags and LDOKO, hides the list, applies LibMain.Form_Set, sets the
        ' control defaults, hides the date boxes and enables the buttons. Loading the data waits
        ' for the Shown event, so the cursor stays a wait cursor until Formp03_Shown resets it.
        For Z_No = 0 To 5
            setting(Z_No) = 0
        Next Z_No
        Active_chk = 0        'Form Load event 起動済みflg
        LDOKO = 0
        ' The screen starts with the category list hidden.
        Call List_VB(0)
        Call LibMain.Form_Set(Me, 2)
        '----------------------------------------------------------------------------
        Call Text_Act()
        Call Text_VisibleNOt()
        Call Button_VB(True)
        Me.Cursor = Cursors.WaitCursor              'カーソルを砂時計に
        '----------------------------------------------------------------------------

    End Sub


    '*************************************************************************************************
    '*　処理名　：終了ボタン押下処理                                                                 *
    '*                                                                                               *
    '*************************************************************************************************
    Private Sub EndButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles EndButton.Click
        ' Button_VB disables this button during a run, so the screen cannot be closed from here
        ' while lines are being written.
        Me.Close()
    End Sub
    '*************************************************************************************************
    '*　処理名　：印刷開始ボタン押下処理                                                             *
    '*　機能　　：画面入力エリアの内容をチェック，問題がなければ印刷データを作成し出力する           *
    '*                                                                                               *
    '*************************************************************************************************
    Private Sub PriButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PriButton.Click
        '--------------------------------------------------------------------------------------------------------
        Dim Gym_Chk As Integer = 0
        '------------------------------------------------------------------------------------------------
        Dim Fd_Ad(1) As 明細_F
        ' Checks the inputs, builds the print lines with the buttons locked, and prints only when
        ' the run returned 0 and Excel output was off. Fd_Ad(0) holds the start values and
        ' options, and Fd_Ad(1) the end date and end 款. A failed check returns before the cursor
        ' or the buttons change.
        Dim Lp_name As String = "費目日報"
        Dim G_Chk As Integer = 0
        ' Cleared before each run, so a stop from an earlier run has no effect.
        Event_chk = 0                       'イベント強制ストップセット
        '-------------------------------------------------------------------------------------------------
        G_Chk = Inp_Chk(Fd_Ad(0), Fd_Ad(1))       '入力チェック
        If G_Chk <> 0 Then
            Exit Sub
        End If
        Me.Cursor = Cursors.WaitCursor              'カーソルを砂時計に
        Call Button_VB(False)
        Gym_Chk = Data_Set(Fd_Ad(0), Fd_Ad(1))    '実績データセット明細・累計データー作成
        ' Only the stop check in Data_Set sets -9999, so this message appears only after a stop.
        ' Other nonzero results show no message here.
        If Gym_Chk = -9999 Then
            MsgBox("ユーザーにより中止されました。", MsgBoxStyle.Exclamation, "メッセージ")
        End If
        ' With Excel output chosen, only the workbook is written and nothing is printed.
        If Gym_Chk = 0 And Fd_Ad(0).Exc_FLG = 0 Then
            Call Print_Out(Lp_name)      'プリント出力
        End If
        Me.Cursor = Cursors.Default              'カーソルをデフォルトに戻す
        ' The buttons come back whatever the outcome, including a stop or an error.
        Call Button_VB(True)
    End Sub
    '************************************************************************************************
    '*　処理名　：EVENT TGyosu_Enter PROC                                                            *
    '*　機能　　：開始行数　押下ＥＶＥＮＴ                                                          *
    '*                                                                                               *
    '*                                                                                               *
    '*************************************************************************************************
    Private Sub TGyosu_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TGyosu.Enter
        With TGyosu
            .SelectionStart = 0
            .SelectAll()
        End With
        EnKey_Chk = 0
    End Sub
    '************************************************************************************************
    '*　処理名　：TGyosu PreviewKeyDown                                                              *
    '*　機能　　：行数入力ボタン　押下ＥＶＥＮＴ                                                    *
    '*                                                                                               *
    '*                                                                                               *
    '*************************************************************************************************
    Private Sub TGyosu_PreviewKeyDown(ByVal sender As Object, ByVal e As PreviewKeyDownEventArgs) Handles TGyosu.PreviewKeyDown
        ' Enter or Tab saves a nonzero number as the lines-per-page default and moves on to the
        ' print button, while an empty box keeps focus. Inp_Chk reads the box again at print time,
        ' so a run uses the value in the box whether or not it was saved.
        Dim LA06 As 行数_F
        Dim G_Sw As Integer = 0
        If e.KeyData = Keys.Enter Or e.KeyData = Keys.Tab Then       'cr key 押下
            Call LBasClear.行数_Clear(LA06)     'レコードクリア
            With TGyosu
                If Len(Trim(.Text)) > 0 Then
                    If IsNumeric(.Text) Then
                        LA06.行数 = LibMain.kanmanukiL(.Text)  '入力文字変換
                    End If
                End If
                ' A nonzero value is saved at once and becomes the default for later sessions. An
                ' empty or 0 entry is not saved.
                If LA06.行数 <> 0 Then
                    G_Sw = 行数_Input(LA06)
                End If
                e.IsInputKey = True
                If Len(Trim(.Text)) > 0 Then
                    PriButton.Focus()
                Else
                    .Focus()
                End If
            End With
        End If
    End Sub
    '*****************************************************************************************
    '*　処理名　：EVENT 出力順チェックボタン押下PROC                                         *
    '*　機能　　：チェックボタン押下(日付順)                                                *
    '*　                                                                                    *
    '*                                                                                      *
    '*****************************************************************************************
    Private Sub Sort_Chk0_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Sort_Chk0.Click
        ' Keeps the two sort buttons exclusive. After the click toggles Sort_Chk0, its partner
        ' takes the opposite state, so one of the two stays checked. Example: clicking the checked
        ' date button unchecks it and checks Sort_Chk1.
        Dim Msg_Flg As Integer = 0
        With Sort_Chk0
            If .Checked = True Then
                .BackColor = Color.LightSalmon
            Else
                .BackColor = Color.Cyan
                Msg_Flg = 1
            End If
        End With
        With Sort_Chk1
            If Msg_Flg = 0 Then
                .Checked = False
                .BackColor = Color.Cyan
            Else
                .Checked = True
                .BackColor = Color.LightSalmon
            End If
        End With
    End Sub
    '*****************************************************************************************
    '*　処理名　：EVENT 出力順チェックボタン押下PROC                                         *
    '*　機能　　：チェックボタン押下(伝票入力順)                                            *
    '*　                                                                                    *
    '*                                                                                      *
    '*****************************************************************************************
    Private Sub Sort_Chk1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Sort_Chk1.Click
        ' Works like Sort_Chk0_Click from the other side. Inp_Chk reads only Sort_Chk1, so its
        ' state alone decides the order.
        Dim Msg_Flg As Integer = 0
        With Sort_Chk1
            If .Checked = True Then
                .BackColor = Color.LightSalmon
            Else
                .BackColor = Color.Cyan
                Msg_Flg = 1
            End If
        End With
        With Sort_Chk0
            If Msg_Flg = 0 Then
                .Checked = False
                .BackColor = Color.Cyan
            Else
                .Checked = True
                .BackColor = Color.LightSalmon
            End If
        End With
    End Sub


    '*****************************************************************************************
    '*　処理名　：EVENT 中止ボタン押下PROC                                                   *
    '*　機能　　：印刷データ出力を中止する                                                  *
    '*　                                                                                    *
    '*                                                                                      *
    '*****************************************************************************************
    Private Sub StopButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles StopButton.Click
        ' The Data_Set loop reads this after each detail line.
        Event_chk = LibMain.Stop_Chk
    End Sub
    '************************************************************************************************
    '*　処理名　：EVENT Kan_list_Click PROC                                                          *
    '*　機能　　：リスボックス　選択ＥＶＥＮＴ　コードナンバーに会した項目名称を選択                *
    '*                                                                                               *
    '*                                                                                               *
    '*************************************************************************************************
    Private Sub Kan_LIst_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Kan_LIst.Click
        ' Turns the chosen list entry into a 款 lookup for the box pair named by LDOKO. On success
        ' the selector button is cleared and focus moves on, to the end code for the start pair or
        ' to the print button for the end pair. Otherwise focus returns to that pair's code box.
        ' The list is hidden after any click that is acted on.
        Dim Kdtb As Integer = 0
        Dim LSW5 As Integer = 0
        Dim LA01a As 費目_F
        Dim G_sw As Integer = 1
        ' setting(0) is set by focus or a mouse press on the list, and cleared on leaving the list
        ' and after each click. A click is acted on only after one of those.
        If setting(0) <> 0 Then
            G_sw = 1
            Call LBasClear.費目_Clear(LA01a)
            ' The side and year are refreshed from OGATA_INOUT and the loaded year, as in the code
            ' boxes' key handlers.
            L入出 = OGATA_INOUT
            LA01a.入出 = L入出
            LA01a.年度 = L年度_S.年度
            With Kan_LIst
                ' The text before the first colon is the code. An empty or unreadable code gives 0
                ' and nothing is chosen, though the list is still hidden.
                Dim PS() As String = Split(.SelectedItem, ":", -1, CompareMethod.Text)
                Kdtb = UBound(PS)
                If Kdtb >= 0 Then
                    ' Val reads the leading digits, so an entry such as 012:name gives 12.
                    LA01a.款 = Val(PS(0))
                End If
            End With
            If LA01a.款 <> 0 Then
                LA01a.H_LEVEL = 0
                ' LDOKO decides whether the start boxes or the end boxes get the result.
                G_sw = 款費目_Input(LA01a, LDOKO)
                ' On Error Resume Next lets a failed Focus call pass without raising an error.
                On Error Resume Next
                If G_sw = 0 Then
                    StChk_Clear(LDOKO)
                    Select Case LDOKO
                        Case 0
                            Tcode1.Focus()
                        Case 1
                            PriButton.Focus()
                    End Select
                Else
                    Select Case LDOKO
                        Case 0
                            Tcode.Focus()
                        Case 1
                            Tcode1.Focus()
                    End Select
                End If
            End If
            Call List_VB(0)
        End If
        setting(0) = 0
    End Sub
    '************************************************************************************************
    '*　処理名　：KanLIst_GotFocus PROC                                                              *
    '*　機能　　：①キー　リストボックスにフォーカス移動時　選択セット　　　　　　　　　　          *
    '*                                                                                               *
    '*                                                                                               *
    '*************************************************************************************************
    Private Sub Kan_LIst_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles Kan_LIst.GotFocus
        setting(0) = 1
    End Sub
    '************************************************************************************************
    '*　処理名　：KanLIst_LostFocus PROC                                                             *
    '*　機能　　：KanLISTボックスよりフォーカスが外れた時                                            *
    '*                                                                                               *
    '*                                                                                               *
    '*************************************************************************************************
    Private Sub Kan_LIst_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles Kan_LIst.LostFocus
        setting(0) = 0
    End Sub
    '************************************************************************************************
    '*　処理名　：KanLIst_MouseDown PROC                                                             *
    '*　機能　　：マウスボタン　操作セット　　　　　　　　　　　　　　　　　　　　　　　　          *
    '*                                                                                               *
    '*                                                                                               *
    '*************************************************************************************************
    Private Sub Kan_LIst_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Kan_LIst.MouseDown
        ' MouseDown runs before Click, so a mouse pick is acted on even when the list did not have
        ' focus beforehand.
        setting(0) = 1
    End Sub

    ''' <summary>
    ''' Checking the start button clears the end button and opens the list for the start code.
    ''' Unchecking it hides the list.
    ''' </summary>
    Private Sub St_chk0_Click1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles St_chk0.Click
        Dim Msg_Flg As Integer = 0
        With St_chk0
            If .Checked = True Then
                .BackColor = Color.GreenYellow
            Else
                .BackColor = Color.Linen
                Msg_Flg = 1
            End If
            If Msg_Flg = 0 Then
                Call StChk_Clear(1)
                ' LDOKO is set before List_VB, which reads it to place the list under the start
                ' name box. A later pick in the list also fills the start pair.
                LDOKO = 0
                Call List_VB(1)
            Else
                Call List_VB(0)
            End If
        End With
    End Sub

    ''' <summary>
    ''' Checking the end button clears the start button and opens the list for the end code.
    ''' Unchecking it hides the list.
    ''' </summary>
    Private Sub St_chk1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles St_chk1.Click
        Dim Msg_Flg As Integer = 0
        With St_chk1
            If .Checked = True Then
                .BackColor = Color.GreenYellow
            Else
                .BackColor = Color.Linen
                Msg_Flg = 1
            End If
        End With
        With St_chk0
            If Msg_Flg = 0 Then
                .Checked = False
                .BackColor = Color.Linen
            End If
        End With
        '--------------------------------------------
        If Msg_Flg = 0 Then
            Call StChk_Clear(0)
            ' LDOKO is set to 1 before List_VB, so the list appears under the end name box and a
            ' pick fills the end pair.
            LDOKO = 1
            Call List_VB(1)
        Else
            Call List_VB(0)
        End If
    End Sub
    '************************************************************************************************
    '*　処理名　：EVENT Tcode_Enter PROC                                                             *
    '*　機能　　：テキストボックス　選択ＥＶＥＮＴ　　　　　　　　　　　　　　　　　　　　          *
    '*                                                                                               *
    '*                                                                                               *
    '*************************************************************************************************
    Private Sub Tcode_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles Tcode.Enter
        ' Selecting the whole text lets a new code replace the old one.
        With Tcode
            .SelectionStart = 0
            .SelectAll()
        End With
        EnKey_Chk = 0
    End Sub
    '************************************************************************************************
    '*　処理名　：EVENT Tcode_PreviewKeyDown PROC                                                    *
    '*　機能　　：ＣＲ押下ＥＶＥＮＴ　　　　　　　　　　　　　　　　　　　　　　　　　　            *
    '*                                                                                               *
    '*                                                                                               *
    '*************************************************************************************************
    Private Sub Tcode_PreviewKeyDown(ByVal sender As Object, ByVal e As PreviewKeyDownEventArgs) Handles Tcode.PreviewKeyDown
        ' On Enter or Tab, looks the typed 款 up. On success it reformats the box, hides the list
        ' and moves to the end code; otherwise focus stays here.
        Dim LA01 As 費目_F
        ' EnKey_Chk is reset on every key and set to 1 only for Enter or Tab.
        Dim G_Swa As Integer = 0
        EnKey_Chk = 0
        If e.KeyData = Keys.Enter Or e.KeyData = Keys.Tab Then       'cr key 押下
            With Tcode
                EnKey_Chk = 1
                '----------------------------------
                L入出 = OGATA_INOUT
                LA01.入出 = L入出
                LA01.年度 = L年度_S.年度
                LA01.款 = 0
                ' LDOKO 0 sends the result to the start boxes.
                LDOKO = 0
                If Len(Trim(.Text)) > 0 Then
                    ' A blank box leaves 款 at 0. 款費目_Input then returns 1, so focus stays here and
                    ' the boxes keep their text.
                    LA01.款 = LibMain.kanmanukiI(.Text)
                End If
                LA01.H_LEVEL = 0
                G_Swa = 款費目_Input(LA01, LDOKO)
                If G_Swa = 0 Then
                    ' Rewritten from LA01.款, which still holds the typed number when the lookup
                    ' found nothing.
                    .Text = LibMain.skanma(LA01.款, .MaxLength, 0)
                    Call StChk_Clear(0)
                    Call List_VB(0)
                    ' IsInputKey is set only on success. On failure the box simply takes focus
                    ' again.
                    e.IsInputKey = True
                    Tcode1.Focus()
                Else
                    .Focus()
                End If
            End With
        End If
    End Sub
    '************************************************************************************************
    '*　処理名　：EVENT Tcode1_Enter PROC                                                            *
    '*　機能　　：テキストボックス　選択ＥＶＥＮＴ　　　　　　　　　　　　　　　　　　　　          *
    '*                                                                                               *
    '*                                                                                               *
    '*************************************************************************************************
    Private Sub Tcode1_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles Tcode1.Enter
        With Tcode1
            .SelectionStart = 0
            .SelectAll()
        End With
        EnKey_Chk = 0
    End Sub
    '************************************************************************************************
    '*　処理名　：EVENT Tcode1_PreviewKeyDown PROC                                                   *
    '*　機能　　：ＣＲ・アップＫＥＹ　　　　　　　　　　　　　　　　　　　　　　　　　　            *
    '*                                                                                               *
    '*                                                                                               *
    '*************************************************************************************************
    Private Sub Tcode1_PreviewKeyDown(ByVal sender As Object, ByVal e As PreviewKeyDownEventArgs) Handles Tcode1.PreviewKeyDown
        ' Works like Tcode_PreviewKeyDown for the end pair, and also lets Up move back to the
        ' start code.
        Dim G_Swa As Integer = 0
        Dim LA01 As 費目_F
        EnKey_Chk = 0
        If e.KeyData = Keys.Enter Or e.KeyData = Keys.Tab Then       'cr key 押下
            With Tcode1
                EnKey_Chk = 1
                '----------------------------------
                L入出 = OGATA_INOUT
                LA01.入出 = L入出
                LA01.年度 = L年度_S.年度
                LA01.款 = 0
                ' LDOKO 1 sends the result to the end boxes.
                LDOKO = 1
                If Len(Trim(.Text)) > 0 Then
                    ' As with the start code, a blank box gives 0, the lookup returns 1 and focus
                    ' stays.
                    LA01.款 = LibMain.kanmanukiI(.Text)
                End If
                LA01.H_LEVEL = 0
                G_Swa = 款費目_Input(LA01, LDOKO)
                If G_Swa = 0 Then
                    .Text = LibMain.skanma(LA01.款, .MaxLength, 0)
                    Call StChk_Clear(1)
                    Call List_VB(0)
                    e.IsInputKey = True
                    PriButton.Focus()
                Else
                    .Focus()
                End If
            End With
        End If
        ' Up returns to the start code box, whatever else the key press did.
        If e.KeyData = Keys.Up Then
            Tcode.Focus()
        End If
    End Sub

    '*****************************************************************************************
    '*　処理名　：EVENT 年度表示チェックボタン押下PROC                                       *
    '*　機能　　：チェックボタン押下(和暦)                                                  *
    '*　                                                                                    *
    '*                                                                                      *
    '*****************************************************************************************
    Private Sub Title_Chk0_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Title_Chk0.Click
        ' Keeps the two year-style buttons exclusive, the same way as the sort buttons, and then
        ' redraws the heading. Title_Dsp reads only Title_Chk1.
        Dim Msg_Flg As Integer = 0
        With Title_Chk0
            If .Checked = True Then
                .BackColor = Color.LightSalmon
            Else
                .BackColor = Color.Cyan
                Msg_Flg = 1
            End If
        End With
        With Title_Chk1
            If Msg_Flg = 0 Then
                .Checked = False
                .BackColor = Color.Cyan
            Else
                .Checked = True
                .BackColor = Color.LightSalmon
            End If
        End With
        ' Redraws the heading in the chosen year style.
        Call Title_Dsp()
    End Sub
    '*****************************************************************************************
    '*　処理名　：EVENT 年度表示チェックボタン押下PROC                                       *
    '*　機能　　：チェックボタン押下(西暦)                                                  *
    '*　                                                                                    *
    '*                                                                                      *
    '*****************************************************************************************
    Private Sub Title_Chk1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Title_Chk1.Click
        ' Works like Title_Chk0_Click from the other side. TName changes at once, and with it the
        ' 自治会名 that Inp_Chk copies into every printed line.
        Dim Msg_Flg As Integer = 0
        With Title_Chk1
            If .Checked = True Then
                .BackColor = Color.LightSalmon
            Else
                .BackColor = Color.Cyan
                Msg_Flg = 1
            End If
        End With
        With Title_Chk0
            If Msg_Flg = 0 Then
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
    ''' Unchecks whichever end button is on and hides the list.
    ''' </summary>
    Private Sub KACLSButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles KACLSButton.Click
        ' Either selector may be on, so each is checked and cleared separately before the list is
        ' hidden.
        If St_chk0.Checked = True Then
            Call StChk_Clear(0)
        End If
        If St_chk1.Checked = True Then
            Call StChk_Clear(1)
        End If
        Call List_VB(0)
    End Sub

    ''' <summary>
    ''' Opens the help for this screen by passing the form to HELP_Read.
    ''' </summary>
    Private Sub ManuButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ManuButton.Click
        HELP_Read(Me)
    End Sub

End Class
