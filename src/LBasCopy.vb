''' <summary>
''' Each method loads the current row of an OleDbDataReader into one LBasType structure that the
''' caller passes ByRef. It first resets the structure through the matching LBasClear routine, then
''' copies each named column only when it is not DBNull, so a null column leaves its cleared value
''' in place. The caller must have positioned the reader on a row, and the reader must expose every
''' column name the method reads. In most methods 最終更新日付 is not taken from the row but is set from
''' the current clock as formatted text. How and whether that stamp is written differs between the
''' methods.
''' </summary>
Module LBasCopy
    Public Sub 年度_Copy(ByRef DA As LBasType.年度_F, ByVal hT As OleDb.OleDbDataReader)
        Dim sDate As Date = CDate("00:00:00")
        ' Clearing comes before any copy so that members whose columns are DBNull hold reset
        ' values rather than whatever the caller's variable held before. Because DA is ByRef, the
        ' caller's own variable is filled in place.
        Call LBasClear.年度_Clear(DA)
        ' Reading hT by column name needs a row to be current, which means Read has returned True.
        ' A name the reader does not return raises an exception, and the structure is then left
        ' partly filled.
        If IsDBNull(hT("年度")) = False Then ' 年度
            ' The Object from the reader is converted implicitly to the member's type, so a column
            ' whose value cannot convert throws InvalidCastException at this assignment.
            DA.年度 = hT("年度")
        End If
        If IsDBNull(hT("開始年月日")) = False Then ' 開始年月日
            DA.開始年月日 = hT("開始年月日")
        End If
        If IsDBNull(hT("終了年月日")) = False Then
            DA.終了年月日 = hT("終了年月日")
        End If
        If IsDBNull(hT("NOW_FLG")) = False Then
            DA.NOW_FLG = hT("NOW_FLG")
        End If

        If IsDBNull(hT("更新担当者")) = False Then '    更新担当者
            DA.更新担当者 = hT("更新担当者")
        End If
        ' The row's own 最終更新日付 is ignored. The member gets today's local date as a yyyy/MM/dd
        ' string with no time part, so it records when the copy ran and not when the row was last
        ' saved.
        DA.最終更新日付 = Format(Now, "yyyy/MM/dd")       '    最終更新日付()
        If IsDBNull(hT("初回データ登録日")) = False Then '    初回データ登録日
            DA.初回データ登録日 = hT("初回データ登録日")
        End If
    End Sub
    Public Sub 年度日付_Copy(ByRef DA As LBasType.年度日付_F, ByVal hT As OleDb.OleDbDataReader)
        Dim sDate As Date = CDate("00:00:00")
        Call LBasClear.年度日付_Clear(DA)
        If IsDBNull(hT("年度")) = False Then ' 年度
            DA.年度 = hT("年度")
        End If
        If IsDBNull(hT("年月日")) = False Then ' 年月日
            DA.年月日 = hT("年月日")
        End If
        If IsDBNull(hT("更新担当者")) = False Then '    更新担当者
            DA.更新担当者 = hT("更新担当者")
        End If
        DA.最終更新日付 = Format(Now, "yyyy/MM/dd")       '    最終更新日付()
        If IsDBNull(hT("初回データ登録日")) = False Then '    初回データ登録日
            DA.初回データ登録日 = hT("初回データ登録日")
        End If
    End Sub
    ''' <summary>
    ''' 行数_Copy reads 登録番号 rather than 年度, so the reader needs no 年度 column for this structure.
    ''' </summary>
    Public Sub 行数_Copy(ByRef DA As LBasType.行数_F, ByVal hT As OleDb.OleDbDataReader)
        Call LBasClear.行数_Clear(DA)
        If IsDBNull(hT("登録番号")) = False Then '    登録番号
            DA.登録番号 = hT("登録番号")
        End If
        If IsDBNull(hT("行数")) = False Then '    行数
            DA.行数 = hT("行数")
        End If
        If IsDBNull(hT("更新担当者")) = False Then '    更新担当者
            DA.更新担当者 = hT("更新担当者")
        End If
        DA.最終更新日付 = Format(Now, "yyyy/MM/dd")       '    最終更新日付()
        If IsDBNull(hT("初回データ登録日")) = False Then '    初回データ登録日
            DA.初回データ登録日 = hT("初回データ登録日")
        End If
    End Sub
    Public Sub 名称_Copy(ByRef DA As LBasType.名称_F, ByVal hT As OleDb.OleDbDataReader)
        Call LBasClear.名称_Clear(DA)
        If IsDBNull(hT("登録番号")) = False Then '    登録番号
            DA.登録番号 = hT("登録番号")
        End If
        If IsDBNull(hT("自治会名")) = False Then '    自治会名
            DA.自治会名 = hT("自治会名")
        End If
        If IsDBNull(hT("更新担当者")) = False Then '    更新担当者
            DA.更新担当者 = hT("更新担当者")
        End If
        DA.最終更新日付 = Format(Now, "yyyy/MM/dd")       '    最終更新日付()
        If IsDBNull(hT("初回データ登録日")) = False Then '    初回データ登録日
            DA.初回データ登録日 = hT("初回データ登録日")
        End If
    End Sub
    ''' <summary>
    ''' 予算_Copy fills the 款-level members of 費目_F. The row's 予算額, 前年予算額 and 増減 columns land in
    ''' members with the 款 prefix.
    ''' </summary>
    Public Sub 予算_Copy(ByRef DA As LBasType.費目_F, ByVal hT As OleDb.OleDbDataReader)
        Call LBasClear.費目_Clear(DA)
        If IsDBNull(hT("年度")) = False Then ' 年度
            DA.年度 = hT("年度")
        End If
        If IsDBNull(hT("行番号")) = False Then ' 行番号
            DA.行番号 = hT("行番号")
        End If
        If IsDBNull(hT("入出")) = False Then ' 入出
            DA.入出 = hT("入出")
        End If
        If IsDBNull(hT("款")) = False Then ' 款
            DA.款 = hT("款")
        End If
        If IsDBNull(hT("款費目名")) = False Then ' 款費目名
            DA.款費目名 = hT("款費目名")
        End If
        If IsDBNull(hT("予算額")) = False Then ' 予算額
            DA.款予算額 = hT("予算額")
        End If
        If IsDBNull(hT("前年予算額")) = False Then ' 前年予算額
            DA.款前年予算額 = hT("前年予算額")
        End If

        ' The same 増減 column goes into 款予算増減 here but into 款決算増減 in 決算_Copy. Which member receives
        ' it depends only on which method is called.
        If IsDBNull(hT("増減")) = False Then '    増減
            DA.款予算増減 = hT("増減")
        End If
        If IsDBNull(hT("説明")) = False Then ' 説明
            DA.説明 = hT("説明")
        End If
        If IsDBNull(hT("更新担当者")) = False Then '    更新担当者
            DA.更新担当者 = hT("更新担当者")
        End If
        DA.最終更新日付 = Format(Now, "yyyy/MM/dd")       '    最終更新日付()
        If IsDBNull(hT("初回データ登録日")) = False Then
            DA.初回データ登録日 = hT("初回データ登録日")
        End If
    End Sub
    ''' <summary>
    ''' 決算_Copy shares 費目_F and 費目_Clear with 予算_Copy and 費目_Copy. Any member this method does not
    ''' copy, such as 款前年予算額 or 項, stays at its cleared value.
    ''' </summary>
    Public Sub 決算_Copy(ByRef DA As LBasType.費目_F, ByVal hT As OleDb.OleDbDataReader)
        Call LBasClear.費目_Clear(DA)
        If IsDBNull(hT("年度")) = False Then ' 年度
            DA.年度 = hT("年度")
        End If
        If IsDBNull(hT("行番号")) = False Then ' 行番号
            DA.行番号 = hT("行番号")
        End If
        If IsDBNull(hT("入出")) = False Then ' 入出
            DA.入出 = hT("入出")
        End If
        If IsDBNull(hT("款")) = False Then ' 款
            DA.款 = hT("款")
        End If
        If IsDBNull(hT("款費目名")) = False Then ' 款費目名
            DA.款費目名 = hT("款費目名")
        End If
        If IsDBNull(hT("予算額")) = False Then ' 予算額
            DA.款予算額 = hT("予算額")
        End If
        If IsDBNull(hT("決算額")) = False Then ' 決算額
            DA.款決算額 = hT("決算額")
        End If
        If IsDBNull(hT("増減")) = False Then '    増減
            DA.款決算増減 = hT("増減")
        End If
        If IsDBNull(hT("説明")) = False Then ' 説明
            DA.説明 = hT("説明")
        End If
        If IsDBNull(hT("更新担当者")) = False Then '    更新担当者
            DA.更新担当者 = hT("更新担当者")
        End If
        DA.最終更新日付 = Format(Now, "yyyy/MM/dd")       '    最終更新日付()
        If IsDBNull(hT("初回データ登録日")) = False Then
            DA.初回データ登録日 = hT("初回データ登録日")
        End If
    End Sub
    ''' <summary>
    ''' 費目_Copy copies the 項 level as well. It writes the plain 予算額 and 決算額 members, so the
    ''' 款-prefixed amount members stay at their cleared values.
    ''' </summary>
    Public Sub 費目_Copy(ByRef DA As LBasType.費目_F, ByVal hT As OleDb.OleDbDataReader)
        Call LBasClear.費目_Clear(DA)
        If IsDBNull(hT("年度")) = False Then ' 年度
            DA.年度 = hT("年度")
        End If
        If IsDBNull(hT("入出")) = False Then ' 入出
            DA.入出 = hT("入出")
        End If
        If IsDBNull(hT("款")) = False Then ' 款
            DA.款 = hT("款")
        End If
        If IsDBNull(hT("項")) = False Then ' 項
            DA.項 = hT("項")
        End If
        If IsDBNull(hT("款費目名")) = False Then ' 款費目名
            DA.款費目名 = hT("款費目名")
        End If
        If IsDBNull(hT("項費目名")) = False Then ' 項費目名
            DA.項費目名 = hT("項費目名")
        End If
        If IsDBNull(hT("予算額")) = False Then ' 予算額
            DA.予算額 = hT("予算額")
        End If
        If IsDBNull(hT("決算額")) = False Then ' 決算額
            DA.決算額 = hT("決算額")
        End If
        If IsDBNull(hT("出力")) = False Then ' 0:不可 1:許可
            DA.出力 = hT("出力")
        End If
        If IsDBNull(hT("前年繰越費目")) = False Then ' 0:不可 1:許可
            DA.前年繰越費目 = hT("前年繰越費目")
        End If
        If IsDBNull(hT("更新担当者")) = False Then '    更新担当者
            DA.更新担当者 = hT("更新担当者")
        End If
        DA.最終更新日付 = Format(Now, "yyyy/MM/dd")       '    最終更新日付()
        If IsDBNull(hT("初回データ登録日")) = False Then '    初回データ登録日
            DA.初回データ登録日 = hT("初回データ登録日")
        End If
    End Sub
    ''' <summary>
    ''' The four amounts are copied exactly as stored, and 翌年繰越額 is not recomputed from the other
    ''' three. A row whose totals disagree is carried over unchanged.
    ''' </summary>
    Public Sub 繰越_Copy(ByRef DA As LBasType.繰越_F, ByVal hT As OleDb.OleDbDataReader)
        Call LBasClear.繰越_Clear(DA)
        If IsDBNull(hT("年度")) = False Then ' 年度
            DA.年度 = hT("年度")
        End If
        If IsDBNull(hT("前年繰越額")) = False Then ' 前年繰越額
            DA.前年繰越額 = hT("前年繰越額")
        End If
        If IsDBNull(hT("収入額")) = False Then ' 収入額
            DA.収入額 = hT("収入額")
        End If
        If IsDBNull(hT("支出額")) = False Then ' 支出額
            DA.支出額 = hT("支出額")
        End If
        If IsDBNull(hT("翌年繰越額")) = False Then ' 翌年繰越額
            DA.翌年繰越額 = hT("翌年繰越額")
        End If
        If IsDBNull(hT("更新担当者")) = False Then '    更新担当者
            DA.更新担当者 = hT("更新担当者")
        End If
        DA.最終更新日付 = Format(Now, "yyyy/MM/dd")       '    最終更新日付()
        If IsDBNull(hT("初回データ登録日")) = False Then '    初回データ登録日
            DA.初回データ登録日 = hT("初回データ登録日")
        End If
    End Sub
    ''' <summary>
    ''' 明細_Copy is the only method here that turns row dates into text. It is also the only one
    ''' whose update stamp depends on the row.
    ''' </summary>
    Public Sub 明細_Copy(ByRef DA As LBasType.明細_F, ByVal hT As OleDb.OleDbDataReader)
        Call LBasClear.明細_Clear(DA)
        If IsDBNull(hT("年度")) = False Then ' 年度
            DA.年度 = hT("年度")
        End If
        If IsDBNull(hT("入出")) = False Then
            DA.入出 = hT("入出")
        End If
        If IsDBNull(hT("登録番号")) = False Then
            DA.登録番号 = hT("登録番号")
        End If
        If IsDBNull(hT("起票日")) = False Then ' 起票日
            ' Formatting with yyyy/MM/dd stores the date as text and drops any time of day the
            ' column holds.
            DA.起票日 = Format(hT("起票日"), "yyyy/MM/dd")
        End If
        If IsDBNull(hT("確定日")) = False Then ' 確定日
            DA.確定日 = Format(hT("確定日"), "yyyy/MM/dd")
        End If
        If IsDBNull(hT("款")) = False Then
            DA.款 = hT("款")
        End If
        If IsDBNull(hT("項")) = False Then
            DA.項 = hT("項")
        End If
        If IsDBNull(hT("摘要")) = False Then
            DA.摘要 = hT("摘要")
        End If
        If IsDBNull(hT("収入金額")) = False Then
            DA.収入金額 = hT("収入金額")
        End If
        If IsDBNull(hT("支出金額")) = False Then
            DA.支出金額 = hT("支出金額")
        End If
        If IsDBNull(hT("差引残額")) = False Then
            DA.差引残額 = hT("差引残額")
        End If
        If IsDBNull(hT("更新担当者")) = False Then '    更新担当者
            DA.更新担当者 = hT("更新担当者")
        End If
        ' The row's value is only tested for DBNull and never copied. When it is non-null the
        ' member gets the current time to the second. When it is DBNull the member keeps the value
        ' set by 明細_Clear.
        If IsDBNull(hT("最終更新日付")) = False Then '    最終更新日付
            DA.最終更新日付 = Format(Now, "yyyy/MM/dd HH:mm:ss")
        End If
        If IsDBNull(hT("初回データ登録日")) = False Then '    初回データ登録日
            DA.初回データ登録日 = hT("初回データ登録日")
        End If

    End Sub
    ''' <summary>
    ''' All text columns except 更新担当者 pass through Gomi_Nuki before they are stored. 年度, 担当NO, 更新担当者
    ''' and 初回データ登録日 are copied unchanged.
    ''' </summary>
    Public Sub 担当_Copy(ByRef DA As LBasType.担当_F, ByVal hT As OleDb.OleDbDataReader)
        Call LBasClear.担当_Clear(DA)
        If IsDBNull(hT("年度")) = False Then ' 年度
            DA.年度 = hT("年度")
        End If
        If IsDBNull(hT("担当NO")) = False Then
            DA.担当NO = hT("担当NO")
        End If
        If IsDBNull(hT("カナ名")) = False Then
            DA.カナ名 = Gomi_Nuki(hT("カナ名"))
        End If
        If IsDBNull(hT("担当者名")) = False Then
            DA.担当者名 = Gomi_Nuki(hT("担当者名"))
        End If
        If IsDBNull(hT("郵便番号")) = False Then
            DA.郵便番号 = Gomi_Nuki(hT("郵便番号"))
        End If
        If IsDBNull(hT("住所1")) = False Then
            DA.住所1 = Gomi_Nuki(hT("住所1"))
        End If
        If IsDBNull(hT("住所2")) = False Then
            DA.住所2 = Gomi_Nuki(hT("住所2"))
        End If
        If IsDBNull(hT("住所3")) = False Then
            DA.住所3 = Gomi_Nuki(hT("住所3"))
        End If
        If IsDBNull(hT("自宅電話")) = False Then
            DA.自宅電話 = Gomi_Nuki(hT("自宅電話"))
        End If
        If IsDBNull(hT("携帯電話")) = False Then
            DA.携帯電話 = Gomi_Nuki(hT("携帯電話"))
        End If
        If IsDBNull(hT("更新担当者")) = False Then '    更新担当者
            DA.更新担当者 = hT("更新担当者")
        End If
        ' The stamp here is unconditional and includes hours, minutes and seconds, unlike the
        ' date-only stamp in the 年度 through 繰越 methods.
        DA.最終更新日付 = Format(Now, "yyyy/MM/dd HH:mm:ss")
        If IsDBNull(hT("初回データ登録日")) = False Then '    初回データ登録日()
            DA.初回データ登録日 = hT("初回データ登録日")
        End If
    End Sub
    ''' <summary>
    ''' 和暦_Copy reads no 更新担当者 column, so that member, if the structure has one, keeps its cleared
    ''' value. The reader may also lack that column.
    ''' </summary>
    Public Sub 和暦_Copy(ByRef DA As LBasType.和暦_F, ByVal hT As OleDb.OleDbDataReader)
        Call LBasClear.和暦_Clear(DA)
        If IsDBNull(hT("年号NO")) = False Then ' 年号NO
            DA.年号NO = hT("年号NO")
        End If
        If IsDBNull(hT("和暦名")) = False Then ' 和暦名
            DA.和暦名 = hT("和暦名")
        End If
        If IsDBNull(hT("開始西暦")) = False Then ' 開始西暦
            DA.開始西暦 = hT("開始西暦")
        End If
        If IsDBNull(hT("終了西暦")) = False Then ' 終了西暦
            DA.終了西暦 = hT("終了西暦")
        End If
        If IsDBNull(hT("西暦")) = False Then ' 西暦
            DA.西暦 = hT("西暦")
        End If
        If IsDBNull(hT("予備")) = False Then ' 予備
            DA.予備 = hT("予備")
        End If
        ' The stamp is set without checking the row, so a reader with no 最終更新日付 column still works
        ' here.
        DA.最終更新日付 = Format(Now, "yyyy/MM/dd HH:mm:ss")
        If IsDBNull(hT("初回データ登録日")) = False Then '    初回データ登録日()
            DA.初回データ登録日 = hT("初回データ登録日")
        End If
    End Sub
    ''' <summary>
    ''' DBBackUP_Copy copies only four columns and writes no update stamp. Every other member of
    ''' DBBackUP_F stays as DBBackUP_Clear left it, and the reader needs only these four columns.
    ''' </summary>
    Public Sub DBBackUP_Copy(ByRef DA As LBasType.DBBackUP_F, ByVal hT As OleDb.OleDbDataReader)
        Call LBasClear.DBBackUP_Clear(DA)
        If IsDBNull(hT("登録番号")) = False Then ' 登録番号
            DA.登録番号 = hT("登録番号")
        End If
        If IsDBNull(hT("元フォルダ")) = False Then ' 元フォルダ
            DA.元フォルダ = hT("元フォルダ")
        End If
        If IsDBNull(hT("MHDB")) = False Then ' MHDB
            DA.MHDB = hT("MHDB")
        End If
        If IsDBNull(hT("先フォルダ")) = False Then ' 先フォルダ
            DA.先フォルダ = hT("先フォルダ")
        End If
    End Sub
End Module
