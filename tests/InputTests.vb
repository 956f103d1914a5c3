''' <summary>The input jobs: cash book, budgets, carry-over and next year.</summary>
Public Class InputTests
    ''' <summary>Name, current year 2024, 2 income and 2 expense items, 繰越情報 (前年繰越額 10,000).</summary>
    Private Shared Sub Master(Optional Kuri As Boolean = True, Optional Kessan As Boolean = False)
        ' OGATAMAXMEISA = 30 is the trial row limit that TheTrialLimitOf30RowsHolds runs into.
        FreshData()
        OGATA_KEY = 0 : OGATAMAXMEISA = 30
        Assert.Equal(0, 名称_GINS(New 名称_F With {.登録番号 = 1, .自治会名 = "本町自治会"}))
        Assert.Equal(0, 年度_GINS(New 年度_F With {.年度 = 2024, .開始年月日 = #4/1/2024#, .終了年月日 = #3/31/2025#, .NOW_FLG = 1}))
        ' Each tuple is 入出 (0 income, 1 expense), 款, 項, the two names, the carry-over flag, and a
        ' 決算額 stored only when Kessan is set; the income settlement without the carry-over item is
        ' 20,000 and the expense one 5,000.
        For Each H In {(0, 1, 1, "繰越金", "前年繰越金", 1, 10000), (0, 2, 1, "会費", "一般会費", 0, 20000),
                       (1, 1, 1, "運営費", "事務費", 0, 3000), (1, 1, 2, "運営費", "通信費", 0, 2000)}
            Assert.Equal(0, 費目_GINS(New 費目_F With {.年度 = 2024, .入出 = H.Item1, .款 = H.Item2, .項 = H.Item3,
                .款費目名 = H.Item4, .項費目名 = H.Item5, .出力 = 1, .前年繰越費目 = H.Item6, .決算額 = If(Kessan, H.Item7, 0)}))
        Next
        If Kuri Then Assert.Equal(0, 繰越_GINS(New 繰越_F With {.年度 = 2024, .前年繰越額 = 10000}))
    End Sub

    ''' <summary>
    ''' CurrentCell is set first, as a real click would do, before the mouse handlers run; a right
    ''' click also raises CellMouseClick.
    ''' </summary>
    Private Shared Sub Click(F As Formm02, Col As Integer, Row As Integer, Optional B As MouseButtons = MouseButtons.Left)
        F.meidat.CurrentCell = F.meidat(Col, Row)
        Dim E As New DataGridViewCellMouseEventArgs(Col, Row, 1, 1, New MouseEventArgs(B, 1, 1, 1, 0))
        Ui.Handle(F, "meidat_CellMouseDown", E)
        If B = MouseButtons.Right Then Ui.Handle(F, "meidat_CellMouseClick", E)
    End Sub

    ''' <summary>Types into a cell; the grid raises its own parsing and edit events.</summary>
    Private Shared Sub Type(F As Formm02, Col As Integer, Row As Integer, Text As String)
        F.meidat.CurrentCell = F.meidat(Col, Row)
        ' BeginEdit(True) selects the cell's text, so the new text replaces it and EndEdit commits
        ' it through the grid's own events.
        F.meidat.BeginEdit(True)
        F.meidat.EditingControl.Text = Text
        F.meidat.EndEdit()
    End Sub

    ''' <summary>One ledger row: date from the calendar, 入出, 費目 and 説明 from their lists, 摘要, amount.</summary>
    Private Shared Sub Slip(F As Formm02, Row As Integer, Day As Date, InOut As String, Kan As Integer, Kou As Integer, Text As String, Amount As String)
        Click(F, 1, Row)
        F.MonthCalendar.SetDate(Day)
        Ui.Handle(F, "MonthCalendar_DateSelected", New DateRangeEventArgs(Day, Day))
        ' Setting Value does not go through an edit, so CellEndEdit is raised by hand for the 入出
        ' column.
        F.meidat(2, Row).Value = InOut
        Ui.Handle(F, "meidat_CellEndEdit", New DataGridViewCellEventArgs(2, Row))
        ' Clicking the 費目 column must open the GP1 panel with the 款 and 項 lists.
        Click(F, 3, Row)
        Assert.True(F.GP1.Visible)
        ' The indexes count within the chosen side: for income, 款 index 1 is 款 2 (会費) since 繰越金 is
        ' first, and 項 index 0 is 一般会費.
        F.Kan_LIst.SelectedIndex = Kan
        Ui.Handle(F, "Kan_LIst_MouseDown", Ui.LeftDown)
        F.Kou_LIst.SelectedIndex = Kou
        Ui.Handle(F, "Kou_LIst_MouseDown", Ui.LeftDown)
        Type(F, 7, Row, Text)
        ' Column 8 holds income amounts and 9 expense amounts.
        Type(F, If(InOut = "収入", 8, 9), Row, Amount)
    End Sub

    Private Shared Function Slips(Optional Year As Integer = 2024) As List(Of Dictionary(Of String, Object))
        Return Rows("SELECT * FROM 出納明細 WHERE 年度 = " & Year & " ORDER BY 登録番号")
    End Function

    <Fact>
    Public Sub CashBookRowsAreEnteredSavedShownAgainAndDeleted()
        Master()
        Using F As New Formm02
            F.Show()
            ' The grid columns used are 0 number, 1 date, 2 入出, 3 費目, 6 項 name, 7 摘要, 8 income, 9
            ' expense, 10 balance.
            Slip(F, 0, #4/10/2024#, "収入", 1, 0, "4月分会費", "30000")
            ' "4,500" is typed with a separator, so the amount parsing must accept it.
            Slip(F, 1, #4/15/2024#, "支出", 0, 1, "切手代", "4,500")
            Assert.Equal("2024/04/15", F.meidat(1, 1).Value)
            Assert.Equal("通信費", F.meidat(6, 1).Value)
            ' Balances run from the 10,000 carry-over: 10,000 + 30,000 = 40,000, then 40,000 -
            ' 4,500 = 35,500.
            Assert.Equal({"40,000", "35,500"}, {Trim(F.meidat(10, 0).Value), Trim(F.meidat(10, 1).Value)})
            Ui.Handle(F, "OKButton_Click")
            Assert.Equal({"入力情報を更新しますか？。", "更新しました。"}, Messages)
        End Using
        Dim S = Slips()
        Assert.Equal(2, S.Count)
        ' Row 1 went to income 款 2 項 1, and row 2 below to expense 款 1 項 2 with its running
        ' balance.
        Assert.Equal({0, 2, 1, 30000, 0}, {S(0)("入出"), S(0)("款"), S(0)("項"), S(0)("収入金額"), S(0)("支出金額")})
        Assert.Equal({1, 1, 2, 4500, 35500}, {S(1)("入出"), S(1)("款"), S(1)("項"), S(1)("支出金額"), S(1)("差引残額")})
        Assert.Equal(#4/15/2024#, S(1)("起票日"))
        Using F As New Formm02
            F.Show()
            Assert.Equal("切手代", F.meidat(7, 1).Value)
            ' The heading boxes show carry-over, income, expense and the resulting balance of the
            ' year.
            Assert.Equal({"10,000", "30,000", "4,500", "35,500"}, {Trim(F.TZenKuri.Text), Trim(F.TInGak.Text), Trim(F.TOutGak.Text), Trim(F.TJiKuri.Text)})
            ' a right-click deletes only in row mode
            Click(F, 3, 0, MouseButtons.Right)
            Assert.Contains("先に、下部の[列選択]をクリックし、[行選択]にして下さい。", Messages)
            ' The checkbox is ticked and its Click handler raised, which switches the grid to row
            ' selection.
            F.Row_Chk.Checked = True
            Ui.Handle(F, "Row_Chk_Click")
            Click(F, 3, 0, MouseButtons.Right)
            Assert.Contains("登録番号 1 の情報を削除しますか？", Messages)
            ' The remaining slip moves up into grid row 0 after the delete.
            Assert.Equal("切手代", F.meidat(7, 0).Value)
            ' the totals and balances are those of the remaining row
            Assert.Equal({"0", "4,500", "5,500", "5,500"}, {Trim(F.TInGak.Text), Trim(F.TOutGak.Text), Trim(F.TJiKuri.Text), Trim(F.meidat(10, 0).Value)})
        End Using
        S = Slips()
        Assert.Equal(1, S.Count)
        ' The remaining row is stored again as number 1 with balance 10,000 - 4,500 = 5,500.
        Assert.Equal({1, "切手代", 5500}, {S(0)("登録番号"), Trim(S(0)("摘要")), S(0)("差引残額")})
        ' a gap in the stored numbers stays when the year is saved again
        Assert.Equal(0, 明細_GINS(New 明細_F With {.年度 = 2024, .入出 = 1, .登録番号 = 3, .起票日 = #5/1/2024#, .款 = 1, .項 = 1, .摘要 = "文具", .支出金額 = 500}))
        Using F As New Formm02
            F.Show()
            ' The stored 3 is shown as it is, in the second grid row.
            Assert.Equal("3", Trim(F.meidat(0, 1).Value))
            Ui.Handle(F, "OKButton_Click")
        End Using
        S = Slips()
        ' Saving again keeps numbers 1 and 3, so no renumbering closes the gap.
        Assert.Equal({1, 3}, S.Select(Function(R) CInt(R("登録番号"))))
    End Sub

    <Fact>
    Public Sub LastYearsRowsAreCopiedIntoTheFirstFreeRow()
        Master()
        ' The two 2023 rows are what the previous-year panel lists.
        For Each M In {New 明細_F With {.年度 = 2023, .入出 = 0, .登録番号 = 1, .起票日 = #5/1/2023#, .款 = 2, .項 = 1, .摘要 = "前年会費", .収入金額 = 12000},
                       New 明細_F With {.年度 = 2023, .入出 = 1, .登録番号 = 2, .起票日 = #5/2/2023#, .款 = 1, .項 = 1, .摘要 = "前年事務費", .支出金額 = 700}}
            Assert.Equal(0, 明細_GINS(M))
        Next
        Using F As New Formm02
            F.Show()
            Ui.Handle(F, "LButton_MouseDown", Ui.LeftDown)
            Assert.True(F.PanelFrame.Visible)
            Assert.Equal("前年事務費", F.LMeidat(7, 1).Value)
            F.LMeidat.CurrentCell = F.LMeidat(7, 1)
            ' Clicking the second 2023 row copies its 入出, 摘要 and amount into the first empty grid
            ' row, row 0.
            Ui.Handle(F, "LMeidat_CellClick", New DataGridViewCellEventArgs(7, 1))
            Assert.Equal({"支出", "前年事務費", "700"}, {F.meidat(2, 0).Value, F.meidat(7, 0).Value, Trim(F.meidat(9, 0).Value)})
            ' the date is not copied, so the row is not counted until one is picked
            Assert.Equal("0", Trim(F.TOutGak.Text))
            Click(F, 1, 0)
            F.MonthCalendar.SetDate(#6/1/2024#)
            Ui.Handle(F, "MonthCalendar_DateSelected", New DateRangeEventArgs(#6/1/2024#, #6/1/2024#))
            Type(F, 9, 0, "800")
            ' With a date picked and the amount changed, the expense counts: 10,000 - 800 = 9,200.
            Assert.Equal({"800", "9,200"}, {Trim(F.TOutGak.Text), Trim(F.TJiKuri.Text)})
        End Using
    End Sub

    <Fact>
    Public Sub CashBookChecksTheColumnsAgainstInOut()
        Master()
        Using F As New Formm02
            F.Show()
            ' 費目 before 入出
            F.meidat.CurrentCell = F.meidat(3, 0)
            F.meidat(3, 0).Value = "2"
            Ui.Handle(F, "meidat_CellEndEdit", New DataGridViewCellEventArgs(3, 0))
            Assert.Equal({"入出選択にて[収入・支出]を選択して下さい。"}, Messages)
            ' The rejected 費目 is cleared from the cell.
            Assert.Equal("", F.meidat(3, 0).Value)
            ' an amount in the other side's column is reset to 0
            F.meidat(2, 0).Value = "支出"
            F.meidat.CurrentCell = F.meidat(8, 0)
            F.meidat(8, 0).Value = "5000"
            Ui.Handle(F, "meidat_CellEndEdit", New DataGridViewCellEventArgs(8, 0))
            Assert.Contains("入出選択にて[収入]を選択して下さい。", Messages)
            ' The income amount on an expense row is set back to 0.
            Assert.Equal("0", Trim(F.meidat(8, 0).Value))
            F.meidat(2, 1).Value = "収入"
            F.meidat.CurrentCell = F.meidat(9, 1)
            F.meidat(9, 1).Value = "5000"
            Ui.Handle(F, "meidat_CellEndEdit", New DataGridViewCellEventArgs(9, 1))
            Assert.Contains("入出選択にて[支出]を選択して下さい。", Messages)
        End Using
    End Sub

    <Fact>
    Public Sub TheTrialLimitOf30RowsHolds()
        Master()
        For I = 1 To 30
            ' Thirty income slips of 100 each fill the trial limit; with the 10,000 carry-over the
            ' balance is 13,000.
            Assert.Equal(0, 明細_GINS(New 明細_F With {.年度 = 2024, .入出 = 0, .登録番号 = I, .起票日 = #5/1/2024#, .款 = 2, .項 = 1, .収入金額 = 100}))
        Next
        Using F As New Formm02
            F.Show()
            Assert.Equal("13,000", Trim(F.TJiKuri.Text))
            Slip(F, 30, #6/1/2024#, "収入", 1, 0, "31件目", "100")
            ' Entering a 31st row through the grid warns and disables saving.
            Assert.Equal("登録件数 30" & vbLf & "試用登録件数(30をオーバーします。", Messages.Last)
            Assert.False(F.OKButton.Enabled)
        End Using
        ' The 31st row is stored directly, bypassing the screen's check.
        Assert.Equal(0, 明細_GINS(New 明細_F With {.年度 = 2024, .入出 = 0, .登録番号 = 31, .起票日 = #5/1/2024#, .款 = 2, .項 = 1}))
        Messages.Clear()
        Using F As New Formm02
            F.Show()
            ' Opening the screen with 31 rows stored shows the limit message and the form hides
            ' itself.
            Assert.Equal({"登録件数 31" & vbLf & "試用登録件数(30をオーバーしました。"}, Messages)
            Assert.False(F.Visible)
        End Using
    End Sub

    <Fact>
    Public Sub BudgetsAreSavedPerItemAndComparedWithTheOtherSide()
        Master()
        ' OGATA_INOUT 0 edits income budgets; with 1 the expense budgets are edited and the income
        ' total is shown for comparison.
        OGATA_INOUT = 0
        Using F As New Form002
            F.Show()
            F.meidat.CurrentCell = F.meidat(4, 1)
            F.meidat(4, 1).Value = "25000"
            ' The total includes the carry-over item's 10,000, taken from 繰越情報, plus 25,000 typed
            ' for 一般会費.
            Assert.Equal("35,000", Trim(F.TYosan.Text))
            ' Enter on the last item moves to the new row; the reloaded grid still shows every item
            F.meidat.CurrentCell = F.meidat(4, 2)
            Ui.Handle(F, "OKButton_MouseDown", Ui.LeftDown)
            Assert.Equal({"一般会費", "35,000"}, {F.meidat(3, 1).Value, Trim(F.TYosan.Text)})
        End Using
        OGATA_INOUT = 1
        Using F As New Form002
            F.Show()
            Assert.Equal({"[収入] 予算額", "35,000"}, {F.LBTitle.Text, Trim(F.TMoney.Text)})
            F.meidat.CurrentCell = F.meidat(4, 0)
            F.meidat(4, 0).Value = "30000"
            ' The colour compares the expense total with the 35,000 of income: 30,000 is below it
            ' (LightCyan), 30,000 + 9,000 = 39,000 is above it (MistyRose), and 30,000 + 5,000 =
            ' 35,000 is equal (White).
            Assert.Equal(Drawing.Color.LightCyan, F.TYosan.BackColor)
            F.meidat.CurrentCell = F.meidat(4, 1)
            F.meidat(4, 1).Value = "9000"
            Assert.Equal(Drawing.Color.MistyRose, F.TYosan.BackColor)
            F.meidat(4, 1).Value = "5000"
            Assert.Equal(Drawing.Color.White, F.TYosan.BackColor)
            Ui.Handle(F, "OKButton_MouseDown", Ui.LeftDown)
        End Using
        Dim B = Rows("SELECT 入出, 項, 予算額 FROM 費目マスタ WHERE 年度 = 2024 ORDER BY 入出, 款, 項").Select(Function(r) r("予算額")).ToArray()
        ' Ordered by 入出, 款, 項: 繰越金, 一般会費, 事務費, 通信費.
        Assert.Equal({10000, 25000, 30000, 5000}, B)
        Assert.Empty(Messages)
    End Sub

    <Fact>
    Public Sub BudgetsNeedTheCarryOverRow()
        Master(Kuri:=False)
        OGATA_INOUT = 0
        Using F As New Form002
            F.Show()
            Assert.Equal({"2024年度の繰越情報を" & vbLf & "[前年繰越額入力]画面で先に作成して下さい。"}, Messages)
            ' Without a 繰越情報 row for the year the budget screen reports it and closes.
            Assert.False(F.Visible)
        End Using
    End Sub

    ''' <summary>
    ''' Sets a box's text and raises its PreviewKeyDown with Enter, the way the screens accept a
    ''' typed value.
    ''' </summary>
    Private Shared Sub Key(F As Form, Box As String, Text As String)
        Dim T = CType(F.Controls.Find(Box, True)(0), TextBox)
        T.Text = Text
        Ui.Handle(F, Box & "_PreviewKeyDown", New PreviewKeyDownEventArgs(Keys.Enter))
    End Sub

    <Fact>
    Public Sub CarryOverIsSavedAndExtractedFromTheItems()
        Master(Kuri:=False, Kessan:=True)
        Using F As New Form001
            F.Show()
            ' No 繰越情報 row yet, so the carry-over starts at 0.
            Assert.Equal("0", Trim(F.TZenKuri.Text))
            Key(F, "TZenKuri", "10000")
            Key(F, "TInGak", "1,500")
            Key(F, "TOutGak", "abc")
            ' Text that is not a number becomes 0, so the next year's carry-over is 10,000 + 1,500
            ' - 0 = 11,500.
            Assert.Equal({"0", "11,500"}, {Trim(F.TOutGak.Text), Trim(F.TJiKuri.Text)})
            Ui.Handle(F, "OKButton_Click")
            Assert.Equal({"2024年度" & vbLf & "の入力情報を更新しました。"}, Messages)
            ' 決算書抽出 sums 決算額 per side, leaving out the carry-over item
            Ui.Handle(F, "KetButton_Click")
            ' Income is 20,000 from 一般会費 alone, expense is 3,000 + 2,000 = 5,000, and 10,000 +
            ' 20,000 - 5,000 = 25,000.
            Assert.Equal({"20,000", "5,000", "25,000"}, {Trim(F.TInGak.Text), Trim(F.TOutGak.Text), Trim(F.TJiKuri.Text)})
            Ui.Handle(F, "OKButton_Click")
        End Using
        Dim K = Rows("SELECT * FROM 繰越情報")
        ' The second save updates the year's row instead of adding one.
        Assert.Single(K)
        Assert.Equal({2024, 10000, 20000, 5000, 25000}, {K(0)("年度"), K(0)("前年繰越額"), K(0)("収入額"), K(0)("支出額"), K(0)("翌年繰越額")})
    End Sub

    <Fact>
    Public Sub CarryOverChecksTheYearAndFollowsTheYearEntered()
        Master()
        ' A second year that is not flagged as current.
        Assert.Equal(0, 年度_GINS(New 年度_F With {.年度 = 2025, .開始年月日 = #4/1/2025#, .終了年月日 = #3/31/2026#}))
        Using F As New Form001
            F.Show()
            Key(F, "TNendo", "")
            Key(F, "TNendo", "2031")
            ' An empty year and a year with no 対象年度 row each give their own message, in that
            ' order.
            Assert.Equal({"年度の入力を確認して下さい。", "対象年度が未設定です。"}, Messages)
            ' another year without a 繰越情報 row becomes current and is the one saved
            Key(F, "TNendo", "2025")
            Key(F, "TZenKuri", "7000")
            Ui.Handle(F, "OKButton_Click")
            Assert.Equal("2025年度" & vbLf & "の入力情報を更新しました。", Messages.Last)
        End Using
        ' The 2024 row is untouched and a 2025 row is added with the entered amount.
        Assert.Equal({10000, 7000}, Rows("SELECT * FROM 繰越情報 ORDER BY 年度").Select(Function(r) r("前年繰越額")).ToArray())
        Assert.Equal(2025, Rows("SELECT * FROM 対象年度 WHERE NOW_FLG = 1").Single()("年度"))
    End Sub

    <Fact>
    Public Sub NextYearGetsTheItemsTheCarryOverAndBecomesCurrent()
        Master(Kessan:=True)
        Using F As New Form003
            F.Show()
            ' 10,000 + 20,000 - 5,000 differs from the stored 翌年繰越額 (0): asked, and updated on Yes
            Assert.StartsWith("繰越額に相違があります。", Messages.Single())
            ' The next year is 2025 and its carry-over is the 25,000 worked out from the
            ' settlement.
            Assert.Equal({"25,000", "2025", "25,000"}, {Trim(F.TJiKuri.Text), Trim(F.TNendoR.Text), Trim(F.TZenKuriR.Text)})
            Ui.Handle(F, "OKButton_Click")
            Assert.Equal("2024年度 より" & vbLf & "2025年度 への更新をしました。", Messages.Last)
        End Using
        ' 2024 is no longer current and 2025 is.
        Assert.Equal({0, 1}, Rows("SELECT NOW_FLG FROM 対象年度 ORDER BY 年度").Select(Function(r) r("NOW_FLG")).ToArray())
        ' The carry-over links the years: 2024's 翌年繰越額 and 2025's 前年繰越額 are both 25,000.
        Assert.Equal({25000, 25000}, Rows("SELECT * FROM 繰越情報 ORDER BY 年度").Select(Function(r) r(If(r("年度") = 2024, "翌年繰越額", "前年繰越額"))).ToArray())
        Dim H = Rows("SELECT * FROM 費目マスタ WHERE 年度 = 2025 ORDER BY 入出, 款, 項")
        Assert.Equal({"前年繰越金", "一般会費", "事務費", "通信費"}, H.Select(Function(r) Trim(r("項費目名"))).ToArray())
        ' Items are copied with their budgets reset to 0, except the carry-over item, which gets
        ' 25,000.
        Assert.Equal({25000, 0, 0, 0}, H.Select(Function(r) r("予算額")).ToArray())
        Using M As New Formmenu
            M.Show()
            Assert.Equal("2025", Trim(M.TNendo.Text))
        End Using
    End Sub

    <Fact>
    Public Sub NextYearChecksTheSettlementAndTheDates()
        Master()
        Using F As New Form003
            F.Show()
            ' Master stores no 決算額 here, so the screen reports that no settlement was made and
            ' disables OK.
            Assert.Equal({"決算処理はされていません。"}, Messages)
            Assert.False(F.OKButton.Enabled)
        End Using
        Master(Kessan:=True)
        Using F As New Form003
            F.Show()
            Messages.Clear()
            ' An end date of 2024/03/31 is before the 2024/04/01 start, the first message below.
            F.THani1.Text = "2024/03/31"
            Ui.Handle(F, "OKButton_Click")
            F.THani1.Text = "2025/03/31"
            ' A start date in 2023 does not match the year being created, the second message.
            F.THani.Text = "2023/04/01"
            Ui.Handle(F, "OKButton_Click")
            Assert.Equal({"開始年月日より終了年月日が同じか小さいです。" & vbLf & "確認して下さい。", "対象年度と開始年に相違。" & vbLf & "確認して下さい。"}, Messages)
        End Using
        ' Neither rejected attempt added a year.
        Assert.Single(Rows("SELECT * FROM 対象年度"))
        ' The step that clears the current year fails: 更新 reports the error, and the new year does not become current
        Rows("CREATE TRIGGER Locked BEFORE UPDATE ON 対象年度 WHEN NEW.NOW_FLG = 0 BEGIN SELECT RAISE(ABORT, 'locked'); END")
        Using F As New Form003
            F.Show()
            Messages.Clear()
            Ui.Handle(F, "OKButton_Click")
            Assert.EndsWith("[対象年度]更新エラー", Messages.Last)
        End Using
        ' With the clear step aborted, 2024 stays current and the new 2025 row stays at NOW_FLG 0.
        Assert.Equal({1, 0}, Rows("SELECT NOW_FLG FROM 対象年度 ORDER BY 年度").Select(Function(r) r("NOW_FLG")).ToArray())
    End Sub
    <Fact>
    Public Sub EachInputScreenReturnsToTheMenu()
        Master()
        ' Each screen opened from the menu is closed at once through its EndButton handler.
        OnForm = Sub(f) Ui.Handle(f, "EndButton_Click")
        Using M As New Formmenu
            M.Show()
            For Each B In {0, 2, 3, 4, 5}
                Ui.Handle(M, "RMenuButton" & B & "_Click")
                ' The menu must be enabled again after each screen closes.
                Assert.True(M.Enabled)
            Next
        End Using
        ' Master stores no 決算額, so the one message is the next-year screen's settlement check.
        Assert.Equal({"決算処理はされていません。"}, Messages)
    End Sub
End Class
