''' <summary>
''' Builds one INSERT statement per call for one of four tables and runs it through OLEWKexSQL,
''' returning that call's error code. Each function uses the caller's table name when it is not
''' blank and otherwise a fixed default table. It then writes the column names and the values as two
''' parallel runs, which must stay in the same order. The first three functions take a 費目_F record
''' and the last takes a 明細_F record. All four set the record's O_YMD to "#" first, and only
''' 出納_GPINS uses it, as the delimiter around date values.
''' </summary>
Module LBasInsP
'==============================================================================
'　　　永続データ登録処理
'　　　データをＳＱＬインサートする
'==============================================================================
'-------------------------------------------------
'　機能：　費目マスタ登録
'　引数：　TblName = テーブル名
'　　　　　Ｄａ = データ
'　戻り：　エラー情報
'-------------------------------------------------
    Function 費目_GPINS(ByRef TblName As String, ByRef DA As LBasType.費目_F) As Integer
    Dim L1 As Integer
    Dim A1, A2 As String
    Dim B1 As String = ""
    Dim B2 As String = ""
    Dim ER1 As String
    Dim WWW As Integer

    Dim WK1 As String
    Dim SQLstr As String
    Dim ERc As Integer
    Dim WWW1 As Long = 0
    L1 = 0
    A1 = ""
    A2 = ""

    ' A table name that is empty or only spaces falls back to 費目一覧. Trim is used only for this
    ' test, so a non-blank name is used with its surrounding spaces intact.
    If Len(Trim(TblName)) > 0 Then
        B1 = TblName
    Else
        B1 = "費目一覧"
    End If
    ' DA is passed ByRef, so this "#" stays in the caller's record after the call returns.
    DA.O_YMD = "#"

    ' The Nth column name takes the Nth value below, so adding or moving a column means changing
    ' both runs at the same position.
    SQLstr = "INSERT INTO " & B1
    SQLstr = SQLstr & " ("
    SQLstr = SQLstr & " 印刷登録番号"
    SQLstr = SQLstr & ",年度"
    SQLstr = SQLstr & ",入出"
    SQLstr = SQLstr & ",款"
    SQLstr = SQLstr & ",項"
    SQLstr = SQLstr & ",款費目名"
    SQLstr = SQLstr & ",項費目名"
    SQLstr = SQLstr & ",款前年予算額"
    SQLstr = SQLstr & ",款予算額"
    SQLstr = SQLstr & ",款予算増減"
    SQLstr = SQLstr & ",款決算額"
    SQLstr = SQLstr & ",予算額"
    SQLstr = SQLstr & ",款決算増減"
    SQLstr = SQLstr & ",決算額"
    SQLstr = SQLstr & ",出力"
    SQLstr = SQLstr & ",出力名"
    SQLstr = SQLstr & ") VALUES ("
    ' The first value has an empty prefix instead of a comma, to match the first column name,
    ' which has no leading comma. Numeric fields are concatenated unquoted, and the three text
    ' fields are trimmed and passed through es.
    SQLstr = SQLstr & "" & DA.印刷登録番号
    SQLstr = SQLstr & "," & DA.年度
    SQLstr = SQLstr & "," & DA.入出
    SQLstr = SQLstr & "," & DA.款
    SQLstr = SQLstr & "," & DA.項
    SQLstr = SQLstr & "," & es(Trim(DA.款費目名))
    SQLstr = SQLstr & "," & es(Trim(DA.項費目名))
    SQLstr = SQLstr & "," & DA.款前年予算額
    SQLstr = SQLstr & "," & DA.款予算額
    SQLstr = SQLstr & "," & DA.款予算増減
    SQLstr = SQLstr & "," & DA.款決算額
    SQLstr = SQLstr & "," & DA.予算額
    SQLstr = SQLstr & "," & DA.款決算増減
    SQLstr = SQLstr & "," & DA.決算額
    SQLstr = SQLstr & "," & DA.出力
    SQLstr = SQLstr & "," & es(Trim(DA.出力名))

    SQLstr = SQLstr & ")"
    ' The code from OLEWKexSQL is returned unchanged, and DA.ER_String is passed to it along with
    ' the statement.
    ERc = OLEWKexSQL(SQLstr, DA.ER_String)
    Return ERc

End Function
'-------------------------------------------------
'　機能：　予算マスタ登録
'　引数：　TblName = テーブル名
'　　　　　Ｄａ = データ
'　戻り：　エラー情報
'-------------------------------------------------
    Function 予算_GPINS(ByRef TblName As String, ByRef DA As LBasType.費目_F) As Integer
    Dim L1 As Integer
    Dim A1, A2 As String
    Dim B1 As String = ""
    Dim B2 As String = ""
    Dim ER1 As String
    Dim WWW As Integer

    Dim WK1 As String
    Dim SQLstr As String
    Dim ERc As Integer
    Dim WWW1 As Long = 0
    L1 = 0
    A1 = ""
    A2 = ""

    ' Same blank-name fallback as 費目_GPINS, here to the 予算書 table.
    If Len(Trim(TblName)) > 0 Then
        B1 = TblName
    Else
        B1 = "予算書"
    End If
    DA.O_YMD = "#"

    SQLstr = "INSERT INTO " & B1
    SQLstr = SQLstr & " ("
    SQLstr = SQLstr & " 印刷登録番号"
    SQLstr = SQLstr & ",年度"
    SQLstr = SQLstr & ",入出"
    SQLstr = SQLstr & ",款"
    SQLstr = SQLstr & ",款費目名"
    SQLstr = SQLstr & ",予算額"
    SQLstr = SQLstr & ",前年予算額"
    SQLstr = SQLstr & ",増減"
    SQLstr = SQLstr & ",説明"
    SQLstr = SQLstr & ",自治会名"

    SQLstr = SQLstr & ") VALUES ("
    SQLstr = SQLstr & "" & DA.印刷登録番号
    SQLstr = SQLstr & "," & DA.年度
    SQLstr = SQLstr & "," & DA.入出
    SQLstr = SQLstr & "," & DA.款
    SQLstr = SQLstr & "," & es(Trim(DA.款費目名))
    ' The 予算額, 前年予算額 and 増減 columns are filled from the record's 款予算額, 款前年予算額 and 款予算増減 fields, in
    ' that order. The record's own 予算額 field is not written by this function.
    SQLstr = SQLstr & "," & DA.款予算額
    SQLstr = SQLstr & "," & DA.款前年予算額
    SQLstr = SQLstr & "," & DA.款予算増減
    SQLstr = SQLstr & "," & es(Trim(DA.説明))
    SQLstr = SQLstr & "," & es(Trim(DA.自治会名))

    SQLstr = SQLstr & ")"
    ERc = OLEWKexSQL(SQLstr, DA.ER_String)
    Return ERc

End Function
'-------------------------------------------------
'　機能：　決算マスタ登録
'　引数：　TblName = テーブル名
'　　　　　Ｄａ = データ
'　戻り：　エラー情報
'-------------------------------------------------
    Function 決算_GPINS(ByRef TblName As String, ByRef DA As LBasType.費目_F) As Integer
    Dim L1 As Integer
    Dim A1, A2 As String
    Dim B1 As String = ""
    Dim B2 As String = ""
    Dim ER1 As String
    Dim WWW As Integer

    Dim WK1 As String
    Dim SQLstr As String
    Dim ERc As Integer
    Dim WWW1 As Long = 0
    L1 = 0
    A1 = ""
    A2 = ""

    ' Same blank-name fallback, here to the 決算書 table.
    If Len(Trim(TblName)) > 0 Then
        B1 = TblName
    Else
        B1 = "決算書"
    End If
    DA.O_YMD = "#"

    SQLstr = "INSERT INTO " & B1
    SQLstr = SQLstr & " ("
    SQLstr = SQLstr & " 印刷登録番号"
    SQLstr = SQLstr & ",年度"
    SQLstr = SQLstr & ",入出"
    SQLstr = SQLstr & ",款"
    SQLstr = SQLstr & ",款費目名"
    SQLstr = SQLstr & ",予算額"
    SQLstr = SQLstr & ",決算額"
    SQLstr = SQLstr & ",増減"
    SQLstr = SQLstr & ",説明"
    SQLstr = SQLstr & ",繰越文字列A"
    SQLstr = SQLstr & ",繰越文字列B"
    SQLstr = SQLstr & ",繰越文字列C"
    SQLstr = SQLstr & ",繰越文字列D"
    SQLstr = SQLstr & ",繰越文字列E"
    SQLstr = SQLstr & ",自治会名"

    SQLstr = SQLstr & ") VALUES ("
    SQLstr = SQLstr & "" & DA.印刷登録番号
    SQLstr = SQLstr & "," & DA.年度
    SQLstr = SQLstr & "," & DA.入出
    SQLstr = SQLstr & "," & DA.款
    SQLstr = SQLstr & "," & es(Trim(DA.款費目名))
    ' The 予算額, 決算額 and 増減 columns take 款予算額, 款決算額 and 款決算増減. The record's plain 予算額 and 決算額 fields
    ' are not used here.
    SQLstr = SQLstr & "," & DA.款予算額
    SQLstr = SQLstr & "," & DA.款決算額
    SQLstr = SQLstr & "," & DA.款決算増減
    ' L1 is set back to 0 before every Moji_Wari call, so each text column is passed the same
    ' starting value of 0 along with the fixed arguments 1 and 100.
    L1 = 0
    SQLstr = SQLstr & "," & es(Moji_Wari(Trim(DA.説明), 1, 100, L1))
    L1 = 0
    ' 説明 above is trimmed at both ends, while carry-over strings A to E and 自治会名 use only RTrim,
    ' so their leading spaces reach Moji_Wari.
    SQLstr = SQLstr & "," & es(Moji_Wari(RTrim(DA.繰越文字列A), 1, 100, L1))
    L1 = 0
    SQLstr = SQLstr & "," & es(Moji_Wari(RTrim(DA.繰越文字列B), 1, 100, L1))
    L1 = 0
    SQLstr = SQLstr & "," & es(Moji_Wari(RTrim(DA.繰越文字列C), 1, 100, L1))
    L1 = 0
    SQLstr = SQLstr & "," & es(Moji_Wari(RTrim(DA.繰越文字列D), 1, 100, L1))
    L1 = 0
    SQLstr = SQLstr & "," & es(Moji_Wari(RTrim(DA.繰越文字列E), 1, 100, L1))
    L1 = 0
    SQLstr = SQLstr & "," & es(Moji_Wari(RTrim(DA.自治会名), 1, 100, L1))

    SQLstr = SQLstr & ")"
    ERc = OLEWKexSQL(SQLstr, DA.ER_String)
    Return ERc

    End Function
'-------------------------------------------------
'　機能：　出納マスタ登録
'　引数：　TblName = テーブル名
'　　　　　Ｄａ = データ
'　戻り：　エラー情報
'-------------------------------------------------
    Function 出納_GPINS(ByRef TblName As String, ByRef DA As LBasType.明細_F) As Integer
    Dim L1 As Integer
    Dim A1, A2 As String
    Dim B1 As String = ""
    Dim B2 As String = ""
    Dim ER1 As String
    Dim WWW As Integer

    Dim WK1 As String
    Dim SQLstr As String
    Dim ERc As Integer
    Dim WWW1 As Long = 0
    L1 = 0
    A1 = ""
    A2 = ""

    ' Same blank-name fallback, here to the 出納日報 table.
    If Len(Trim(TblName)) > 0 Then
        B1 = TblName
    Else
        B1 = "出納日報"
    End If
    DA.O_YMD = "#"

    SQLstr = "INSERT INTO " & B1
    SQLstr = SQLstr & " ("
    SQLstr = SQLstr & " 印刷登録番号"
    SQLstr = SQLstr & ",頁NO"
    SQLstr = SQLstr & ",年度"
    SQLstr = SQLstr & ",入出"
    SQLstr = SQLstr & ",入出名"
    SQLstr = SQLstr & ",登録番号"
    SQLstr = SQLstr & ",起票日"
    SQLstr = SQLstr & ",確定日"
    SQLstr = SQLstr & ",年"
    SQLstr = SQLstr & ",月"
    SQLstr = SQLstr & ",日"
    SQLstr = SQLstr & ",款"
    SQLstr = SQLstr & ",款費目名"
    SQLstr = SQLstr & ",項"
    SQLstr = SQLstr & ",項費目名"
    SQLstr = SQLstr & ",摘要"
    SQLstr = SQLstr & ",繰越金額"
    SQLstr = SQLstr & ",収入金額"
    SQLstr = SQLstr & ",支出金額"
    SQLstr = SQLstr & ",差引残額"
    SQLstr = SQLstr & ",自治会名"
    SQLstr = SQLstr & ",更新担当者"
    SQLstr = SQLstr & ",最終更新日付"
    SQLstr = SQLstr & ",初回データ登録日"

    SQLstr = SQLstr & ") VALUES ("
    SQLstr = SQLstr & "" & DA.印刷登録番号
    SQLstr = SQLstr & "," & DA.頁NO
    SQLstr = SQLstr & "," & DA.年度
    SQLstr = SQLstr & "," & DA.入出
    ' 入出名, 年, 月 and 日 are quoted inline rather than passed through es, and each apostrophe is
    ' doubled, so a value O'X is written as 'O''X'.
    SQLstr = SQLstr & ",'" & Replace(Trim(DA.入出名), "'", "''") & "'"
    SQLstr = SQLstr & "," & DA.登録番号
    ' A date whose year is 1950 or lower is stored as null. For example, an unset Date formats its
    ' year as "0001", Val gives 1, and the column gets null. Any later year is written as
    ' #yyyy/MM/dd#, using the O_YMD set above, so that assignment must come before this step.
    If Val(Format(DA.起票日, "yyyy")) > 1950 Then
        SQLstr = SQLstr & "," & DA.O_YMD & Format(DA.起票日, "yyyy/MM/dd") & DA.O_YMD
    Else
        SQLstr = SQLstr & "," & "null"
    End If
    If Val(Format(DA.確定日, "yyyy")) > 1950 Then
        SQLstr = SQLstr & "," & DA.O_YMD & Format(DA.確定日, "yyyy/MM/dd") & DA.O_YMD
    Else
        SQLstr = SQLstr & "," & "null"
    End If

    SQLstr = SQLstr & ",'" & Replace(Trim(DA.年), "'", "''") & "'"
    SQLstr = SQLstr & ",'" & Replace(Trim(DA.月), "'", "''") & "'"
    SQLstr = SQLstr & ",'" & Replace(Trim(DA.日), "'", "''") & "'"
    SQLstr = SQLstr & "," & DA.款
    SQLstr = SQLstr & "," & es(Trim(DA.款費目名))
    SQLstr = SQLstr & "," & DA.項
    SQLstr = SQLstr & "," & es(Trim(DA.項費目名))
    SQLstr = SQLstr & "," & es(Trim(DA.摘要))
    SQLstr = SQLstr & "," & DA.繰越金額
    SQLstr = SQLstr & "," & DA.収入金額
    SQLstr = SQLstr & "," & DA.支出金額
    SQLstr = SQLstr & "," & DA.差引残額
    SQLstr = SQLstr & "," & es(Trim(DA.自治会名))
    ' 更新担当者 is appended without quotes, like the numeric fields.
    SQLstr = SQLstr & "," & DA.更新担当者
    ' 最終更新日付 and 初回データ登録日 both receive the current local time as a quoted yyyy/MM/dd HH:mm:ss
    ' string rather than a #-delimited date. Now() is read separately for each column.
    SQLstr = SQLstr & ",'" & Format(Now(), "yyyy/MM/dd HH:mm:ss") & "'"
    SQLstr = SQLstr & ",'" & Format(Now(), "yyyy/MM/dd HH:mm:ss") & "'"
    SQLstr = SQLstr & ")"
    'ＳＱＬexec 
    ERc = OLEWKexSQL(SQLstr, DA.ER_String)
    Return ERc
    End Function
End Module
