''' <summary>
''' Declares the record layouts passed around the program, plus one global year record. Many
''' structures carry the columns of a table built in LBASDBDAO00, some with extra working fields
''' that have no table column. Others gather fields under regions such as 出納帳印刷 and キー入力. All are
''' value types, so assigning one copies every field. G年度_S, the only module-level field, is public
''' and shared by every module.
''' </summary>
Module LBasType

#Region "自治会情報"

    ''' <summary>
    ''' Carries the first two columns of 自治会名称. 登録番号 is Integer here but SmallInt in the table, so
    ''' values outside -32768 to 32767 cannot be written back.
    ''' </summary>
    Structure 自治会名_F
        Dim 登録番号 As Integer
        Dim 自治会名 As String
    End Structure

    ''' <summary>
    ''' Carries the first two columns of 頁行数, with the same SmallInt limit on both fields.
    ''' </summary>
    Structure 頁行数_F
        Dim 登録番号 As Integer
        Dim 行数 As Integer
    End Structure

#End Region


#Region "出納帳表示"

    ''' <summary>
    ''' Carries the 出納明細 columns, with its dates held as String. 諸記録, 和暦年月日 and 西暦年月日 have no column
    ''' in that table.
    ''' </summary>
    Structure 出納明細_F
        Dim 年度 As Integer
        Dim 入出 As Integer
        Dim 登録番号 As Integer
        Dim 起票日 As String
        Dim 確定日 As String
        Dim 諸記録 As String
        Dim 和暦年月日 As String
        Dim 西暦年月日 As String
        Dim 款 As Integer
        Dim 項 As Integer
        Dim 摘要 As String
        Dim 収入金額 As Integer
        Dim 支出金額 As Integer
        Dim 差引残額 As Integer
        Dim 更新担当者 As Integer
        Dim 最終更新日付 As String
        Dim 初回データ登録日 As String
    End Structure

#End Region

#Region "出納帳入力"

    ''' <summary>
    ''' Has the same fields as 出納明細_F, plus 款項名.
    ''' </summary>
    Structure 出納明細款項_F
        Dim 年度 As Integer
        Dim 入出 As Integer
        Dim 登録番号 As Integer
        Dim 起票日 As String
        Dim 確定日 As String
        Dim 諸記録 As String
        Dim 和暦年月日 As String
        Dim 西暦年月日 As String
        Dim 款 As Integer
        Dim 項 As Integer
        Dim 摘要 As String
        Dim 収入金額 As Integer
        Dim 支出金額 As Integer
        Dim 差引残額 As Integer
        Dim 更新担当者 As Integer
        Dim 最終更新日付 As String
        Dim 初回データ登録日 As String

        Dim 款項名 As String
    End Structure

#End Region


#Region "自治会テーブルフィールド定義"

    ''' <summary>
    ''' Describes one field with a name, a Short type code and a size.
    ''' </summary>
    Structure 自治会テーブルフィールド定義_F
        Dim FieldName As String
        Dim FieldType As Short
        Dim FieldSize As Integer
    End Structure

#End Region

#Region "出納帳印刷"

    ''' <summary>
    ''' 口座名, 支払人, 受取人 and 訂正 have no column in the 出納明細 table. 款項 is a single String, not two
    ''' numbers.
    ''' </summary>
    Structure 自治会出納帳_F
        Dim 年度 As Integer
        Dim 入出 As Integer
        Dim 登録番号 As Integer
        Dim 起票日 As String
        Dim 確定日 As String
        Dim 諸記録 As String
        Dim 口座名 As String
        Dim 支払人 As String
        Dim 受取人 As String
        Dim 摘要 As String
        Dim 収入金額 As Integer
        Dim 支出金額 As Integer
        Dim 差引残額 As Integer
        Dim 訂正 As String

        Dim 款項 As String
    End Structure

    Structure 自治会出納帳印刷_F
        Dim 年度 As Integer
        Dim 和暦年月日 As String
        Dim 登録番号 As Integer
        Dim 起票日 As String
        Dim 確定日 As String
        Dim 自治会名 As String
        Dim 摘要 As String
        Dim 収入金額 As Integer
        Dim 支出金額 As Integer
        Dim 差引残額 As Integer
        Dim 諸記録 As String
        Dim 款項 As String
    End Structure

#End Region

#Region "年度"

    ''' <summary>
    ''' Carries the 対象年度 columns, with real Date bounds. SELECT_NO, ER_String and O_YMD have no
    ''' column in that table.
    ''' </summary>
    Structure 年度_F
        Dim 年度 As Integer
        Dim 開始年月日 As Date
        Dim 終了年月日 As Date
        Dim NOW_FLG As Integer
        ''' <summary>
        ''' In a multi-name Dim, every name takes the trailing type. 更新担当者 and SELECT_NO are both
        ''' Integer, and all four names on the next line are String.
        ''' </summary>
        Dim 更新担当者, SELECT_NO As Integer
        Dim 最終更新日付, 初回データ登録日, ER_String, O_YMD As String
    End Structure

#End Region

#Region "Union"

    ''' <summary>
    ''' Holds two table names with one EOF flag for each, beside key, amount and 加算 fields.
    ''' </summary>
    Structure Union_F

        Dim 登録番号 As Integer
        Dim 款 As Integer
        Dim 項 As Integer
        Dim 収入金額 As Integer
        Dim 支出金額 As Integer
        Dim Id As Short

        Dim テーブル1名 As String
        Dim テーブル2名 As String

        Dim 対象年度 As Integer

        Dim 起票日_判定値 As String
        Dim 収入金額_加算 As Integer
        Dim 支出金額_加算 As Integer

        Dim Tbl1_EOF As Boolean
        Dim Tbl2_EOF As Boolean
    End Structure

#End Region


#Region "繰越情報"

    ''' <summary>
    ''' Carries the four amount columns of 繰越情報, without the update columns.
    ''' </summary>
    Structure 繰越情報_F
        Dim 年度 As Integer
        Dim 前年繰越額 As Integer
        Dim 収入額 As Integer
        Dim 支出額 As Integer
        Dim 翌年繰越額 As Integer
    End Structure

#End Region

#Region "和暦"
    ''' <summary>
    ''' Carries the 和暦マスタ columns plus fields with no column there. 和暦_chk fills only 和暦名.
    ''' </summary>
    Structure 和暦_F
        Dim カレンダーNO As Integer
        Dim 和暦NO As Integer
        Dim 年号NO As Integer
        Dim 和暦名 As String
        Dim 開始西暦 As Date
        Dim 終了西暦 As Date
        Dim 西暦 As Integer
        Dim 予備 As String
        Dim 和暦区切 As Integer
        Dim 最終更新日付 As String

        Dim 初回データ登録日 As String
        Dim 和暦日付, ER_String, O_YMD As String
    End Structure
#End Region

#Region "予算書"

    ''' <summary>
    ''' 費目 and 項 have no column in the 予算書 table.
    ''' </summary>
    Structure 予算書_F
        Dim 年度 As Integer
        Dim 行番号 As Integer
        Dim 入出 As Integer
        Dim 費目 As Integer
        Dim 款 As Integer
        Dim 項 As Integer
        Dim 款費目名 As String
        Dim 予算額 As Integer
        Dim 前年予算額 As Integer
        Dim 増減 As Integer
        Dim 説明 As String
    End Structure

#End Region

#Region "決算書"


    ''' <summary>
    ''' 費目 and 項 have no column in the 決算書 table.
    ''' </summary>
    Structure 決算書_F
        Dim 年度 As Integer
        Dim 行番号 As Integer
        Dim 入出 As Integer
        Dim 費目 As Integer
        Dim 款 As Integer
        Dim 項 As Integer
        Dim 款費目名 As String
        Dim 予算額 As Integer
        Dim 決算額 As Integer
        Dim 増減 As Integer
        Dim 説明 As String
    End Structure

#End Region


#Region "出納明細複数検索"

    Structure 出納明細複数検索_F
        Dim 年度 As Integer
        Dim 入出 As Integer
        Dim 登録番号 As Integer
        Dim 起票日 As String
        Dim 確定日 As String
        Dim 諸記録 As String
        Dim 口座名 As String
        Dim 支払人 As String
        Dim 受取人 As String
        Dim 摘要 As String
        Dim 収入金額 As Integer
        Dim 支出金額 As Integer
        Dim 差引残額 As Integer
        Dim 訂正 As String
        Dim 更新担当者 As Integer
        Dim 最終更新日付 As String
        Dim 初回データ登録日 As String
        Dim 初回入力日 As String

        Dim 和暦年月日 As String
        Dim 対象年度 As Integer
    End Structure


#End Region

#Region "キー入力"


    ''' <summary>
    ''' Holds key values, paired 検索 bounds in both date forms and several CHK integers.
    ''' </summary>
    Structure キー入力_F
        Dim 年度 As Integer
        Dim 入出 As Integer
        Dim 登録番号 As Integer

        Dim 和暦年月日 As String
        Dim 西暦年月日 As String
        Dim 対象年度 As Integer
        Dim 検索番号 As Integer
        Dim 検索和暦年月日1 As String
        Dim 検索和暦年月日2 As String
        Dim 検索西暦年月日1 As String
        Dim 検索西暦年月日2 As String
        Dim 最大登録番号 As Integer
        Dim 初期表示順序 As Integer
        Dim 検索方法 As Integer
        Dim 登録番号_前 As Integer
        Dim 登録番号_次 As Integer
        Dim 起票日_前 As String

        Dim 入力区分 As Integer

        Dim 口座名 As String
        Dim 支払人 As String
        Dim 支払金額1 As Integer
        Dim 支払金額2 As Integer
        Dim 受取人 As String

        Dim 検索和暦年月日 As String
        Dim 検索西暦年月日 As String

        Dim 先頭金種 As Integer
        Dim 線CHK As Integer
        Dim 印刷枚数CHK As Integer
        Dim 横方向CHK As Integer
        Dim 縦方向CHK As Integer
    End Structure


#End Region

#Region "暗証番号"
    Structure 暗証番号_F
        Dim NO As Integer
        Dim PASS As String
    End Structure

#End Region

#Region "自治会テーブルレコード情報"

    ''' <summary>
    ''' MHDB matches the char(50) MHDB column of BackUPFolder.
    ''' </summary>
    Structure 自治会テーブルレコード情報_F
        Dim 登録番号 As Integer
        Dim 自治会名 As String
        Dim MHDB As String
    End Structure

#End Region

#Region "マスタ・明細"

    ''' <summary>
    ''' Public at module level, so every module reads and writes the same 年度_F. Copying it into a
    ''' local copies the structure, and changes to that copy do not reach G年度_S.
    ''' </summary>
    Public G年度_S As LBasType.年度_F

    Structure 行数_F
        Dim 登録番号, 行数, 更新担当者 As Integer
        Dim 最終更新日付, 初回データ登録日, ER_String, O_YMD As String
    End Structure

    Structure 名称_F
        Dim 登録番号, 更新担当者 As Integer
        Dim 自治会名, 最終更新日付, 初回データ登録日, ER_String, O_YMD As String
    End Structure

    ''' <summary>
    ''' Carries the BackUPFolder columns, plus ER_String.
    ''' </summary>
    Structure DBBackUP_F
        Dim 登録番号 As Integer
        Dim 元フォルダ, MHDB, 先フォルダ, ER_String As String
    End Structure

    ''' <summary>
    ''' The first two lines carry the 費目マスタ columns. The remaining fields have no column there.
    ''' </summary>
    Structure 費目_F
        Dim 年度, 入出, 款, 項, 予算額, 決算額, 出力, 前年繰越費目, 更新担当者 As Integer
        Dim 款費目名, 項費目名, 最終更新日付, 初回データ登録日, ER_String, O_YMD As String
        Dim Select_no, H_LEVEL As Integer
        Dim 印刷登録番号, 行番号 As Integer
        Dim 款名称, 項名称 As String
        Dim 款予算額, 款決算額, 款予算増減, 款前年予算額, 款決算増減 As Integer
        Dim 出力名, 説明, 自治会名 As String
        Dim 繰越文字列A, 繰越文字列B, 繰越文字列C, 繰越文字列D, 繰越文字列E As String
        Dim 費目収入金額, 費目支出金額, 費目前年繰越額, 費目翌年繰越額 As Integer
    End Structure

    Structure 繰越_F
        Dim 年度, 前年繰越額, 収入額, 支出額, 翌年繰越額, 更新担当者, Select_no As Integer
        Dim 最終更新日付, 初回データ登録日, ER_String, O_YMD As String
    End Structure

    ''' <summary>
    ''' Like 出納明細_F, except that 起票日 and 確定日 are Date, matching the table's DateTime columns.
    ''' </summary>
    Structure 明細_F
        Dim 年度, 入出, 登録番号 As Integer
        Dim 起票日, 確定日 As Date
        Dim 款, 項 As Integer
        Dim 摘要 As String
        Dim 収入金額, 支出金額, 差引残額, 更新担当者 As Integer
        Dim 最終更新日付, 初回データ登録日, ER_String As String
        Dim SELECT_NO As Integer
        Dim O_YMD, 入出名, 自治会名 As String
        Dim 年, 月, 日 As String
        Dim 款費目名, 項費目名 As String
        Dim 出納金額, 繰越金額, 印刷登録番号 As Integer
        Dim Exc_FLG, Sort_FLG, 頁NO, 行数 As Integer
    End Structure

    ''' <summary>
    ''' Carries the 担当者マスタ columns, plus SELECT_NO, ER_String and O_YMD.
    ''' </summary>
    Structure 担当_F
        Dim 年度, 担当NO As Integer
        Dim カナ名, 担当者名, 郵便番号, 住所1, 住所2, 住所3, 自宅電話, 携帯電話 As String
        Dim 更新担当者, SELECT_NO As Integer
        Dim 最終更新日付, 初回データ登録日, ER_String, O_YMD As String
    End Structure

    Structure 年度日付_F
        Dim 年度 As Integer
        Dim 年月日 As Date
        Dim 更新担当者, SELECT_NO As Integer
        Dim 最終更新日付, 初回データ登録日, ER_String, O_YMD As String
    End Structure

    ''' <summary>
    ''' 件数 is Long, a 64-bit integer.
    ''' </summary>
    Structure 件数_F
        Dim 件数 As Long
    End Structure

#End Region

End Module
