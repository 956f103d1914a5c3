' Lets the user pick a date range in the current 年度 and turns the 出納明細 rows in that range into
' page-sized report rows with a running balance. Each row is written through LBasInsP.出納_GPINS
' and, when the Excel box is checked, also into the 日計表 workbook. On Shown, File_Open and
' File_POpen load the year, 和暦, 自治会名, default dates and the saved line count, and any failure
' closes the form. PriButton_Click then runs Inp_Chk, then Data_Set (which calls ExCel_Aloc and
' Front_Read first), and then Print_Out only when Excel output is off. Paging state (the
' line-in-page counter, page number and print sequence T_NO) passes by reference between Data_Set
' and Front_Read, and Event_chk carries a stop request from StopButton into the running loop.
Option Explicit On

Imports dao
Imports System.Data.OleDb
Imports CrystalDecisions.CrystalReports.Engine

Public Class Formp02
    ''' <summary>
    ''' Report file name that Print_Out passes to Report.Report_Out.
    ''' </summary>
    Const Rpt_Nme As String = "\出納日報.rpt"

    ''' <summary>
    ''' Loaded once in File_Open and read later by Title_Dsp, Inp_Chk and Front_Read, so File_Open
    ''' must succeed before any report is built.
    ''' </summary>
    Dim L年度_S As LBasType.年度_F
    Dim L和暦_S As LBasType.和暦_F
    Dim L名称_S As LBasType.名称_F

    ''' <summary>
    ''' Stop flag: cleared at the start of PriButton_Click, set from Stop_Chk by StopButton_Click,
    ''' and polled after each detail row in Data_Set, where a nonzero value ends the run with -9999.
    ''' </summary>
    Dim Event_chk As Integer = 0
    Dim EnKey_Chk As Integer = 0
    Dim Active_chk As Integer = 0
    ''' <summary>
    ''' Six slots (indexes 0 to 5), zeroed in Formp02_Load.
    ''' </summary>
    Dim setting(5) As Integer
    Dim startX As Integer = 0 'フォームのデフォルトのサイズ(X座標）を保持
    Dim StartY As Integer = 0 'フォームのデフォルトのサイズ(Ｙ座標）を保持

    ''' <summary>
    ''' Runs the workbook check and then the open for BookName in that order and stops at the first
    ''' nonzero code, which it returns; 0 means both steps succeeded.
    ''' </summary>
    Private Function ExCel_Aloc(ByRef BookName As String) As Integer
        Dim I As Integer
        Dim RTN_CD As Integer = 0
        I = 0
        For I = 0 To 1
            Select Case I
                Case 0
                    RTN_CD = ExlBas.EXCEL_FileChk(BookName)
                Case 1
                    RTN_CD = ExlBas.出納明細EXL_Open(BookName)
            End Select
            If RTN_CD <> 0 Then Exit For
        Next
        ExCel_Aloc = RTN_CD
    End Function


    ''' <summary>
    ''' Called only after Data_Set returned 0 with Excel output off; it passes the report file and
    ''' the print table name to Report.Report_Out.
    ''' </summary>
    Private Sub Print_Out(ByVal PtblName As String)
        '印刷処理
        Dim RTN_CD As Integer = 0
        Dim Rtp_Name As String = ""
        Rtp_Name = Rpt_Nme
        RTN_CD = Report.Report_Out(Rtp_Name, 100, PtblName)
    End Sub
    ''' <summary>
    ''' Saves a nonzero line count as the record with 登録番号 1. The lookup works on a copy (KA) so it
    ''' cannot overwrite DA; an existing record is updated, otherwise a new one is inserted. With 行数
    ''' = 0 nothing is stored and the default 0 is returned.
    ''' </summary>
    Private Function 行数_Input(ByVal DA As LBasType.行数_F) As Integer
        Dim KA As LBasType.行数_F
        Dim RTN_CD As Integer = 0
        If DA.行数 <> 0 Then
            DA.登録番号 = 1
            KA = DA
            RTN_CD = LBasInp.行数_Ginput(KA)
            If RTN_CD = 0 Then
                行数_Input = LBasUPD.行数_GUPD(DA)
            Else
                行数_Input = LBasIns.行数_GINS(DA)
            End If
            ' The box is redrawn from DA whatever the save returned.
            Call Text_Gyo(DA)
        End If
    End Function

    ''' <summary>
    ''' Writes the rows that open the report before any detail: a 前年度繰越額 row from the year's 繰越
    ''' record, then one 期間集計 row when entries exist between the ledger start date and the requested
    ''' start date. T_NO and Sgyo数 advance for each row written, and FA.差引残額 is left at the balance
    ''' the first detail row continues from.
    ''' </summary>
    Private Function Front_Read(ByRef FA As LBasType.明細_F, ByRef LA As LBasType.明細_F, _
                                ByRef T_NO As Long, ByRef Sgyo数 As Integer, ByVal BookName As String) As Integer
        Dim DA As FormSrv.MDBDB_F
        Dim FrA As LBasType.繰越_F
        Dim KA As LBasType.明細_F = Nothing
        Dim PA As LBasType.明細_F
        Dim I As Integer
        Dim J As Integer
        Dim SQL_TBL As String
        Dim DTime As Date
        Dim SQL_WHR As String = ""
        Dim OleCmd As OleDb.OleDbCommand
        Dim OleCnn As OleDb.OleDbConnection
        Dim OleDr As OleDb.OleDbDataReader
        Dim SQL_Txt As String
        Dim ErrMsg As Exception
        Dim RTN_CD As Integer
        Dim NowDate As Date
        DTime = CDate("00:00:00")
        FormSrv.Access_JetSET(DA)
        ' NowDate is the ledger start date; it dates the carry row and opens the period that is
        ' summed below.
        NowDate = LBasDB00.出納_開始日(FA)
        LBasClear.繰越_Clear(FrA)
        FrA.年度 = L年度_S.年度
        RTN_CD = LBasInp.繰越_Ginput(FrA)
        ' Without a 繰越 record for the year, no rows are written and the lookup code is returned at
        ' once.
        If RTN_CD = 0 Then
            Call LBasClear.明細_Clear(KA)
            FA.差引残額 = FrA.前年繰越額
            KA.年度 = FA.年度
            ' 入出 -1 matches neither 0 nor 1, the two values Data_Set labels 収入 and 支出.
            KA.入出 = -1
            KA.登録番号 = -1
            KA.起票日 = NowDate
            KA.確定日 = NowDate
            KA.年 = Format(NowDate, "yy")
            KA.月 = Format(NowDate, "MM")
            KA.日 = Format(NowDate, "dd")
            KA.款費目名 = "前年度繰越額"
            KA.自治会名 = Trim(FA.自治会名)
            KA.繰越金額 = FrA.前年繰越額
            ' The carry amount is shown as income and as the balance, so the running balance
            ' starts from it.
            KA.収入金額 = KA.繰越金額
            KA.差引残額 = KA.収入金額
            KA.頁NO = FA.頁NO
            PA = KA
            PA.印刷登録番号 = T_NO
            RTN_CD = LBasInsP.出納_GPINS(SQL_WHR, PA)
            If RTN_CD = 0 Then
                ' With Exc_FLG set, the row also goes into the workbook; T_NO and the line counter
                ' advance only when the table write returned 0.
                If FA.Exc_FLG <> 0 Then
                    RTN_CD = ExlBas.出納明細EXL_GINS(BookName, PA)
                End If
                T_NO = T_NO + 1
                Sgyo数 = Sgyo数 + 1
            End If
        End If
        If RTN_CD <> 0 Then
            Return RTN_CD
        End If
        '前残 期間集計
        KA.収入金額 = 0
        KA.支出金額 = 0
        J = 1
        ' O_YMD is '#', the Jet/Access date literal delimiter, so the filter reads 起票日 >= #start#
        ' AND 起票日 < #requested start#. The requested day itself is excluded here because
        ' Data_Set's detail query includes it.
        FA.O_YMD = "#"
        SQL_TBL = "出納明細"
        SQL_Txt = " SELECT "
        SQL_Txt = SQL_Txt & " SUM(収入金額) AS 収入"
        SQL_Txt = SQL_Txt & ",SUM(支出金額) AS 支出"
        SQL_Txt = SQL_Txt & " FROM " & SQL_TBL
        SQL_Txt = SQL_Txt & " WHERE 年度 = " & FA.年度
        SQL_Txt = SQL_Txt & " AND 起票日 >=" & FA.O_YMD & Format(NowDate, "yyyy/MM/dd") & FA.O_YMD
        SQL_Txt = SQL_Txt & " AND 起票日 <" & FA.O_YMD & Format(FA.起票日, "yyyy/MM/dd") & FA.O_YMD
        Try
            OleCnn = New OleDb.OleDbConnection(DA.MDB_DBConection)
            OleCmd = New OleDb.OleDbCommand(SQL_Txt, OleCnn)
            OleCmd.CommandTimeout = 0 ' タイムアウトなし 
            OleCnn.Open()
            OleDr = OleCmd.ExecuteReader()
            J = 1
            ' An aggregate without GROUP BY returns one row even when nothing matches, with null
            ' sums, so J becomes 0 here and the IsDBNull checks leave both sums at 0.
            If OleDr.Read = True Then
                J = 0
                Call LBasClear.明細_Clear(KA)
                If IsDBNull(OleDr("収入")) = False Then
                    KA.収入金額 = OleDr("収入")
                End If
                If IsDBNull(OleDr("支出")) = False Then
                    KA.支出金額 = OleDr("支出")
                End If
                ' A summary row is written only when the skipped period had movement. Example:
                ' carry 100000, income 20000, expense 5000 gives 差引残額 115000, which also becomes
                ' FA.差引残額 for Data_Set.
                If KA.収入金額 <> 0 Or KA.支出金額 <> 0 Then
                    KA.年度 = FA.年度
                    KA.入出 = -1
                    KA.登録番号 = 0
                    KA.起票日 = FA.起票日
                    KA.確定日 = FA.起票日
                    KA.年 = Format(KA.起票日, "yy")
                    KA.月 = Format(KA.起票日, "MM")
                    KA.日 = Format(KA.起票日, "dd")
                    KA.款費目名 = "期間集計"
                    KA.自治会名 = Trim(FA.自治会名)
                    ' The 摘要 text spans the ledger start to the requested start, both as MM月dd日.
                    KA.摘要 = Format(NowDate, "MM月dd日") & "～" & Format(FA.起票日, "MM月dd日") & " の収支"
                    KA.差引残額 = FrA.前年繰越額 + KA.収入金額 - KA.支出金額
                    FA.差引残額 = KA.差引残額
                    KA.頁NO = FA.頁NO
                    PA = KA
                    PA.印刷登録番号 = T_NO
                    J = LBasInsP.出納_GPINS(SQL_WHR, PA)
                    If J = 0 Then
                        If FA.Exc_FLG <> 0 Then
                            J = ExlBas.出納明細EXL_GINS(BookName, PA)
                        End If
                        T_NO = T_NO + 1
                        Sgyo数 = Sgyo数 + 1
                    End If
                End If
            End If
            OleDr.Close()
            OleCnn.Close()
            With OleCmd
                .Connection = Nothing
                .Transaction = Nothing
            End With
            KA.ER_String = ""
        Catch ErrMsg
            ' A database error shows its message and sets J to 1, which leaves FA.繰越金額 at 0 below.
            J = 1
            If OleDr IsNot Nothing Then OleDr.Close()
            If OleCnn IsNot Nothing Then OleCnn.Close()
            KA.ER_String = ErrMsg.Message
            System.Windows.Forms.MessageBox.Show(KA.ER_String, "メッセージ")
        End Try
        ' FA.繰越金額 is carry plus period income minus period expense only when the sum query ran.
        FA.繰越金額 = 0
        If J = 0 Then
            FA.繰越金額 = FrA.前年繰越額 + KA.収入金額 - KA.支出金額
        End If
        Front_Read = J
    End Function

    ''' <summary>
    ''' Rebuilds the 出納日報 rows for FA.起票日 to LA.起票日. It opens the workbook and lets Front_Read write
    ''' the opening rows. Then it writes each detail with a running balance, adds a pair of carry
    ''' rows whenever a page is full, and pads the last page with blank rows. It returns 0 on
    ''' success, -9999 when the user stops it, 1 when no detail falls in the range, and otherwise a
    ''' nonzero code from the query or a write.
    ''' </summary>
    Private Function Data_Set(ByRef FA As LBasType.明細_F, ByVal LA As LBasType.明細_F) As Integer
        Dim BookName As String
        Dim DA As FormSrv.MDBDB_F
        Dim DB_Name As String
        Dim RTN_CD As Integer
        Dim KA As LBasType.明細_F
        Dim SQL_TBL As String
        Dim OleCmd As OleDb.OleDbCommand
        Dim OleCnn As OleDb.OleDbConnection
        Dim OleDr As OleDb.OleDbDataReader
        Dim I As Integer
        Dim ZanGaku As Long
        Dim SQL_WHR As String
        Dim SQL_Txt As String
        Dim Sgyo As Integer
        Dim T_NO As Long
        Dim PA As LBasType.明細_F
        Dim L_Str As String = ""
        Dim ErrMsg As Exception
        Dim Mcnt As Integer
        Dim PA2 As LBasType.明細_F
        DB_Name = "出納日報"
        BookName = "日計表"
        I = 1
        Mcnt = 0
        Sgyo = 0
        Call FormSrv.Access_JetSET(DA)

        If LBasDBP0.JichiP00_Max(DB_Name) > 0 Then
            RTN_CD = LBasDBP0.JichiP00_UPDEL(DB_Name)
        End If
        'EXCEL FILE OPEN

        Const cDstr = "#"
        ' The '#' delimiter must be set before Front_Read, whose query wraps its dates in
        ' FA.O_YMD.
        FA.O_YMD = cDstr
        '印刷データ
        T_NO = 1
        ' The workbook is opened even with Excel output off; only with Excel on does a failure end
        ' the run before any row is written.
        RTN_CD = ExCel_Aloc(BookName)
        If FA.Exc_FLG <> 0 And RTN_CD <> 0 Then
            MsgBox("EXCELファイルを開けません。", MsgBoxStyle.Exclamation, "メッセージ")
            Return RTN_CD
        End If
        FA.頁NO = 1
        RTN_CD = Front_Read(FA, LA, T_NO, I, BookName)
        Call LBasClear.明細_Clear(PA)
        ' PA collects totals for the carry rows: income starts at the opening balance, and each
        ' detail adds its income and expense, so PA.収入金額 - PA.支出金額 equals the balance after the
        ' last detail added.
        PA.収入金額 = FA.差引残額
        RTN_CD = 1
        SQL_WHR = ""
        SQL_TBL = "出納明細"
        SQL_Txt = " SELECT "
        SQL_Txt = SQL_Txt & " MEI.*"
        SQL_Txt = SQL_Txt & ",HIM.款費目名"
        SQL_Txt = SQL_Txt & ",HIM.項費目名"
        SQL_Txt = SQL_Txt & " FROM " & SQL_TBL & " AS MEI"
        SQL_Txt = SQL_Txt & " LEFT JOIN 費目マスタ AS HIM"
        SQL_Txt = SQL_Txt & " ON MEI.年度 = HIM.年度"
        SQL_Txt = SQL_Txt & " AND MEI.入出 = HIM.入出"
        SQL_Txt = SQL_Txt & " AND MEI.款 = HIM.款"
        SQL_Txt = SQL_Txt & " AND MEI.項 = HIM.項"
        SQL_Txt = SQL_Txt & " WHERE MEI.年度 = " & FA.年度
        ' Both ends of this range are inclusive, unlike Front_Read's sum, which stops before
        ' FA.起票日.
        SQL_Txt = SQL_Txt & " AND MEI.起票日 >=" & FA.O_YMD & Format(FA.起票日, "yyyy/MM/dd") & FA.O_YMD
        SQL_Txt = SQL_Txt & " AND MEI.起票日 <=" & FA.O_YMD & Format(LA.起票日, "yyyy/MM/dd") & FA.O_YMD
        ' Sort_FLG 0 orders by date and then 登録番号; 1 orders by 登録番号 alone.
        Select Case FA.Sort_FLG
            Case 0
                SQL_Txt = SQL_Txt & " ORDER BY MEI.起票日,MEI.登録番号"
            Case 1
                SQL_Txt = SQL_Txt & " ORDER BY MEI.登録番号"
        End Select
        Try
            OleCnn = New OleDb.OleDbConnection(DA.MDB_DBConection)
            OleCmd = New OleDb.OleDbCommand(SQL_Txt, OleCnn)
            OleCmd.CommandTimeout = 0 ' タイムアウトなし 
            OleCnn.Open()
            OleDr = OleCmd.ExecuteReader()
            RTN_CD = 1
            Do While OleDr.Read = True
                ' RTN_CD turns 0 only once a row is read, so an empty range keeps the 1 set above
                ' and skips both padding and printing.
                RTN_CD = 0
                Call LBasCopy.明細_Copy(KA, OleDr)
                If FA.行数 = I Then
                    PA.頁NO = FA.頁NO
                    PA.入出 = -1
                    PA.年度 = FA.年度
                    ' After the first detail, PA.起票日 is the last detail's date, so the carry rows
                    ' show the date of the page's final entry.
                    PA.年 = Format(PA.起票日, "yy")
                    PA.月 = Format(PA.起票日, "MM")
                    PA.日 = Format(PA.起票日, "dd")
                    PA.自治会名 = Trim(FA.自治会名)
                    PA.款費目名 = "次頁繰越"
                    ' Example: opening 115000, then incomes 3000 and expenses 2000 on the page,
                    ' gives PA.収入金額 118000 and 支出金額 2000, so 差引残額 is 116000, the same as the last
                    ' detail's balance.
                    PA.差引残額 = PA.収入金額 - PA.支出金額
                    PA.印刷登録番号 = T_NO
                    RTN_CD = LBasInsP.出納_GPINS(L_Str, PA)
                    If RTN_CD <> 0 Then Exit Do
                    If FA.Exc_FLG <> 0 Then
                        RTN_CD = ExlBas.出納明細EXL_GINS(BookName, PA)
                    End If
                    T_NO = T_NO + 1
                    I = I + 1
                    I = 1
                    FA.頁NO = FA.頁NO + 1
                    PA.頁NO = FA.頁NO
                    PA.入出 = -1
                    PA.年度 = FA.年度
                    PA.年 = Format(PA.起票日, "yy")
                    PA.月 = Format(PA.起票日, "MM")
                    PA.日 = Format(PA.起票日, "dd")
                    PA.自治会名 = Trim(FA.自治会名)
                    PA.款費目名 = "前頁より"
                    PA.印刷登録番号 = T_NO
                    RTN_CD = LBasInsP.出納_GPINS(L_Str, PA)
                    If RTN_CD <> 0 Then Exit Do
                    If FA.Exc_FLG <> 0 Then
                        RTN_CD = ExlBas.出納明細EXL_GINS(BookName, PA)
                    End If
                    T_NO = T_NO + 1
                    I = I + 1
                End If
                KA.入出名 = ""
                ' Only 入出 0 and 1 get a label; any other value keeps an empty 入出名.
                If KA.入出 = 0 Then
                    KA.入出名 = "収入"
                End If
                If KA.入出 = 1 Then
                    KA.入出名 = "支出"
                End If
                ' The LEFT JOIN yields null names when no 費目マスタ row matches; KA then keeps
                ' whatever 明細_Copy set.
                If IsDBNull(OleDr("款費目名")) = False Then
                    KA.款費目名 = OleDr("款費目名")
                End If
                If IsDBNull(OleDr("項費目名")) = False Then
                    KA.項費目名 = OleDr("項費目名")
                End If
                KA.自治会名 = Trim(FA.自治会名)
                ' The first detail continues from FA.差引残額 left by Front_Read, and later details
                ' continue from ZanGaku. Example: opening 115000 plus income 3000 gives 118000; a
                ' following expense of 2000 gives 116000.
                If Mcnt = 0 Then
                    KA.差引残額 = FA.差引残額 + KA.収入金額 - KA.支出金額
                    ZanGaku = KA.差引残額
                    Mcnt = 1
                Else
                    KA.差引残額 = ZanGaku + KA.収入金額 - KA.支出金額
                    ZanGaku = KA.差引残額
                End If
                PA.収入金額 = PA.収入金額 + KA.収入金額
                PA.支出金額 = PA.支出金額 + KA.支出金額
                PA.起票日 = KA.起票日
                PA.確定日 = KA.確定日
                KA.年 = Format(KA.起票日, "yy")
                KA.月 = Format(KA.起票日, "MM")
                KA.日 = Format(KA.起票日, "dd")
                KA.頁NO = FA.頁NO
                PA2 = KA
                PA2.印刷登録番号 = T_NO
                RTN_CD = LBasInsP.出納_GPINS(L_Str, PA2)
                If RTN_CD <> 0 Then Exit Do
                If FA.Exc_FLG <> 0 Then
                    RTN_CD = ExlBas.出納明細EXL_GINS(BookName, PA2)
                End If
                T_NO = T_NO + 1
                I = I + 1
                ' DoEvents lets a StopButton click run during the loop; a nonzero Event_chk then
                ' ends the loop with -9999, which also skips padding and printing.
                Application.DoEvents()
                '中止ボタン検査処理
                If Event_chk <> 0 Then
                    RTN_CD = -9999
                    Exit Do
                End If
            Loop
            OleDr.Close()
            OleCnn.Close()
            With OleCmd
                .Connection = Nothing
                .Transaction = Nothing
            End With
            KA.ER_String = ""
        Catch ErrMsg
            RTN_CD = 1
            If OleDr IsNot Nothing Then OleDr.Close()
            If OleCnn IsNot Nothing Then OleCnn.Close()
            KA.ER_String = ErrMsg.Message
            System.Windows.Forms.MessageBox.Show(KA.ER_String, "メッセージ")
        End Try
        If RTN_CD = 0 Then
            If FA.行数 >= I Then
                Do While FA.行数 >= I
                    PA.頁NO = FA.頁NO
                    PA.入出 = -1
                    PA.年度 = FA.年度
                    ' Padding rows carry the zero date, empty date parts, no name and zero
                    ' amounts, so they print as empty lines.
                    PA.起票日 = CDate("00:00:00")
                    PA.年 = ""
                    PA.月 = ""
                    PA.日 = ""
                    PA.款費目名 = ""
                    PA.自治会名 = Trim(FA.自治会名)
                    PA.差引残額 = 0
                    PA.収入金額 = 0
                    PA.支出金額 = 0
                    PA.印刷登録番号 = T_NO
                    RTN_CD = LBasInsP.出納_GPINS(L_Str, PA)
                    If RTN_CD <> 0 Then Exit Do
                    If FA.Exc_FLG <> 0 Then
                        RTN_CD = ExlBas.出納明細EXL_GINS(BookName, PA)
                    End If
                    T_NO = T_NO + 1
                    I = I + 1
                Loop
            End If
        End If
        Return RTN_CD
    End Function

    ''' <summary>
    ''' Clears FA and LA and fills them from the form in a fixed order: start date, end date, line
    ''' count, Excel flag, sort flag and title text. The first failure focuses its field or shows a
    ''' message and returns 1; otherwise the function returns 0.
    ''' </summary>
    Private Function Inp_Chk(ByRef FA As LBasType.明細_F, ByRef LA As LBasType.明細_F) As Integer
        Dim I As Integer
        Dim XFlg As Integer
        Call LBasClear.明細_Clear(FA)
        Call LBasClear.明細_Clear(LA)
        FA.年度 = L年度_S.年度
        XFlg = 0 '入力エラーフラグ（0:正常,1:エラー)

        For I = 0 To 5
            Select Case I
                Case 0
                    XFlg = 0
                    With Me.Ymd0
                        ' LibMain.strDate normalizes the typed text first. The field must then
                        ' parse as a date and pass the 1900 year check, otherwise focus returns to
                        ' it.
                        .Text = LibMain.strDate(.Text)
                        If Not IsDate(.Text) Then
                            XFlg = 1
                        Else
                            If (Format(.Text, "yyyy") < "1900") Then
                                XFlg = 1
                            End If
                        End If
                        If XFlg <> 0 Then
                            .Focus()
                        Else
                            ' Formatting and parsing again drops any time part, so 起票日 is a bare
                            ' date for the '#' literals in the queries.
                            FA.起票日 = CDate(Format(CDate(.Text), "yyyy/MM/dd"))
                        End If
                    End With
                Case 1
                    XFlg = 0
                    With Me.Ymd1
                        .Text = LibMain.strDate(.Text)
                        If Not IsDate(.Text) Then
                            XFlg = 1
                        Else
                            If (Format(.Text, "yyyy") < "1900") Then
                                XFlg = 1
                            End If
                        End If
                        If XFlg <> 0 Then
                            .Focus()
                        Else
                            LA.起票日 = CDate(Format(CDate(.Text), "yyyy/MM/dd"))
                        End If
                    End With
                Case 2
                    ' Non-numeric text leaves 行数 at its cleared value and raises no error.
                    Call Text_GyoGet(FA)
                Case 3
                    With Me.Exc_chk
                        FA.Exc_FLG = 0
                        If .Checked = True Then
                            FA.Exc_FLG = 1
                        End If
                    End With
                Case 4
                    With Me.Sort_Chk1
                        FA.Sort_FLG = 0
                        If .Checked = True Then
                            FA.Sort_FLG = 1
                        End If
                    End With
                Case 5
                    With Me.TName
                        ' TName holds the title built by Title_Dsp, so the chosen title style, not
                        ' the stored name, reaches every row's 自治会名.
                        FA.自治会名 = Trim(.Text)
                    End With
                    If Len(Trim(FA.自治会名)) = 0 Then
                        MsgBox("自治会名を取得できません。", MsgBoxStyle.Exclamation, "メッセージ")
                        XFlg = 1
                    End If
            End Select
            If XFlg <> 0 Then Exit For
        Next
        Inp_Chk = XFlg
    End Function
    Private Sub Text_GyoGet(ByRef DA As LBasType.明細_F)
        '行数入力チェック
        With Me.TGyosu
            If IsNumeric(.Text) Then DA.行数 = LibMain.kanmanukiL(.Text)
        End With
    End Sub

    ''' <summary>
    ''' Shows a line count in TGyosu, formatted by LibMain.skanma to the box's MaxLength.
    ''' </summary>
    Private Sub Text_Gyo(ByVal DA As LBasType.行数_F)
        With Me.TGyosu
            .Text = LibMain.skanma(DA.行数, .MaxLength, 0)
        End With
    End Sub

    ''' <summary>
    ''' Builds the TName title from the loaded records. With Title_Chk1 unchecked it uses 和暦名 plus
    ''' the first two characters of 和暦日付; checked, it uses the numeric 年度. Both then add 年度, two
    ''' spaces and the 自治会名.
    ''' </summary>
    Private Sub Title_Dsp()
        Dim Work1 As Integer = 0
        With Me.Title_Chk1
            If .Checked = True Then Work1 = 1
        End With
        With Me.TName
            Select Case Work1
                Case 0
                    .Text = Trim(L和暦_S.和暦名) & Strings.Left(L和暦_S.和暦日付, 2) & "年度" _
                            & Space(2) & Trim(L名称_S.自治会名)
                Case 1
                    .Text = L年度_S.年度 & "年度" & Space(2) & Trim(L名称_S.自治会名)
            End Select
        End With
    End Sub
    ''' <summary>
    ''' Shows the year and its start-to-end range in the read-only boxes.
    ''' </summary>
    Private Sub 年度_Dsp(ByVal DA As LBasType.年度_F)
        With Me.TNendo
            .Text = LibMain.skanma(DA.年度, .MaxLength, 0)
        End With
        With Me.THani
            .Text = Format(DA.開始年月日, "yyyy/MM/dd") & " ～ " _
                    & Format(DA.終了年月日, "yyyy/MM/dd")
        End With
    End Sub
    ''' <summary>
    ''' Loads what the form needs in ordered steps and stops at the first nonzero code, which makes
    ''' Formp02_Shown close the form. The year must be read first because the 和暦 lookup, the title
    ''' and the default dates all use L年度_S.
    ''' </summary>
    Private Function File_Open() As Integer
        Dim I As Integer
        Dim M_File As String = ""
        Dim S_File As String = ""
        Dim H_File As String = ""
        Dim PA As LBasType.明細_F
        Dim RTN_CD As Integer = 0
        Dim GA As LBasType.行数_F
        For I = 0 To 10
            Select Case I
                Case 0 '年度DAOファイルOPEN
                    Call LBasClear.年度_Clear(L年度_S)
                    RTN_CD = LBASDBDAO00.JichiHDAO03_Open(M_File, 0)
                Case 1 '年度入力
                    L年度_S.SELECT_NO = 1
                    L年度_S.NOW_FLG = 1
                    RTN_CD = LBasInp.年度_Ginput(L年度_S)
                    If RTN_CD <> 0 Then
                        MsgBox("対象年度を設定して下さい。", MsgBoxStyle.Exclamation, "メッセージ")
                    End If
                Case 2
                    Call 年度_Dsp(L年度_S)
                Case 3
                    Call LBasClear.和暦_Clear(L和暦_S)
                    RTN_CD = LBASDBDAO00.和暦DAO_Open(M_File, 0)
                    L和暦_S.年号NO = LBasInp.和暦_Retdb(L年度_S.開始年月日, L和暦_S.和暦日付, 1)
                    L和暦_S.和暦名 = LBasInp.和号_Ret(L和暦_S.年号NO)
                Case 4
                    '名称確認処理（自治会名を設定）
                    RTN_CD = LBASDBDAO00.JichiHDAO05_Open(M_File, 0)
                    If RTN_CD = 0 Then
                        RTN_CD = LBasInp.名称_Ginput(L名称_S)
                        ' A name that reads back empty counts as a failure, so the form closes
                        ' until a name is registered.
                        If Len(Trim(L名称_S.自治会名)) = 0 And RTN_CD = 0 Then
                            RTN_CD = 1
                        End If
                    End If
                    If RTN_CD <> 0 Then
                        MsgBox("自治会名称を先に登録して下さい。", MsgBoxStyle.Exclamation, "メッセージ")
                    Else
                        Call Title_Dsp()
                    End If
                Case 5
                    RTN_CD = LBASDBDAO00.JichiHDAO04_Open(H_File, 0)
                Case 6
                    RTN_CD = LBASDBDAO00.JichiDAO01_Open(M_File, 0)
                Case 7
                    With PA
                        .年度 = L年度_S.年度
                        ' The default start is the ledger start from 出納_開始日, moved back to the
                        ' year's start when it falls later. Both boxes are filled only when that
                        ' year is after 1950; otherwise they keep today's date from Text_Act.
                        .起票日 = LBasDB00.出納_開始日(PA)
                        If .起票日 > L年度_S.開始年月日 Then
                            .起票日 = L年度_S.開始年月日
                        End If
                    End With
                    If Val(Format(PA.起票日, "yyyy")) > 1950 Then
                        With Me.Ymd0
                            .Text = Format(PA.起票日, "yyyy/MM/dd")
                        End With
                        With Me.Ymd1
                            .Text = Format(L年度_S.終了年月日, "yyyy/MM/dd")
                        End With
                    End If
                Case 8
                    RTN_CD = LBASDBDAO00.JichiHDAO06_Open(M_File, 0)
                Case 9
                    Call LBasClear.行数_Clear(GA)
                    GA.登録番号 = 1
                    RTN_CD = LBasInp.行数_Ginput(GA)
                    ' The lookup result is replaced by 0, so a missing saved line count does not
                    ' stop the form; the box then shows the cleared value.
                    RTN_CD = 0
                    Call Text_Gyo(GA)
            End Select
            If RTN_CD <> 0 Then
                Exit For
            End If
        Next
        File_Open = RTN_CD
    End Function

    ''' <summary>
    ''' Opens the print-side DAO file; the code from this single step decides whether the form stays
    ''' open.
    ''' </summary>
    Private Function File_POpen() As Integer
        Dim I As Integer
        Dim M_File As String = ""
        Dim S_File As String = ""
        Dim RTN_CD As Integer = 0
        For I = 0 To 1
            Select Case I
                Case 0
                    RTN_CD = LBASDBDAOP0.JichiPDAO03_Open(M_File, 0)
            End Select
            If RTN_CD <> 0 Then
                Exit For
            End If
        Next
        File_POpen = RTN_CD
    End Function

    ''' <summary>
    ''' True enables the Excel box and the print and end buttons and hides StopButton. False
    ''' reverses this while Data_Set runs, leaving StopButton as the only way to act.
    ''' </summary>
    Private Sub Button_VB(ByVal mode As Boolean)
        Dim IDX As Boolean = True
        If mode = True Then IDX = False
        With Me.Exc_chk
            .Enabled = mode
        End With
        With Me.PriButton
            .Enabled = mode
        End With
        With Me.EndButton
            .Enabled = mode
        End With
        With Me.StopButton
            .Visible = IDX
        End With
    End Sub

    ''' <summary>
    ''' Sets defaults and numbers the tab order from 0 in the order shown. Only the two date boxes
    ''' are tab stops, and the year, range and title boxes are read-only. Both dates start at today
    ''' until File_Open replaces them.
    ''' </summary>
    Private Sub Text_Act()
        Dim TIndex As Integer = 0
        With Me.Ymd0
            .Text = Format(Now, "yyyy/MM/dd")
            .TabIndex = TIndex
            .TabStop = True
        End With
        TIndex = TIndex + 1
        With Me.Ymd1
            .Text = Format(Now, "yyyy/MM/dd")
            .TabIndex = TIndex
            .TabStop = True
        End With
        TIndex = TIndex + 1
        With Me.TNendo
            .Text = ""
            .TabIndex = TIndex
            .TabStop = False
            .ReadOnly = True
        End With
        TIndex = TIndex + 1
        With Me.THani
            .Text = ""
            .TabIndex = TIndex
            .TabStop = False
            .ReadOnly = True
        End With
        TIndex = TIndex + 1
        With Me.TName
            .Text = ""
            .TabIndex = TIndex
            .TabStop = False
            .ReadOnly = True
        End With
        TIndex = TIndex + 1
        With Me.Title_Chk0
            .Checked = True
            .BackColor = Color.LightSalmon
            .TabIndex = TIndex
            .TabStop = False
        End With
        TIndex = TIndex + 1
        With Me.Title_Chk1
            .Checked = False
            .BackColor = Color.Cyan
            .TabIndex = TIndex
            .TabStop = False
        End With
        TIndex = TIndex + 1
        With Me.Sort_Chk0
            .Checked = True
            .BackColor = Color.LightGreen
            .TabIndex = TIndex
            .TabStop = False
        End With
        TIndex = TIndex + 1
        With Me.Sort_Chk1
            .Checked = False
            .BackColor = Color.Cyan
            .TabIndex = TIndex
            .TabStop = False
        End With
        TIndex = TIndex + 1
        With Me.TGyosu
            .Text = ""
            .TabIndex = TIndex
            .TabStop = False
        End With
        TIndex = TIndex + 1

        With Me.Exc_chk
            .Checked = False
            .TabIndex = TIndex
            .TabStop = False
        End With
        TIndex = TIndex + 1

        With Me.PriButton
            .TabIndex = TIndex
            .TabStop = False
        End With
        TIndex = TIndex + 1
        With Me.StopButton
            .TabIndex = TIndex
            .TabStop = False
        End With
        TIndex = TIndex + 1
        With Me.EndButton
            .TabIndex = TIndex
            .TabStop = False
        End With
        TIndex = TIndex + 1
    End Sub

    Private Sub Ymd0_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles Ymd0.Enter
        With Me.Ymd0
            .SelectionStart = 0
            .SelectAll()
        End With
        EnKey_Chk = 0
    End Sub

    Private Sub Ymd0_PreviewKeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.PreviewKeyDownEventArgs) Handles Ymd0.PreviewKeyDown
        Dim Ch As Integer = 0
        ' Enter or Tab normalizes the date and clears it if it still does not parse. IsInputKey =
        ' True lets the box receive the key as input, and focus moves on to Ymd1 only when a date
        ' remains.
        If e.KeyData = Keys.Return Or e.KeyData = Keys.Tab Then
            With Me.Ymd0
                If Len(Trim(.Text)) > 0 Then
                    .Text = Format(strDate(.Text), "yyyy/MM/dd")
                    If Not IsDate(.Text) Then .Text = ""
                End If
                e.IsInputKey = True
                If Len(Trim(.Text)) > 0 Then
                    Me.Ymd1.Focus()
                Else
                    .Focus()
                End If
            End With
        End If
    End Sub


    Private Sub Ymd1_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles Ymd1.Enter
        With Me.Ymd1
            .SelectionStart = 0
            .SelectAll()
        End With
        EnKey_Chk = 0
    End Sub
    ''' <summary>
    ''' Same handling as Ymd0, except that it moves on to PriButton, and Up returns to Ymd0.
    ''' </summary>
    Private Sub Ymd1_PreviewKeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.PreviewKeyDownEventArgs) Handles Ymd1.PreviewKeyDown
        Dim Ch As Integer = 0
        If e.KeyData = Keys.Return Or e.KeyData = Keys.Tab Then
            With Me.Ymd1
                If Len(Trim(.Text)) > 0 Then
                    .Text = Format(strDate(.Text), "yyyy/MM/dd")
                    If Not IsDate(.Text) Then
                        .Text = ""
                    End If
                End If
                e.IsInputKey = True
                If Len(Trim(.Text)) > 0 Then
                    Me.PriButton.Focus()
                Else
                    .Focus()
                End If
            End With
        End If
        If e.KeyData = Keys.Up Then
            Me.Ymd0.Focus()
        End If
    End Sub
    ''' <summary>
    ''' Loads data only after the form is visible; a nonzero code from either step closes the form,
    ''' and On Error Resume Next ignores errors when setting focus.
    ''' </summary>
    Private Sub Formp02_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        Dim I As Integer
        Dim RTN_CD As Integer
        For I = 0 To 1
            Select Case I
                Case 0
                    RTN_CD = File_Open()
                Case 1
                    RTN_CD = File_POpen()
            End Select
            If RTN_CD <> 0 Then Exit For
        Next
        Me.Cursor = Cursors.Default
        If RTN_CD = 0 Then
            On Error Resume Next
            Me.Ymd0.Focus()
        Else
            Me.Close()
        End If
    End Sub

    ''' <summary>
    ''' Resets state, applies Form_Set and the control defaults, and shows a wait cursor that
    ''' Formp02_Shown resets once loading ends.
    ''' </summary>
    Private Sub Formp02_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim I As Integer
        '初期設定
        For I = 0 To 5
            setting(I) = 0
        Next
        Active_chk = 0
        Call Form_Set(Me, 2)
        Call Text_Act()
        Call Button_VB(True)
        Me.Cursor = Cursors.WaitCursor
    End Sub

    Private Sub EndButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles EndButton.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Event_chk is cleared before each run so an earlier stop does not cancel this one. The report
    ''' prints only when Data_Set returns 0 with Excel off; with Excel on, the rows go to the
    ''' workbook and nothing is printed.
    ''' </summary>
    Private Sub PriButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PriButton.Click
        Dim FA(1) As LBasType.明細_F
        Dim i As Integer = 0
        Dim DB_Name As String
        DB_Name = "出納日報"
        Event_chk = 0
        '入力チェック
        If Inp_Chk(FA(0), FA(1)) <> 0 Then Exit Sub
        Me.Cursor = Cursors.WaitCursor
        Call Button_VB(False)
        i = Data_Set(FA(0), FA(1))
        If i = -9999 Then
            MsgBox("ユーザーにより中止されました。", MsgBoxStyle.Exclamation, "メッセージ")
        End If
        If i = 0 And FA(0).Exc_FLG = 0 Then
            '印刷処理
            Call Print_Out(DB_Name)
        End If
        Me.Cursor = Cursors.Default
        Call Button_VB(True)
    End Sub

    Private Sub TGyosu_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TGyosu.Enter
        With Me.TGyosu
            .SelectionStart = 0
            .SelectAll()
        End With
        EnKey_Chk = 0
    End Sub

    ''' <summary>
    ''' Enter or Tab saves a nonzero numeric line count through 行数_Input and moves to PriButton when
    ''' the box is not empty; Up returns to Ymd0.
    ''' </summary>
    Private Sub TGyosu_PreviewKeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.PreviewKeyDownEventArgs) Handles TGyosu.PreviewKeyDown
        Dim DA As LBasType.行数_F
        Dim RTN_CD As Integer
        Dim Ch As Integer = 0
        If e.KeyData = Keys.Return Or e.KeyData = Keys.Tab Then
            Call LBasClear.行数_Clear(DA)
            With Me.TGyosu
                If Len(Trim(.Text)) > 0 Then
                    If IsNumeric(.Text) Then DA.行数 = LibMain.kanmanukiL(.Text)
                End If
                If DA.行数 <> 0 Then
                    RTN_CD = 行数_Input(DA)
                End If
                e.IsInputKey = True
                If Len(Trim(.Text)) > 0 Then
                    Me.PriButton.Focus()
                Else
                    .Focus()
                End If
            End With
        End If
        If e.KeyData = Keys.Up Then
            Me.Ymd0.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Keeps the two sort boxes mutually exclusive. If this box is now checked, the other is
    ''' unchecked; if it was unchecked, the other is checked. After a click exactly one is on,
    ''' marked LightSalmon.
    ''' </summary>
    Private Sub Sort_Chk0_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Sort_Chk0.Click
        Dim RTN_CD As Integer = 0
        With Me.Sort_Chk0
            If .Checked = True Then
                .BackColor = Color.LightSalmon
            Else
                .BackColor = Color.Cyan
                RTN_CD = 1
            End If
        End With
        With Me.Sort_Chk1
            If RTN_CD = 0 Then
                .Checked = False
                .BackColor = Color.Cyan
            Else
                .Checked = True
                .BackColor = Color.LightSalmon
            End If
        End With
    End Sub

    ''' <summary>
    ''' Mirror of Sort_Chk0_Click; a checked Sort_Chk1 makes Inp_Chk set Sort_FLG to 1.
    ''' </summary>
    Private Sub Sort_Chk1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Sort_Chk1.Click
        Dim RTN_CD As Integer = 0
        With Me.Sort_Chk1
            If .Checked = True Then
                .BackColor = Color.LightSalmon
            Else
                .BackColor = Color.Cyan
                RTN_CD = 1
            End If
        End With
        With Me.Sort_Chk0
            If RTN_CD = 0 Then
                .Checked = False
                .BackColor = Color.Cyan
            Else
                .Checked = True
                .BackColor = Color.LightSalmon
            End If
        End With
    End Sub

    ''' <summary>
    ''' Same pairing for the title boxes, followed by Title_Dsp so TName switches between the 和暦
    ''' form and the numeric year.
    ''' </summary>
    Private Sub Title_Chk0_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Title_Chk0.Click
        Dim RTN_CD As Integer = 0
        With Me.Title_Chk0
            If .Checked = True Then
                .BackColor = Color.LightSalmon
            Else
                .BackColor = Color.Cyan
                RTN_CD = 1
            End If
        End With
        With Me.Title_Chk1
            If RTN_CD = 0 Then
                .Checked = False
                .BackColor = Color.Cyan
            Else
                .Checked = True
                .BackColor = Color.LightSalmon
            End If
        End With
        Call Title_Dsp()
    End Sub

    Private Sub Title_Chk1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Title_Chk1.Click
        Dim RTN_CD As Integer = 0
        With Me.Title_Chk1
            If .Checked = True Then
                .BackColor = Color.LightSalmon
            Else
                .BackColor = Color.Cyan
                RTN_CD = 1
            End If
        End With
        With Me.Title_Chk0
            If RTN_CD = 0 Then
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
    ''' Stop_Chk's result becomes the flag that Data_Set checks after each detail row.
    ''' </summary>
    Private Sub StopButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles StopButton.Click
        Event_chk = Stop_Chk()
    End Sub

    Private Sub ManuButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ManuButton.Click
        HELP_Read(Me)
    End Sub

End Class
