''' <summary>The database stand-in through the program's own functions.</summary>
Public Class DbTests
    <Fact>
    Public Sub TheEraTableIsFilledOnceAndKeptAtTheNextStart()
        FreshData()
        Dim Era As LBasType.和暦_F
        LBasClear.和暦_Clear(Era)
        Era.年号NO = 6
        Era.和暦名 = "新元号"
        Era.開始西暦 = #2100/01/01#
        Era.終了西暦 = #2120/12/31#
        Assert.Equal(0, 和暦_GINS(Era))
        Assert.Equal(0, InitApplication())
        ' The count of 7 includes the era inserted above, so the start-up step keeps the existing
        ' table rather than rebuilding it.
        Assert.Equal(7, Rows("SELECT * FROM 和暦マスタ").Count)
    End Sub

    <Fact>
    Public Sub LedgerRowsKeepTheirDatesAndAmounts()
        FreshData()
        Dim Row As LBasType.明細_F
        For I = 1 To 2
            LBasClear.明細_Clear(Row)
            Row.年度 = 2024
            Row.登録番号 = I
            Row.入出 = 0
            Row.起票日 = DateSerial(2024, 4 + I, 10)
            Row.款 = 1
            Row.項 = 1
            ' The apostrophe checks that text with a quote survives both the insert and the update
            ' SQL.
            Row.摘要 = "会費 O'Hara"
            Row.収入金額 = 1200 * I
            Assert.Equal(0, 明細_GINS(Row))
        Next
        ' The loop left Row at 登録番号 2, so only that row gets the new amount and date.
        Row.収入金額 = 5000
        Row.起票日 = #2024/07/01#
        Assert.Equal(0, 明細_GUPD(Row))

        Dim Back As LBasType.明細_F
        LBasClear.明細_Clear(Back)
        Back.年度 = 2024
        Back.登録番号 = 2
        Assert.Equal(0, 明細_Ginput(Back))
        Assert.Equal(#2024/07/01#, Back.起票日)
        Assert.Equal(5000, Back.収入金額)
        Assert.Equal("会費 O'Hara", Trim(Back.摘要))
        ' The start date is the earliest 起票日 of the year: row 1's 2024/05/10 is before row 2's
        ' 2024/07/01; once row 1 is deleted, 07/01 is the earliest.
        Assert.Equal(#2024/05/10#, 出納_開始日(Back))

        Back.SELECT_NO = 0
        Back.登録番号 = 1
        Assert.Equal(0, 明細_GDEL(Back))
        ' A result of 1 means the deleted row is no longer found.
        Assert.Equal(1, 明細_Ginput(Back))
        Assert.Equal(#2024/07/01#, 出納_開始日(Back))
    End Sub

    <Fact>
    Public Sub AnEraIsFoundByItsDateRangeBoundsIncluded()
        FreshData()
        Dim Text As String = ""
        ' Both sides of a change of era are tested: 2019/04/30 is still era 4, year 31, and
        ' 2019/05/01 is era 5, year 01, so each range includes its first and last day.
        Assert.Equal(4, 和暦_Retdb(#2019/04/30#, Text, 0))
        Assert.Equal("31/04/30", Text)
        Assert.Equal(5, 和暦_Retdb(#2019/05/01#, Text, 0))
        Assert.Equal("01/05/01", Text)
    End Sub
End Class
