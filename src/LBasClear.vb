''' <summary>
''' Resets record structures from LBasType to a blank state before reuse, and fills list boxes with
''' sample income and expense category names. Each Clear routine takes its record by reference and
''' overwrites the fields in place: mostly zero for numbers, empty for strings, a time-only base
''' value for unset dates, and today's date at midnight for the date stamps where present. The two
''' Sample routines work as a pair: 款費目Sample fills the top-level names for income (INOUT 0) or
''' expense (1), and 款項費目Sample takes one of those names and fills the sub-level list. Both select
''' the first entry whenever the list is not empty.
''' </summary>
Module LBasClear

    Public Sub 和暦_Clear(ByRef DA As LBasType.和暦_F)
        ' CDate of a time-only string gives midnight on the first day of year 1. That is the blank
        ' value for 開始西暦 and 終了西暦, and formatting and reparsing it leaves it unchanged.
        Dim DT1 As Date = CDate("00:00:00")

        DA.年号NO = 0
        DA.和暦名 = ""
        DA.和暦日付 = ""
        DA.開始西暦 = CDate(Format$(DT1, "yyyy/MM/dd"))
        DA.終了西暦 = CDate(Format$(DT1, "yyyy/MM/dd"))
        DA.西暦 = 0
        DA.予備 = ""
        ' Formatting Now as yyyy/MM/dd and parsing it back drops the clock time. A clear run at
        ' 14:35 therefore stores today at 00:00, and every date stamp in this module uses the same
        ' pattern.
        DA.最終更新日付 = CDate(Format$(Now, "yyyy/MM/dd"))
        DA.初回データ登録日 = CDate(Format$(Now, "yyyy/MM/dd"))
        DA.ER_String = ""
        ' O_YMD depends on FormSrv.OGATA_SV only here and in 行数_Clear and 名称_Clear. The other
        ' record types that have O_YMD always get "#".
        If FormSrv.OGATA_SV = 0 Then
            DA.O_YMD = "#"
        Else
            DA.O_YMD = "'"
        End If
    End Sub
    Public Sub 行数_Clear(ByRef DA As LBasType.行数_F)

        ' 登録番号 starts at 1 here and in 名称_Clear, while the other records start it at 0.
        DA.登録番号 = 1
        ' 行数 is a string field, so zero is stored as the text "0". 明細_Clear does the same.
        DA.行数 = CStr(0)
        DA.更新担当者 = 0
        DA.最終更新日付 = CDate(Format$(Now, "yyyy/MM/dd"))
        DA.初回データ登録日 = CDate(Format$(Now, "yyyy/MM/dd"))
        DA.ER_String = ""
        If FormSrv.OGATA_SV = 0 Then
            DA.O_YMD = "#"
        Else
            DA.O_YMD = "'"
        End If
    End Sub

    Public Sub 名称_Clear(ByRef DA As LBasType.名称_F)

        DA.登録番号 = 1
        DA.自治会名 = ""
        DA.更新担当者 = 0
        DA.最終更新日付 = CDate(Format$(Now, "yyyy/MM/dd"))
        DA.初回データ登録日 = CDate(Format$(Now, "yyyy/MM/dd"))
        DA.ER_String = ""
        If FormSrv.OGATA_SV = 0 Then
            DA.O_YMD = "#"
        Else
            DA.O_YMD = "'"
        End If
    End Sub

    ''' <summary>
    ''' DBBackUP_F only gets empty strings and a zero number; it has no date stamps or O_YMD to
    ''' reset.
    ''' </summary>
    Public Sub DBBackUP_Clear(ByRef DA As LBasType.DBBackUP_F)

        DA.登録番号 = 0
        DA.元フォルダ = ""
        DA.MHDB = ""
        DA.先フォルダ = ""
        DA.ER_String = ""

    End Sub

    ''' <summary>
    ''' Clears the first block of fields and also the second block starting at 印刷登録番号. A reused
    ''' record therefore keeps none of the amounts or text strings from an earlier use.
    ''' </summary>
    Public Sub 費目_Clear(ByRef DA As LBasType.費目_F)

        DA.年度 = 0
        DA.入出 = 0
        DA.款 = 0
        DA.項 = 0
        DA.款費目名 = ""
        DA.項費目名 = ""
        DA.予算額 = 0
        DA.決算額 = 0
        DA.出力 = 0
        DA.前年繰越費目 = 0
        DA.更新担当者 = 0

        DA.最終更新日付 = CDate(Format$(Now, "yyyy/MM/dd"))
        DA.初回データ登録日 = CDate(Format$(Now, "yyyy/MM/dd"))
        DA.ER_String = ""
        DA.Select_no = 0
        DA.O_YMD = "#"
        DA.H_LEVEL = 0

        DA.印刷登録番号 = 0
        DA.行番号 = 0
        DA.款名称 = ""
        DA.項名称 = ""
        DA.款予算額 = 0
        DA.款決算額 = 0
        DA.款予算増減 = 0
        DA.款前年予算額 = 0
        DA.款決算増減 = 0
        DA.出力名 = ""
        DA.説明 = ""
        DA.自治会名 = ""
        DA.繰越文字列A = ""
        DA.繰越文字列B = ""
        DA.繰越文字列C = ""
        DA.繰越文字列D = ""
        DA.繰越文字列E = ""
        DA.費目収入金額 = 0
        DA.費目支出金額 = 0
        DA.費目前年繰越額 = 0
        DA.費目翌年繰越額 = 0

    End Sub

    Public Sub 繰越_Clear(ByRef DA As LBasType.繰越_F)

        DA.年度 = 0
        DA.前年繰越額 = 0
        DA.収入額 = 0
        DA.支出額 = 0
        DA.翌年繰越額 = 0
        DA.更新担当者 = 0
        DA.最終更新日付 = CDate(Format$(Now, "yyyy/MM/dd"))
        DA.初回データ登録日 = CDate(Format$(Now, "yyyy/MM/dd"))
        DA.ER_String = ""
        DA.Select_no = 0
        DA.O_YMD = "#"

    End Sub

    Public Sub 明細_Clear(ByRef DA As LBasType.明細_F)
        Dim DT1 As Date = CDate("00:00:00")

        DA.年度 = 0
        DA.入出 = 0
        DA.登録番号 = 0
        ' 起票日 and 確定日 get the year-1 midnight value rather than today, unlike the two date stamps
        ' set below.
        DA.起票日 = DT1
        DA.確定日 = DT1
        DA.款 = 0
        DA.項 = 0
        DA.摘要 = ""
        DA.収入金額 = 0
        DA.支出金額 = 0
        DA.差引残額 = 0
        DA.更新担当者 = 0
        DA.最終更新日付 = CDate(Format$(Now, "yyyy/MM/dd"))
        DA.初回データ登録日 = CDate(Format$(Now, "yyyy/MM/dd"))
        DA.ER_String = ""
        DA.SELECT_NO = 0
        DA.O_YMD = "#"
        DA.入出名 = ""
        DA.自治会名 = ""
        DA.年 = ""
        DA.月 = ""
        DA.日 = ""
        DA.款費目名 = ""
        DA.項費目名 = ""
        DA.出納金額 = 0
        DA.繰越金額 = 0
        DA.印刷登録番号 = 0
        DA.Exc_FLG = 0
        DA.Sort_FLG = 0
        DA.頁NO = 0
        DA.行数 = CStr(0)

    End Sub


    Public Sub 担当_Clear(ByRef DA As LBasType.担当_F)
        Dim DT1 As Date = CDate("00:00:00")

        DA.年度 = 0
        DA.担当NO = 0
        DA.カナ名 = ""
        DA.担当者名 = ""
        DA.郵便番号 = ""
        DA.住所1 = ""
        DA.住所2 = ""
        DA.住所3 = ""
        DA.自宅電話 = ""
        DA.携帯電話 = ""
        DA.更新担当者 = 0
        DA.最終更新日付 = CDate(Format$(Now, "yyyy/MM/dd"))
        DA.初回データ登録日 = CDate(Format$(Now, "yyyy/MM/dd"))
        DA.SELECT_NO = 0
        DA.ER_String = ""
        DA.O_YMD = "#"

    End Sub

    Public Sub 年度日付_Clear(ByRef DA As LBasType.年度日付_F)
        Dim DT1 As Date = CDate("00:00:00")

        DA.年度 = 0
        DA.年月日 = DT1
        DA.更新担当者 = 0
        DA.最終更新日付 = CDate(Format$(Now, "yyyy/MM/dd"))
        DA.初回データ登録日 = CDate(Format$(Now, "yyyy/MM/dd"))
        DA.SELECT_NO = 0
        DA.ER_String = ""
        DA.O_YMD = "#"
    End Sub
    Public Sub 年度_Clear(ByRef DA As LBasType.年度_F)
        Dim DT1 As Date = CDate("00:00:00")

        DA.年度 = 0
        ' Both ends of the period get the same base value, so a cleared record has equal start and
        ' end dates.
        DA.開始年月日 = DT1
        DA.終了年月日 = DT1
        DA.NOW_FLG = 0
        DA.更新担当者 = 0
        DA.最終更新日付 = CDate(Format$(Now, "yyyy/MM/dd"))
        DA.初回データ登録日 = CDate(Format$(Now, "yyyy/MM/dd"))
        DA.SELECT_NO = 0
        DA.ER_String = ""
        DA.O_YMD = "#"
    End Sub
    ''' <summary>
    ''' Refills DA with fixed names. INOUT 0 adds five income names and 1 adds eleven expense names.
    ''' Any other value leaves the list empty with nothing selected, because the selection step
    ''' below is skipped.
    ''' </summary>
    Public Sub 款費目Sample(ByRef DA As ListBox, ByVal INOUT As Integer)

        With DA
            .Items.Clear()
            Select Case INOUT
                Case 0
                    '   収入
                    .Items.Add("自治会費")
                    .Items.Add("補助金")
                    .Items.Add("委託費")
                    .Items.Add("雑収入")
                    .Items.Add("繰越金")
                Case 1
                    .Items.Add("会合費")
                    .Items.Add("光熱費")
                    .Items.Add("上下水道")
                    .Items.Add("保険料")
                    .Items.Add("消耗品費")
                    .Items.Add("衛生費")
                    .Items.Add("公民館助成費")
                    .Items.Add("役員手当")
                    .Items.Add("消防費")
                    .Items.Add("拠出金")
                    .Items.Add("予備費")

            End Select
            If .Items.Count > 0 Then
                ' After Items.Clear the index is already -1. Setting -1 and then 0 makes the move
                ' to the first item a real change, so SelectedIndexChanged handlers run for it.
                .SelectedIndex = -1
                .SelectedIndex = 0
            End If
        End With

    End Sub

    ''' <summary>
    ''' KanStr is matched exactly against the names 款費目Sample produces for the same INOUT. An
    ''' unmatched name or any other INOUT leaves DA empty with no selection. For example, INOUT 0
    ''' with "補助金" gives four entries, with the first one selected.
    ''' </summary>
    Public Sub 款項費目Sample(ByVal KanStr As String, ByRef DA As ListBox, ByVal INOUT As Integer)

        With DA
            .Items.Clear()
            Select Case INOUT
                Case 0
                    '   収入
                    Select Case KanStr
                        Case "自治会費"
                            .Items.Add("自治会費")
                        Case "補助金"
                            .Items.Add("自治会活動補助金")
                            .Items.Add("自治会運営補助金")
                            .Items.Add("敬老会補助金")
                            .Items.Add("防犯灯補助金")
                        Case "委託費"
                            .Items.Add("環境整備補助金")
                            .Items.Add("町内水門管理受託費")
                        Case "雑収入"
                            .Items.Add("預金利息ほか")
                        Case "繰越金"
                            .Items.Add("繰越金")
                    End Select
                Case 1 '   支出
                    Select Case KanStr
                        Case "会合費"
                            .Items.Add("新年会")
                            .Items.Add("役員会合費")
                            .Items.Add("夏祭り")
                            .Items.Add("秋祭り")
                        Case "光熱費"
                            .Items.Add("電気料")
                            .Items.Add("ガス代")
                        Case "上下水道"
                            .Items.Add("上下水道")
                        Case "保険料"
                            .Items.Add("自治会活動保険")
                            .Items.Add("火災保険")
                        Case "消耗品費"
                            .Items.Add("消耗品費")
                        Case "衛生費"
                            .Items.Add("美化作業費")
                        Case "公民館助成費"
                            .Items.Add("各種スポーツ大会助成費")
                            .Items.Add("子供クラブ助成費")
                            .Items.Add("体協会費")
                        Case "役員手当"
                            .Items.Add("自治会長")
                            .Items.Add("副会長")
                        Case "消防費"
                            .Items.Add("夏季訓練")
                            .Items.Add("出初式")
                        Case "拠出金"
                            .Items.Add("自治会長会負担金")
                            .Items.Add("緑の募金")
                            .Items.Add("青少年町民会費")
                            .Items.Add("社協会費")
                            .Items.Add("交通安全協会費")
                            .Items.Add("防犯協会")
                            .Items.Add("赤い羽根募金")
                            .Items.Add("歳末助け合い募金")
                            .Items.Add("日本赤十字")
                        ' "雑費" is not among the expense names that 款費目Sample adds, so this case is
                        ' reached only when KanStr comes from elsewhere.
                        Case "雑費"
                            .Items.Add("敬老会")
                        Case "予備費"
                            .Items.Add("予備費")
                    End Select
            End Select
            ' Uses the same -1 then 0 step as 款費目Sample, so a dependent handler sees the first
            ' sub-item selected.
            If .Items.Count > 0 Then
                .SelectedIndex = -1
                .SelectedIndex = 0
            End If
        End With

    End Sub

End Module
