Imports System.IO

'==============================================================================
'　　　共通関数（数値・文字列・日付の編集、画面、ファイル）
'==============================================================================
Module LibMain

    ' V を数値にする。空・DBNull・数値でない値（桁あふれも）は 0。
    Private Function Num(ByVal V As Object) As Decimal
        ' The trim and IsNumeric test keep text such as "abc" at 0. The Catch covers strings that
        ' IsNumeric accepts but Decimal cannot hold, such as "1E+30", and these also give 0.
        If V Is Nothing OrElse IsDBNull(V) Then Return 0
        Dim S As String = Trim(CStr(V))
        If S = "" OrElse Not IsNumeric(S) Then Return 0
        Try
            Return CDec(S)
        Catch ex As Exception
            Return 0
        End Try
    End Function

    ' 小数 Sho 桁の書式（Sho=0 は整数）
    Private Function Fmt(ByVal Head As String, ByVal Sho As Integer) As String
        ' For example, Fmt("#,##0", 2) gives "#,##0.00". A negative Sho is treated the same as 0.
        If Sho > 0 Then Return Head & "." & New String("0"c, Sho)
        Return Head
    End Function

    ''' <summary>カンマ無しの数値文字列を Keta 桁に右詰め（空白埋め）。Keta より長い時は切らない。</summary>
    Public Function skanma(ByVal V As Object, ByVal Keta As Integer, ByVal Sho As Integer) As String
        ' For example, skanma(1234.5, 8, 1) formats as "1234.5" and is padded to "  1234.5".
        Return Format(Num(V), Fmt("0", Sho)).PadLeft(Keta)
    End Function

    ''' <summary>3 桁カンマ区切りの数値文字列を Keta 桁に右詰め。負数は "-1,234"（IsNumeric のまま）。</summary>
    Public Function kanma(ByVal V As Object, ByVal Keta As Integer, ByVal Sho As Integer) As String
        ' For example, kanma(1234567.891, 12, 2) gives "1,234,567.89", which is already 12
        ' characters, so no padding is added.
        Return Format(Num(V), Fmt("#,##0", Sho)).PadLeft(Keta)
    End Function

    ''' <summary>印刷文用のカンマ編集（kanma と同じ）。</summary>
    Public Function Mkanma(ByVal V As Object, ByVal Keta As Integer, ByVal Sho As Integer) As String
        Return kanma(V, Keta, Sho)
    End Function

    ''' <summary>カンマを除いて Long にする。空・数値でない値は 0。</summary>
    Public Function kanmanukiL(ByVal S As Object) As Long
        ' Kanma_Del turns Nothing or DBNull into "" and removes commas, Num turns the result into
        ' a Decimal or 0, and Fix drops the fraction toward zero. So "1,234.9" gives 1234 and
        ' "-1,234.9" gives -1234.
        Dim D As Decimal = Fix(Num(Kanma_Del(S)))
        ' The range test comes before CLng, so an out-of-range value returns 0 instead of throwing
        ' an OverflowException.
        If D > Long.MaxValue OrElse D < Long.MinValue Then Return 0
        Return CLng(D)
    End Function

    ''' <summary>カンマを除いて Integer にする。空・数値でない値・範囲外は 0。</summary>
    Public Function kanmanukiI(ByVal S As Object) As Integer
        Dim D As Decimal = Fix(Num(Kanma_Del(S)))
        ' For example, "3,000,000,000" is above Integer.MaxValue (2147483647) and gives 0 here,
        ' while kanmanukiL gives 3000000000.
        If D > Integer.MaxValue OrElse D < Integer.MinValue Then Return 0
        Return CInt(D)
    End Function

    Private Function Kanma_Del(ByVal S As Object) As String
        If S Is Nothing OrElse IsDBNull(S) Then Return ""
        Return Replace(CStr(S), ",", "")
    End Function

    ''' <summary>SQL の文字列リテラル：' で囲み、中の ' は '' にする。</summary>
    Public Function es(ByVal S As String) As String
        ' Appending "" turns Nothing into an empty string, so es(Nothing) gives ''. The input it's
        ' becomes 'it''s'.
        Return "'" & Replace(S & "", "'", "''") & "'"
    End Function

    ''' <summary>印刷中止ボタン：0 以外を返すと印刷ループが止まる。</summary>
    Public Function Stop_Chk() As Integer
        Return 1
    End Function

    ''' <summary>前後の空白を除いた S の St 文字目から最大 Ln 文字を返す（文字数単位）。P は使わない。</summary>
    Public Function Moji_Wari(ByVal S As String, ByVal St As Integer, ByVal Ln As Integer, ByRef P As Integer) As String
        Dim W As String = Trim(S & "")
        If St < 1 Then St = 1
        ' A start below 1 is raised to 1, and Mid stops at the end of the string. For example, "
        ' abcde " with St=4 and Ln=5 gives "de".
        If Ln <= 0 OrElse St > Len(W) Then Return ""
        Return Mid(W, St, Ln)
    End Function

    ''' <summary>文字数を返す。</summary>
    Public Function Moji_Len(ByVal S As String) As Integer
        ' Len returns 0 for Nothing and counts UTF-16 characters, so a full-width character counts
        ' as 1, the same as a half-width one.
        Return Len(S)
    End Function

    ''' <summary>日付 D に年・月・日を加える（例 2024/04/01 に +1年 -1日 → 2025/03/31）。Mode は使わない。日付でない D は Date の初期値。</summary>
    Public Function Hizuke_ParaSet(ByVal D As Object, ByVal AddY As Integer, ByVal AddM As Integer, ByVal AddD As Integer, ByVal Mode As Integer) As Date
        If D Is Nothing OrElse IsDBNull(D) OrElse Not IsDate(D) Then Return Nothing
        Dim W As Date = CDate(D)
        ' Years are added before months and days, which matters at month ends. For example,
        ' 2024/02/29 plus 1 year gives 2025/02/28, and then minus 1 day gives 2025/02/27.
        Return W.AddYears(AddY).AddMonths(AddM).AddDays(AddD)
    End Function

    ''' <summary>DB の値からごみ（制御文字・前後の空白）を除く。DBNull は ""。</summary>
    Public Function Gomi_Nuki(ByVal V As Object) As String
        If V Is Nothing OrElse IsDBNull(V) Then Return ""
        Dim S As String = CStr(V)
        Dim I As Integer
        ' Codes 0 to 31 are removed anywhere in the string, so an embedded tab or line break
        ' disappears. Trim then strips only the leading and trailing spaces.
        For I = 0 To 31
            S = Replace(S, Chr(I), "")
        Next
        Return Trim(S)
    End Function

    ''' <summary>画面サイズ変更（文字列を引き延ばさない）：文字の大きさは変えず、画面に収まらない時だけ作業領域まで縮めてスクロールさせる。</summary>
    Public Sub Form_Set(ByVal F As Form, ByVal Mode As Single)
        ' Screen.FromControl picks the monitor that holds most of the form, and its working area
        ' leaves out the taskbar. A form that already fits is left unchanged.
        Dim WA As Rectangle = Screen.FromControl(F).WorkingArea
        If F.Width > WA.Width OrElse F.Height > WA.Height Then
            F.AutoScroll = True
            ' Each side is clipped separately. For example, a 1200x900 form in a 1280x720 area
            ' becomes 1200x720 and scrolls.
            F.Size = New Size(Math.Min(F.Width, WA.Width), Math.Min(F.Height, WA.Height))
        End If
    End Sub

    ''' <summary>ファイルがあれば削除する。0=削除した・無かった、1=削除できない（メッセージ表示）。</summary>
    Public Function File_Del(ByVal FullPath As String, ByVal BookName As String) As Integer
        Dim P As String = Replace(FullPath, "\", Path.DirectorySeparatorChar)
        ' A missing file counts as success, so a caller can call this before writing a file
        ' without checking first.
        If Not File.Exists(P) Then Return 0
        Try
            File.Delete(P)
            Return 0
        Catch ex As Exception
            MsgBox("[" & Trim(BookName) & "] を削除できません。" & vbLf & "ファイルを開いていれば閉じて下さい。" & vbLf & FullPath, MsgBoxStyle.Exclamation, "メッセージ")
            Return 1
        End Try
    End Function

    ''' <summary>入力された日付文字列を Date にする（2024/04/01、2024/4/1、2024-4-1、20240401 など）。日付でなければ "" を返す（呼び出し側は空欄として日付エラーにする）。</summary>
    Public Function strDate(ByVal S As String) As Object
        Dim W As String = Trim(S & "")
        ' Eight digits are split 4-2-2, so "20240401" becomes "2024/04/01" before the checks
        ' below.
        If W Like "########" Then W = Mid(W, 1, 4) & "/" & Mid(W, 5, 2) & "/" & Mid(W, 7, 2)
        ' Dots and hyphens become slashes, so "2024.4.1" and "2024-4-1" are checked the same way
        ' as "2024/4/1".
        W = Replace(Replace(W, "-", "/"), ".", "/")
        Dim A() As String = Split(W, "/")
        If A.Length = 3 AndAlso A(0) Like "####" AndAlso (A(1) Like "#" OrElse A(1) Like "##") AndAlso (A(2) Like "#" OrElse A(2) Like "##") Then
            Dim Y As Integer = CInt(Val(A(0))), M As Integer = CInt(Val(A(1))), D As Integer = CInt(Val(A(2)))
            ' Days are checked against the real month length. For example, 2023/2/29 gives ""
            ' because DaysInMonth(2023, 2) is 28, while 2024/2/29 passes.
            If Y < 1 OrElse M < 1 OrElse M > 12 OrElse D < 1 OrElse D > Date.DaysInMonth(Y, M) Then Return ""
            Return New Date(Y, M, D)
        End If
        ' Text that is not in y/m/d form, such as "24/4/1", falls back to IsDate and CDate on the
        ' original text, which follow the current culture's rules. The .Date call drops any time
        ' part.
        If IsDate(S) Then Return CDate(S).Date
        Return ""
    End Function

    ''' <summary>和暦の開始日から開始西暦（年）を返す。</summary>
    Public Function 開始西暦_Ret(ByVal D As Date) As Integer
        Return Year(D)
    End Function

End Module
