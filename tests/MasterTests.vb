''' <summary>The master jobs: association name, fiscal years, current year, items and eras.</summary>
Public Class MasterTests
    ''' <summary>Clicks grid row I as a user would: selects it, then runs the form's click handler.</summary>
    Private Shared Sub ClickRow(F As Form, Grid As DataGridView, I As Integer, Handler As String)
        Grid.CurrentCell = Grid.Rows(I).Cells(1)
        Ui.Handle(F, Handler, New DataGridViewCellEventArgs(1, I))
    End Sub

    ''' <summary>The grid's rows, less the empty new row.</summary>
    Private Shared Function Lines(G As DataGridView) As Integer
        ' The placeholder row for new entries is skipped, so two saved years count as 2, not 3.
        Return G.Rows.Cast(Of DataGridViewRow).Count(Function(r) Not r.IsNewRow)
    End Function

    ''' <summary>Adds a fiscal year through 対象年度保守 (新規, year, dates, 登録).</summary>
    Private Shared Sub AddYear(F As Formm10, Year As Integer)
        ' 新規 runs before the fields are filled, so each call adds a new year instead of editing a
        ' loaded one.
        Ui.Handle(F, "NewButton_Click")
        F.TNendo.Text = CStr(Year)
        ' The dates span 1 April to 31 March of the next year, e.g. 2024 gives 2024/04/01 to
        ' 2025/03/31, which passes the start-year and end-after-start checks.
        F.TStnendo.Text = Year & "/04/01"
        F.Tednendo.Text = (Year + 1) & "/03/31"
        Ui.Handle(F, "OKButton_Click")
    End Sub

    ''' <summary>Makes a year current through 対象年度設定.</summary>
    Private Shared Sub PickYear(Row As Integer)
        ' The row index picks the year in grid order: with 2024 and 2025 saved, row 0 is 2024 and
        ' row 1 is 2025.
        Using F As New Formnen
            F.Show()
            ClickRow(F, F.meidat, Row, "meidat_CellClick")
            Ui.Handle(F, "OKButton_Click")
        End Using
    End Sub

    <Fact>
    Public Sub TheNameIsSavedShownChangedAndDeleted()
        FreshData()
        Using F As New Forms02
            F.Show()
            Assert.Equal("", F.TrName.Text)
            F.TrName.Text = "桜町自治会"
            ' This form saves on a left-button MouseDown, not a Click; the first save of a new
            ' name already reports [更新], just like the later change.
            Ui.Handle(F, "OKButton_MouseDown", LeftDown)
        End Using
        Using F As New Forms02
            F.Show()
            Assert.Equal("桜町自治会", F.TrName.Text)
            F.TrName.Text = "桜町第二自治会"
            Ui.Handle(F, "OKButton_MouseDown", LeftDown)
        End Using
        ' The stored name is trimmed so any padding the column returns does not break the
        ' comparison.
        Assert.Equal("桜町第二自治会", Trim(Rows("SELECT * FROM 自治会名称 WHERE 登録番号 = 1")(0)("自治会名")))
        Using F As New Forms02
            F.Show()
            Assert.Equal("桜町第二自治会", F.TrName.Text)
            F.Del_Chk.Checked = True
            ' Checking Del_Chk and running its handler switches OK from saving to deleting the row
            ' and clearing the field.
            Ui.Handle(F, "Del_Chk_Click")
            Ui.Handle(F, "OKButton_MouseDown", LeftDown)
            Assert.Equal("", F.TrName.Text)
        End Using
        Assert.Empty(Rows("SELECT * FROM 自治会名称"))
        Assert.Equal({"[更新]しました。", "[更新]しました。", "[削除]しました。"}, Messages)
    End Sub

    <Fact>
    Public Sub FiscalYearsAreAddedChangedAndDeleted()
        FreshData()
        Using F As New Formm10
            F.Show()
            AddYear(F, 2024)
            AddYear(F, 2025)
            Assert.Equal(2, Lines(F.meidat))
            Assert.Equal("2025/04/01", F.meidat.Rows(1).Cells(1).Value)
            ' Clicking a row loads that year into the fields, so the next OK updates it in place
            ' rather than adding a third row.
            ClickRow(F, F.meidat, 0, "meidat_CellClick")
            Assert.Equal("2024/04/01", F.TStnendo.Text)
            F.Tednendo.Text = "2025/02/28"
            Ui.Handle(F, "OKButton_Click")
            Assert.Equal("2025/02/28", F.meidat.Rows(0).Cells(2).Value)
            F.Del_Chk.Checked = True
            Ui.Handle(F, "Del_Chk_Click")
            ' In delete mode a row click asks for confirmation and, with the default Yes, removes
            ' the row at once.
            ClickRow(F, F.meidat, 1, "meidat_CellClick")
            Assert.Equal(1, Lines(F.meidat))
        End Using
        Dim Y = Rows("SELECT * FROM 対象年度")
        Assert.Equal(2024, CInt(Y.Single()("年度")))
        Assert.Equal(#2025-02-28#, CDate(Y(0)("終了年月日")))
        Assert.Equal(#2024-04-01#, CDate(Y(0)("開始年月日")))
        Assert.Contains("対象年度情報 2025" & vbLf & "を削除しますか。", Messages)
    End Sub

    <Fact>
    Public Sub TheCurrentYearIsPickedAndStaysCurrent()
        FreshData()
        Using F As New Formm10
            F.Show()
            AddYear(F, 2024)
            AddYear(F, 2025)
        End Using
        ' Picking row 1 makes 2025 current in G年度_S and reports the chosen year in a message.
        PickYear(1)
        Assert.Equal(2025, G年度_S.年度)
        Assert.Contains("対象年度を [2025]年に、" & vbLf & "設定しました。", Messages)
        PickYear(0)
        ' changing the current year's dates keeps it current
        Using F As New Formm10
            F.Show()
            ClickRow(F, F.meidat, 0, "meidat_CellClick")
            F.Tednendo.Text = "2025/03/30"
            Ui.Handle(F, "OKButton_Click")
        End Using
        ' Only 2024 carries NOW_FLG = 1: picking it cleared 2025's flag, and saving new dates for
        ' it kept its own.
        Assert.Equal({2024}, Rows("SELECT 年度 FROM 対象年度 WHERE NOW_FLG = 1").Select(Function(r) CInt(r("年度"))))
        Using F As New Formmenu
            F.Show()
            Assert.Equal("2024", F.TNendo.Text)
        End Using
    End Sub

    ''' <summary>Fills the item panel and saves it with 登録.</summary>
    Private Shared Sub SaveItem(F As Formm01, Kan As String, KanName As String, Kou As String, KouName As String, Yosan As String)
        F.Tcode.Text = Kan
        F.TName.Text = KanName
        F.Tcode2.Text = Kou
        F.TName2.Text = KouName
        F.TYosan.Text = Yosan
        Ui.Handle(F, "OKButton_MouseDown", LeftDown)
    End Sub

    <Theory>
    <InlineData(0)>
    <InlineData(1)>
    Public Sub ItemsAreAddedChangedAndDeleted(InOut As Integer)
        FreshData()
        Using F As New Formm10
            F.Show()
            AddYear(F, 2024)
        End Using
        PickYear(0)
        ' OGATA_INOUT is set before Formm01 opens; the final query expects every saved row to be
        ' on that side.
        OGATA_INOUT = InOut
        Using F As New Formm01
            F.Show()
            Ui.Handle(F, "NewButton_Click")
            ' 新規 proposes the next 款 as two-character right-aligned text, hence " 1"; after a save
            ' the next 項 is proposed the same way.
            Assert.Equal(" 1", F.Tcode.Text)
            SaveItem(F, "1", "会費", "1", "一般会費", "120,000")
            Assert.Equal(" 2", F.Tcode2.Text)
            F.Out_Chk.Checked = False
            If InOut = 0 Then F.Kuri_Chk.Checked = True
            SaveItem(F, "1", "会費", "2", "特別会費", "30000")
            ' a new carry-over item takes the flag from the other
            If InOut = 0 Then F.Kuri_Chk.Checked = True
            SaveItem(F, "2", "雑収入", "1", "利息", "100")
            ' In 款, 項 order the rows are 1-1, 1-2 and 2-1; on side 0 both 1-2 and 2-1 were marked,
            ' yet only the later 2-1 keeps the flag, while side 1 never checks the box, so all
            ' three are 0.
            Assert.Equal({0, 0, 1 - InOut}, Rows("SELECT 前年繰越費目 FROM 費目マスタ ORDER BY 款, 項").Select(Function(x) CInt(x("前年繰越費目"))))
            Assert.Equal(3, Lines(F.meidat))
            ClickRow(F, F.meidat, 0, "meidat_CellClick")
            Assert.Equal("一般会費", F.TName2.Text)
            F.TYosan.Text = "150000"
            F.TName2.Text = "普通会費"
            ' Budgets are accepted with separators (120,000) or without (150000); both end up
            ' stored as plain numbers.
            Ui.Handle(F, "OKButton_MouseDown", LeftDown)
            F.Del_Chk.Checked = True
            Ui.Handle(F, "Del_Chk_Click")
            ClickRow(F, F.meidat, 2, "meidat_CellClick")
            Assert.Equal(2, Lines(F.meidat))
        End Using
        Dim R = Rows("SELECT * FROM 費目マスタ WHERE 年度 = 2024 AND 入出 = " & InOut & " ORDER BY 款, 項")
        Assert.Equal({"普通会費", "特別会費"}, R.Select(Function(x) Trim(x("項費目名"))))
        Assert.Equal({150000L, 30000L}, R.Select(Function(x) CLng(x("予算額"))))
        Assert.Equal({1, 0}, R.Select(Function(x) CInt(x("出力"))))
        Assert.Empty(Rows("SELECT * FROM 費目マスタ WHERE 入出 <> " & InOut))
        ' Skipping PickYear's message leaves only the delete confirmation, so item saves and the
        ' delete itself show nothing; the label pads 款 to two characters.
        Assert.Equal({"費目名情報  2 1利息" & vbLf & "を削除しますか。"}, Messages.Skip(1))
    End Sub

    <Fact>
    Public Sub ErasAreShownAddedChangedAndDeleted()
        FreshData()
        Using F As New Forms01
            F.Show()
            ' InitApplication seeds six eras, with 令和 last in row 5.
            Assert.Equal(6, Lines(F.meidat))
            Assert.Equal("令和", F.meidat.Rows(5).Cells(1).Value)
            For Each E In {({"6", "新元", "2030/01/01", "2050/12/31"}), ({"7", "次元", "2051/01/01", "2079/06/06"})}
                Ui.Handle(F, "ClsButton_Click")
                F.Tcode.Text = E(0)
                F.TWago.Text = E(1)
                F.TStart.Text = E(2)
                F.TEnd.Text = E(3)
                Ui.Handle(F, "AddButton_Click")
            Next
            Assert.Equal(8, Lines(F.meidat))
            ' meidat_Click gets empty arguments, so the row it loads must come from the current
            ' cell set here.
            F.meidat.CurrentCell = F.meidat.Rows(6).Cells(1)
            Ui.Handle(F, "meidat_Click")
            Assert.Equal("2030/01/01", F.TStart.Text)
            Assert.True(F.UpdButton.Enabled)
            F.TWago.Text = "光文"
            Ui.Handle(F, "UpdButton_Click")
            Assert.Equal("光文", F.meidat.Rows(6).Cells(1).Value)
            F.meidat.CurrentCell = F.meidat.Rows(7).Cells(1)
            Ui.Handle(F, "meidat_Click")
            ' DelButton removes the selected era 7 after a confirmation answered Yes.
            Ui.Handle(F, "DelButton_Click")
            Assert.Equal(7, Lines(F.meidat))
        End Using
        Dim R = Rows("SELECT * FROM 和暦マスタ WHERE 年号NO = 6").Single()
        Assert.Equal("光文", Trim(R("和暦名")))
        Assert.Equal(#2030-01-01#, CDate(R("開始西暦")))
        Assert.Equal(#2050-12-31#, CDate(R("終了西暦")))
        Assert.Equal({"追加しました。", "追加しました。", "変更しました。", "削除しますか。", "削除しました。"}, Messages)
    End Sub

    <Fact>
    Public Sub MistakesAreRefusedWithTheirMessages()
        FreshData()
        Using F As New Formm01
            F.Show()
            ' With no current year Formm01 closes itself during Show after the first expected
            ' message; Formnen does the same while no years exist at all.
            Assert.True(F.IsDisposed)
        End Using
        Using F As New Formnen
            F.Show()
            Assert.True(F.IsDisposed)
        End Using
        Using F As New Forms02
            F.Show()
            F.TrName.Text = "  "
            Ui.Handle(F, "OKButton_MouseDown", LeftDown)
        End Using
        Using F As New Formm10
            F.Show()
            ' Each case fails one check, matching the final message list in order: no year, a
            ' start year unlike the year (a bad start date too), year 1949, an end equal to the
            ' start, and an unreadable end.
            For Each C In {({"", "2024/04/01", "2025/03/31"}), ({"2024", "2023/04/01", "2025/03/31"}), ({"2024", "x", "2025/03/31"}),
                           ({"1949", "1949/04/01", "1950/03/31"}), ({"2024", "2024/04/01", "2024/04/01"}), ({"2024", "2024/04/01", "x"})}
                Ui.Handle(F, "NewButton_Click")
                F.TNendo.Text = C(0)
                F.TStnendo.Text = C(1)
                F.Tednendo.Text = C(2)
                Ui.Handle(F, "OKButton_Click")
            Next
            AddYear(F, 2024)
            F.Del_Chk.Checked = True
            Ui.Handle(F, "Del_Chk_Click")
            ' Answering No to the confirmation keeps the only year; Yes is restored right after
            ' for later dialogs.
            Answer = Function(m) DialogResult.No
            ClickRow(F, F.meidat, 0, "meidat_CellClick")
            Answer = Function(m) DialogResult.Yes
        End Using
        Assert.Single(Rows("SELECT * FROM 対象年度"))
        Using F As New Formnen
            F.Show()
            ClickRow(F, F.meidat, 0, "meidat_CellClick")
            ' A second click on the same row clears the choice, so OK reports that no year is
            ' selected and the form stays open.
            ClickRow(F, F.meidat, 0, "meidat_CellClick")
            Ui.Handle(F, "OKButton_Click")
            Assert.False(F.IsDisposed)
        End Using
        PickYear(0)
        Using F As New Formm01
            F.Show()
            Ui.Handle(F, "NewButton_Click")
            For Each C In {({"", "会費", "1", "一般"}), ({"1", "", "1", "一般"}), ({"1", "会費", "", "一般"}), ({"1", "会費", "1", ""})}
                ' Each case blanks one of 款, its name, 項 or its name, and each is refused with its
                ' own message.
                SaveItem(F, C(0), C(1), C(2), C(3), "100")
            Next
            F.Tcode.Text = ""
            Ui.Handle(F, "KanButton_Click")
        End Using
        Using F As New Forms01
            F.Show()
            ' In order: a non-numeric era number, an empty start, an empty end, an end past the
            ' maximum date the message names, and era 5 again, refused as already registered.
            For Each C In {({"x", "新元", "2030/01/01", "2050/12/31"}), ({"6", "新元", "", "2050/12/31"}),
                           ({"6", "新元", "2030/01/01", ""}), ({"6", "新元", "2030/01/01", "2080/01/01"}), ({"5", "令和", "2019/05/01", "2079/06/06"})}
                F.Tcode.Text = C(0)
                F.TWago.Text = C(1)
                F.TStart.Text = C(2)
                F.TEnd.Text = C(3)
                Ui.Handle(F, "AddButton_Click")
            Next
        End Using
        ' The refused attempts stored nothing: no name, no item, and still only the six seeded
        ' eras.
        Assert.Empty(Rows("SELECT * FROM 自治会名称"))
        Assert.Empty(Rows("SELECT * FROM 費目マスタ"))
        Assert.Equal(6, Rows("SELECT * FROM 和暦マスタ").Count)
        Assert.Equal({"対象年度を設定して下さい。",
            "対象年度用の情報がありません。" & vbLf & "[マスタ保守]の[対象年度保守]にて登録してください。",
            "自治会名を確認して下さい。",
            "年度未入力です。", "対象年度と開始年に相違。" & vbLf & "確認して下さい。", "対象年度と開始年に相違。" & vbLf & "確認して下さい。",
            "開始年月日を確認して下さい。", "開始年月日より終了年月日が同じか小さいです。" & vbLf & "確認して下さい。",
            "開始年月日より終了年月日が同じか小さいです。" & vbLf & "確認して下さい。",
            "対象年度情報 2024" & vbLf & "を削除しますか。",
            "[対象年度]未選択です。", "対象年度を [2024]年に、" & vbLf & "設定しました。",
            "費目NO未入力です。", "費目名を確認して下さい。", "説明NO未入力です。", "説明名称を確認して下さい。", "[費目NO.]を入力してください。",
            "年号NOを確認して下さい。", "開始西暦を確認して下さい。", "終了西暦を確認して下さい。",
            "終了西暦を確認して下さい。" & vbLf & "最大日付は、2079年06月06日です。", "登録済みです。"}, Messages)
    End Sub
End Class
