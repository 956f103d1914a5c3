Imports NPOI.HSSF.UserModel
''' <summary>The output jobs: 決算書, 予算書, 出納簿 and 費目別 reports and their Excel books.</summary>
Public Class OutputTests
    ''' <summary>The lines of the last report preview (its .rpt name, a header, a line a row).</summary>
    Private Preview As String()

    ''' <summary>Name, year 2024 (current), items with budgets (and last year's 会費), a carry-over of 20,000 and five ledger rows.</summary>
    Private Sub Setup(Optional Ledger As Boolean = True)
        FreshData()
        Preview = Nothing
        ' OnForm records the lines of the preview form's first TextBox and closes it, so Preview
        ' stays Nothing unless a report was previewed.
        OnForm = Sub(f)
                     Preview = f.Controls.OfType(Of TextBox)().First().Lines
                     f.Close()
                 End Sub
        ' Seeding goes through the program's own insert functions, each expected to return 0.
        Assert.Equal(0, 名称_GINS(New LBasType.名称_F With {.登録番号 = 1, .自治会名 = "桜町自治会"}))
        Assert.Equal(0, 年度_GINS(New LBasType.年度_F With {.年度 = 2024, .開始年月日 = #4/1/2024#, .終了年月日 = #3/31/2025#, .NOW_FLG = 1}))
        ' Each entry is year, side, 款, name and budget; the 2023 会費 supplies last year's budget
        ' for the budget report.
        For Each H In {"2024,0,1,会費,100000", "2024,0,2,雑収入,5000", "2024,1,1,事務費,30000", "2024,1,2,行事費,50000", "2023,0,1,会費,90000"}
            Dim V = H.Split(","c)
            Assert.Equal(0, 費目_GINS(New LBasType.費目_F With {.年度 = V(0), .入出 = V(1), .款 = V(2), .項 = 1, .款費目名 = V(3), .項費目名 = V(3) & "一般", .予算額 = V(4), .出力 = 1}))
        Next
        Assert.Equal(0, 繰越_GINS(New LBasType.繰越_F With {.年度 = 2024, .前年繰越額 = 20000}))
        If Not Ledger Then Return
        Dim No = 0
        ' Income totals 60000 + 3000 + 30000 = 93000 and expense 8000 + 40000 = 48000, the figures
        ' the reports below check.
        For Each M In {"2024/04/10,0,1,60000", "2024/05/01,1,1,8000", "2024/06/15,0,2,3000", "2024/07/20,1,2,40000", "2024/08/01,0,1,30000"}
            Dim V = M.Split(","c)
            No += 1
            Dim R As New LBasType.明細_F With {.年度 = 2024, .登録番号 = No, .起票日 = CDate(V(0)), .確定日 = CDate(V(0)), .入出 = V(1), .款 = V(2), .項 = 1, .摘要 = "摘要" & No}
            If R.入出 = 0 Then R.収入金額 = V(3) Else R.支出金額 = V(3)
            Assert.Equal(0, 明細_GINS(R))
        Next
    End Sub

    ''' <summary>The values of one column of a table, in the given order, as text.</summary>
    Private Shared Function Col(Sql As String, Name As String, Optional Temp As Boolean = True) As String
        ' DBNull becomes empty text and each value is trimmed; Temp defaults to the work database,
        ' while passing False reads the main one.
        Return String.Join(",", Rows(Sql, Temp).Select(Function(r) Trim(CStr(If(IsDBNull(r(Name)), "", r(Name))))))
    End Function

    ''' <summary>One column of a sheet in JICHI\XLS\Book.xls, below its header row.</summary>
    Private Shared Function Sheet(Book As String, Column As Integer) As String
        ' The book is found under the upper-cased G_PATH, and its sheet bears the book's own name;
        ' rows start at 1 to skip the header, and a missing cell gives empty text.
        Using S = IO.File.OpenRead(IO.Path.Combine(G_PATH.ToUpper(), "JICHI", "XLS", Book & ".xls"))
            Dim W = New HSSFWorkbook(S).GetSheet(Book)
            Return String.Join(",", Enumerable.Range(1, W.LastRowNum).Select(Function(i) If(W.GetRow(i).GetCell(Column)?.ToString(), "")))
        End Using
    End Function

    <Fact>
    Public Sub SettlementIsBuiltFromTheLedgerEditedAndPrinted()
        Setup()
        Using F As New FormP04
            F.Show()
            Ui.Handle(F, "OKButton_Click")
            ' The first row's 説明 (column 7) is edited and saved, and both the main and print
            ' tables later show it.
            F.meidat.Item(7, 0).Value = "会費 年額"
            Ui.Handle(F, "UPDButton_Click")
            ' a second 新規作成 asks first; No keeps the edited statement
            Answer = Function(m) DialogResult.No
            Ui.Handle(F, "OKButton_Click")
            F.INOUT_Chk.Checked = True
            Ui.Handle(F, "PriButton_Click")
        End Using
        Assert.Equal({"現在の情報をクリアし、新規情報として取り込みますか？。"}, Messages)
        Dim Main = "SELECT * FROM 決算書 ORDER BY 行番号"
        ' Per side the rows run 款 1, 1, 2, 2 and a total row 99, with each item's figures on the
        ' first row of its pair.
        Assert.Equal("1,1,2,2,99,1,1,2,2,99", Col(Main, "款", False))
        Assert.Equal("100000,0,5000,0,105000,30000,0,50000,0,80000", Col(Main, "予算額", False))
        ' Income 90000 is 60000 + 30000, plus 3000 for 雑収入; expense is 8000 and 40000.
        Assert.Equal("90000,0,3000,0,93000,8000,0,40000,0,48000", Col(Main, "決算額", False))
        ' 増減 is 決算 less 予算 for income (90000 - 100000 = -10000) and 予算 less 決算 for expense (30000
        ' - 8000 = 22000).
        Assert.Equal("-10000,0,-2000,0,-12000,22000,0,10000,0,32000", Col(Main, "増減", False))
        Assert.Equal("会費 年額", Col(Main & " LIMIT 1", "説明", False))
        ' The carry 65000 = 20000 + 93000 - 48000 is stored as 2024's 翌年繰越額 and as 2025's 前年繰越額.
        Assert.Equal("65000", Col("SELECT * FROM 繰越情報 WHERE 年度 = 2024", "翌年繰越額", False))
        Assert.Equal("65000", Col("SELECT * FROM 繰越情報 WHERE 年度 = 2025", "前年繰越額", False))
        Assert.Equal("決算書改.rpt", Preview(0))
        Assert.Equal(12, Preview.Length)
        Dim Print = "SELECT * FROM 決算書 ORDER BY 印刷登録番号"
        Assert.Equal("1,2,3,4,5,6,7,8,9,10", Col(Print, "印刷登録番号"))
        Assert.Equal("会費 年額", Col(Print & " LIMIT 1", "説明"))
        ' The sentence adds the 20000 carry to the 93000 of income for a total of 113,000.
        Assert.Equal("113,000円(収入総額)-48,000円(支出総額)=65,000円(残額は令和07年度会計へ繰越)", Col(Print & " LIMIT 1", "繰越文字列A"))
        Assert.Equal("令和06年度  桜町自治会  決算書", Col(Print & " LIMIT 1", "自治会名"))
        ' with one income 款, the expense side's first 款 has the same number and keeps its amounts
        Assert.Equal(0, OLEexSQL("DELETE FROM 費目マスタ WHERE 入出 = 0 AND 款 = 2", ""))
        Assert.Equal(0, OLEexSQL("DELETE FROM 出納明細 WHERE 入出 = 0 AND 款 = 2", ""))
        Using F As New FormP04
            F.Show()
            Answer = Function(m) DialogResult.Yes
            Ui.Handle(F, "OKButton_Click")
        End Using
        Assert.Equal("1,1,99,1,1,2,2,99", Col(Main, "款", False))
        Assert.Equal("100000,0,100000,30000,0,50000,0,80000", Col(Main, "予算額", False))
    End Sub

    <Fact>
    Public Sub BudgetIsBuiltFromTheItemsEditedAndPrinted()
        Setup()
        Using F As New FormP01
            F.Show()
            Ui.Handle(F, "OKButton_Click")
            F.Row_Chk.Checked = True
            ' With Row_Chk on, a right click on grid row 1 asks to delete 行番号 2 and, answered Yes,
            ' removes it.
            Ui.Handle(F, "Row_Chk_Click")
            Ui.Handle(F, "meidat_CellMouseClick", New DataGridViewCellMouseEventArgs(0, 1, 1, 1, New MouseEventArgs(MouseButtons.Right, 1, 1, 1, 0)))
            Ui.Handle(F, "UPDButton_Click")
            Ui.Handle(F, "PriButton_Click")
        End Using
        Assert.Equal({"行番号 2 の情報を削除しますか？"}, Messages)
        ' Income loses its second row and becomes 1, 2, 2; this table has no total rows.
        Assert.Equal("1,2,2,1,1,2,2", Col("SELECT * FROM 予算書 ORDER BY 行番号", "款", False))
        Assert.Equal("予算書.rpt", Preview(0))
        Dim Print = "SELECT * FROM 予算書 ORDER BY 印刷登録番号"
        Assert.Equal("1,2,3,4,5,6,7", Col(Print, "印刷登録番号"))
        Assert.Equal("100000,5000,0,30000,0,50000,0", Col(Print, "予算額"))
        ' Only income 款 1 has a 2023 item, so only it shows 前年予算額 90000, and its 増減 is 100000 -
        ' 90000.
        Assert.Equal("90000,0,0,0,0,0,0", Col(Print, "前年予算額"))
        Assert.Equal("10000,5000,0,30000,0,50000,0", Col(Print, "増減"))
        Assert.Equal("事務費一般 30,000", Col(Print & " LIMIT 1 OFFSET 3", "説明"))
        Assert.Equal("令和06年度  桜町自治会  予算書(案)", Col(Print & " LIMIT 1", "自治会名"))
    End Sub

    <Fact>
    Public Sub CashBookPrintsTheRangeWithCarryLinesOrWritesTheBook()
        Setup()
        Dim Print = "SELECT * FROM 出納日報 ORDER BY 印刷登録番号"
        Using F As New Formp02
            F.Show()
            F.Ymd0.Text = "2024/05/01"
            F.Ymd1.Text = "2024/07/31"
            F.TGyosu.Text = "4"
            Ui.Handle(F, "PriButton_Click")
            Assert.Equal("出納日報.rpt", Preview(0))
            Assert.Equal(10, Preview.Length)
            ' Four lines a page: page 1 holds the year's carry, a 期間集計 line for earlier entries,
            ' 事務費 and 次頁繰越; page 2 starts with 前頁より, and an empty eighth row fills its last line.
            Assert.Equal("前年度繰越額,期間集計,事務費,次頁繰越,前頁より,雑収入,行事費,", Col(Print, "款費目名"))
            Assert.Equal("1,1,1,1,2,2,2,2", Col(Print, "頁NO"))
            ' Balance trace: 20000 + 60000 = 80000, less 8000 = 72000 carried across the page
            ' break, plus 3000 = 75000, less 40000 = 35000; the filler row shows 0.
            Assert.Equal("20000,80000,72000,72000,72000,75000,35000,0", Col(Print, "差引残額"))
            Assert.Equal("04月10日～05月01日 の収支", Col(Print & " LIMIT 1 OFFSET 1", "摘要"))
            ' with Excel出力 the same rows go to the book and nothing is shown
            Preview = Nothing
            F.Exc_chk.Checked = True
            ' With Exc_chk the same rows are written to 日計表.xls and no preview opens; column 14 of
            ' the sheet holds the balances and column 7 the names.
            Ui.Handle(F, "PriButton_Click")
        End Using
        Assert.Null(Preview)
        Assert.Equal("20000,80000,72000,72000,72000,75000,35000,0", Sheet("日計表", 14))
        Assert.Equal("前年度繰越額,期間集計,事務費,次頁繰越,前頁より,雑収入,行事費,", Sheet("日計表", 7))
        Assert.Empty(Messages)
    End Sub

    <Fact>
    Public Sub ItemReportsTotalEachItemOnItsOwnPagesPerSide()
        Setup()
        Dim Print = "SELECT * FROM 費目日報 ORDER BY 印刷登録番号"
        ' Side 0 previews the report and side 1 writes the book; both cover 款 1 to 2 at three
        ' lines a page.
        For Each Side In {0, 1}
            OGATA_INOUT = Side
            Using F As New Formp03
                F.Show()
                F.Tcode.Text = "1"
                F.Tcode1.Text = "2"
                F.TGyosu.Text = "3"
                F.Exc_chk.Checked = Side = 1
                Ui.Handle(F, "PriButton_Click")
            End Using
            If Side = 0 Then
                Assert.Equal("費目日報.rpt", Preview(0))
                Assert.Equal("会費,会費,会費,雑収入,雑収入,雑収入", Col(Print, "款費目名"))
                ' Each item fills one page of three rows: 会費 runs 60000 then 90000, 雑収入 shows
                ' 3000, unused lines show 0, and the year's carry is not added.
                Assert.Equal("60000,90000,0,3000,0,0", Col(Print, "差引残額"))
                Assert.Equal("1,1,1,2,2,2", Col(Print, "頁NO"))
                Preview = Nothing
            End If
        Next
        Assert.Null(Preview)
        ' The work table now holds only the expense run, which replaced the income rows.
        Assert.Equal("事務費,事務費,事務費,行事費,行事費,行事費", Col(Print, "款費目名"))
        Assert.Equal("8000,0,0,40000,0,0", Sheet("費目日報", 14))
        Assert.Equal("支出,支出,支出,支出,支出,支出", Sheet("費目日報", 2))
        Assert.Empty(Messages)
    End Sub

    <Fact>
    Public Sub StopEndsTheSettlementAndBudgetPrinting()
        Setup()
        Using F As New FormP04
            F.Show()
            Ui.Handle(F, "OKButton_Click")
            ' BeginInvoke queues the stop click, so it runs only when the printing handler lets
            ' the message loop run, stopping the print midway.
            F.BeginInvoke(Sub() F.StopButton.PerformClick())
            Ui.Handle(F, "PriButton_Click")
            Assert.True(F.PriButton.Enabled)
        End Using
        ' The stopped run leaves a single row in the work table.
        Assert.Equal(1, Rows("SELECT * FROM 決算書", True).Count)
        Using F As New FormP01
            F.Show()
            Ui.Handle(F, "OKButton_Click")
            F.BeginInvoke(Sub() F.StopButton.PerformClick())
            Ui.Handle(F, "PriButton_Click")
        End Using
        Assert.Equal(1, Rows("SELECT * FROM 予算書", True).Count)
        Assert.Null(Preview)
        Assert.Equal({"ユーザーにより中止されました。", "ユーザーにより中止されました。"}, Messages)
    End Sub

    <Fact>
    Public Sub WithoutLedgerRowsNothingIsBuiltOrPrinted()
        Setup(False)
        Using F As New FormP04
            F.Show()
            Ui.Handle(F, "OKButton_Click")
            Ui.Handle(F, "PriButton_Click")
        End Using
        Assert.Empty(Rows("SELECT * FROM 決算書"))
        Using F As New FormP01
            F.Show()
            Ui.Handle(F, "PriButton_Click")
        End Using
        Assert.Null(Preview)
        Assert.Empty(Messages)
        Using F As New Formp03
            F.Show()
            ' Formp03 closes itself on Show when no ledger dates exist.
            Assert.True(F.IsDisposed)
        End Using
        Assert.Equal({"出納伝票の日付が見つかりません。" & vbLf & "伝票未入力の可能性があります。"}, Messages)
    End Sub

    <Fact>
    Public Sub BadRangesPrintNothing()
        Setup()
        Using F As New Formp02
            F.Show()
            ' An impossible date is refused without a message, and a range with no entries prints
            ' nothing.
            F.Ymd0.Text = "2024/13/45"
            Ui.Handle(F, "PriButton_Click")
            F.Ymd0.Text = "2024/09/01"
            F.Ymd1.Text = "2024/09/30"
            Ui.Handle(F, "PriButton_Click")
        End Using
        Assert.Null(Preview)
        Assert.Empty(Messages)
        OGATA_INOUT = 0
        Using F As New Formp03
            F.Show()
            ' An empty start code is refused first, then an empty end code; with both set to 2,
            ' only 雑収入 prints.
            Ui.Handle(F, "PriButton_Click")
            F.Tcode.Text = "2"
            Ui.Handle(F, "PriButton_Click")
            F.Tcode1.Text = "2"
            Ui.Handle(F, "PriButton_Click")
        End Using
        Assert.Equal({"開始 [費目]NOを取得できません。" & vbLf & "[費目]NOを確認して下さい。",
                      "終了 [費目]NOを取得できません。" & vbLf & "[費目]NOを確認して下さい。"}, Messages)
        Assert.Equal("雑収入", Preview(2).Split(vbTab)(12))
        ' Three lines: the .rpt name, the header and the single row, whose tab-separated field 12
        ' is the item name.
        Assert.Equal(3, Preview.Length)
    End Sub
End Class
