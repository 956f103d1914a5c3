' Handles editing in the meidat grid on Formm02: it checks and reformats typed values column by
' column, ties the two amount columns to the row's 入出 choice, adds grid rows as editing nears the
' end, and deletes a row on right-click. CellParsing converts the typed text by the column's
' DataPropertyName before it is stored. CellEndEdit and CellValueChanged then reformat the stored
' value by column index, refreshing through List_VB(0) and GRID集計. 入出_CHK is shared by all of them
' and also sets ReadOnly on cells 8 and 9 of the row it reads. Editing only proceeds in CellSelect
' mode and deletion only in FullRowSelect mode, and a non-right click switches the grid back to
' CellSelect; form-level state read or written here includes L入出, L年度_S.年度, LMAXRow and LOAD_FLG.
#Region "Imports"

#End Region

Partial Public Class Formm02
    Inherits System.Windows.Forms.Form

#Region " 共 通 変 数 "

#End Region

#Region " セルに入力した値が出る時やセルを離れる時 "

    ''' <summary>
    ''' Runs after a cell leaves edit mode, once CellParsing has supplied the value and it has been
    ''' stored. Most cases read the cell through .CurrentRow, while 入出_CHK gets the row from
    ''' e.RowIndex. Some cases also queue TAB keys to move the focus on.
    ''' </summary>
    Private Sub meidat_CellEndEdit(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles meidat.CellEndEdit

        Dim W_KEY As Object
        Dim W_COL As Integer
        Dim W_ROW As Integer
        Dim CHK_FLG As Integer = 0
        Dim MEISAI As LBasType.明細_F
        Dim kanmoku As LBasType.費目_F


        W_COL = 0
        W_ROW = 0

        ' CHK_FLG starts at 1 and is cleared only for a data row whose column is neither 5 nor 10.
        ' Example: column 8 on row 3 gives 0 and the handler goes on; column 5, or a header cell
        ' with RowIndex -1, keeps 1 and the handler exits.
        CHK_FLG = 1
        If e.RowIndex >= 0 Then
            Select Case e.ColumnIndex
                Case 5
                    CHK_FLG = 1
                Case 10
                    CHK_FLG = 1
                Case Else
                    CHK_FLG = 0
            End Select
        End If
        If CHK_FLG <> 0 Then
            Exit Sub
        End If

        ' In FullRowSelect mode nothing is reformatted, and the message at the end tells the user
        ' to switch to cell selection first.
        If (meidat.SelectionMode = DataGridViewSelectionMode.CellSelect) Then

            Dim S_ROW As Integer

            S_ROW = e.RowIndex

            '変数のクリア
            Call LBasClear.明細_Clear(MEISAI)
            ' MEISAI is reset by 明細_Clear before the year is set. kanmoku is not cleared; only the
            ' fields each case needs are assigned.
            MEISAI.年度 = L年度_S.年度

            kanmoku.年度 = L年度_S.年度


            Dim strDate As Object

            With meidat
                Select Case e.ColumnIndex

                    Case 1      '起票日
                        ' When the date cell is blank, strDate stays Nothing, IsDate is False, and
                        ' 起票日 keeps whatever 明細_Clear left in it.
                        If Len(Trim(.CurrentRow.Cells(1).Value)) > 0 Then
                            strDate = LibMain.strDate(Trim(.CurrentRow.Cells(1).Value))
                        End If
                        If IsDate(strDate) Then
                            MEISAI.起票日 = LibMain.strDate(Trim(.CurrentRow.Cells(1).Value))
                        End If

                        ' The cell is rewritten as yyyy/MM/dd, the list refreshed and LOAD_FLG
                        ' reset only when the year is after 1950. Example: a parsed 2024-04-01
                        ' becomes "2024/04/01", while a year of 1950 leaves the cell as typed.
                        If Not Val(Format(MEISAI.起票日, "yyyy")) <= 1950 Then
                            .CurrentRow.Cells(1).Value = Format(MEISAI.起票日, "yyyy/MM/dd")
                            Call List_VB(0)
                            LOAD_FLG = 0
                        End If

                    Case 2      '入出
                        ' Re-reading 入出 here also locks or unlocks the amount cells of this row to
                        ' match the new choice before 款_Aditm is called.
                        L入出 = 入出_CHK(S_ROW)
                        kanmoku.入出 = L入出
                        CHK_FLG = 款_Aditm(kanmoku)

                    Case 3      '款
                        L入出 = 入出_CHK(S_ROW)
                        kanmoku.入出 = L入出
                        ' A result of -1 means column 2 holds neither 収入 nor 支出. The 款 entry is
                        ' then blanked and the handler stops without refreshing the list.
                        If kanmoku.入出 < 0 Then
                            MsgBox("入出選択にて[収入・支出]を選択して下さい。", MsgBoxStyle.Exclamation, "メッセージ")
                            .CurrentRow.Cells(3).Value = ""
                            Exit Sub
                        Else
                            '数字に置き換える
                            If IsNumeric(.CurrentRow.Cells(3).Value) Then
                                ' The 款 number taken from the cell by kanmanukiL is written back
                                ' in skanma(…, 3, 0) form. 款名称 is blanked before List_VB(0) runs.
                                kanmoku.款 = kanmanukiL(.CurrentRow.Cells(3).Value)

                                '入力項目を編集する
                                .CurrentRow.Cells(3).Value = skanma(kanmoku.款, 3, 0)
                                kanmoku.款名称 = ""
                                Call List_VB(0)
                            End If
                        End If

                    Case 4      '項
                        L入出 = 入出_CHK(S_ROW)
                        kanmoku.入出 = L入出
                        If kanmoku.入出 < 0 Then
                            MsgBox("入出選択にて[収入・支出]を選択して下さい。", MsgBoxStyle.Exclamation, "メッセージ")
                            .CurrentRow.Cells(4).Value = ""
                            Exit Sub
                        Else
                            '数字に置き換える
                            If IsNumeric(.CurrentRow.Cells(3).Value) Then
                                ' The 項 case also loads 款 from column 3, so kanmoku carries both
                                ' keys. List_VB(0) runs here even when the 項 text is not numeric.
                                kanmoku.款 = kanmanukiL(.CurrentRow.Cells(3).Value)
                            End If
                            If IsNumeric(.CurrentRow.Cells(4).Value) Then
                                kanmoku.項 = kanmanukiL(.CurrentRow.Cells(4).Value)
                                '入力項目を編集する
                                .CurrentRow.Cells(4).Value = skanma(kanmoku.項, 3, 0)
                                kanmoku.項名称 = ""
                            End If
                            Call List_VB(0)

                        End If

                    ' For the 摘要 column, the current cell position is shown in LBCOL/LBROW both
                    ' before and after a TAB may be queued.
                    Case 7      '摘要  
                        L入出 = 入出_CHK(S_ROW)

                        W_KEY = meidat.CurrentCell.Value
                        W_COL = meidat.CurrentCell.ColumnIndex
                        W_ROW = meidat.CurrentCell.RowIndex

                        '画面表示
                        LBCOL.Text = "COL = " & W_COL
                        LBCOL.Refresh()
                        LBROW.Text = "ROW = " & W_ROW
                        LBROW.Refresh()

                        Try
                            Select Case L入出
                                Case Is = 0
                                    '取りあえず処理無し 
                                Case Is = 1
                                    ' Only when the row is 支出 (L入出 = 1) is a TAB sent; 収入 and an
                                    ' unset choice leave the focus where it is. SendKeys.Send does
                                    ' not wait for the key to be handled, so the readout below is
                                    ' taken before the focus moves.
                                    SendKeys.Send("{TAB}")
                            End Select
                        Catch ex As Exception
                        End Try

                        W_KEY = meidat.CurrentCell.Value
                        W_COL = meidat.CurrentCell.ColumnIndex
                        W_ROW = meidat.CurrentCell.RowIndex
                        '画面表示
                        LBCOL.Text = "COL = " & W_COL
                        LBCOL.Refresh()
                        LBROW.Text = "ROW = " & W_ROW
                        LBROW.Refresh()

                    Case 8      '収入金額
                        ' The guard above left CHK_FLG at 0, so it becomes 1 only when column 2 is
                        ' not 収入. Example: a row marked 支出 with 500 typed here shows the warning,
                        ' and the cell is reset to kanma(0, 11, 0).
                        If Trim(.CurrentRow.Cells(2).Value) <> "収入" Then
                            CHK_FLG = 1
                        End If
                        If CHK_FLG <> 0 Then
                            MsgBox("入出選択にて[収入]を選択して下さい。", MsgBoxStyle.Exclamation, "メッセージ")
                            MEISAI.収入金額 = 0
                            .CurrentRow.Cells(8).Value = kanma(MEISAI.収入金額, 11, 0)
                        Else
                            '統計編集
                            Call GRID集計()
                            If MonthCalendar.Visible = False Then
                                '表示されていなければ・・・・・
                            End If
                            SendKeys.Send("{TAB}")
                            SendKeys.Send("{TAB}")
                            Try
                            Catch ex As Exception
                            End Try
                        End If

                        W_KEY = meidat.CurrentCell.Value
                        W_COL = meidat.CurrentCell.ColumnIndex
                        W_ROW = meidat.CurrentCell.RowIndex
                        '画面表示
                        LBCOL.Text = "COL = " & W_COL
                        LBCOL.Refresh()
                        LBROW.Text = "ROW = " & W_ROW
                        LBROW.Refresh()

                    Case 9      '支出金額
                        ' The mirror of the 収入金額 check: a value typed here stands only when column
                        ' 2 reads 支出; otherwise the cell is reset to kanma(0, 11, 0).
                        If Trim(.CurrentRow.Cells(2).Value) <> "支出" Then
                            CHK_FLG = 1
                        End If
                        If CHK_FLG <> 0 Then
                            MsgBox("入出選択にて[支出]を選択して下さい。", MsgBoxStyle.Exclamation, "メッセージ")
                            MEISAI.支出金額 = 0
                            .CurrentRow.Cells(9).Value = kanma(MEISAI.支出金額, 11, 0)
                        Else
                            '統計編集
                            Call GRID集計()

                            If MonthCalendar.Visible = False Then
                                '表示されていなければ・・・・・
                            End If

                            Try
                                ' A single TAB is queued after the totals are recomputed.
                                SendKeys.Send("{TAB}")
                            Catch ex As Exception
                            End Try
                        End If

                        W_KEY = meidat.CurrentCell.Value
                        W_COL = meidat.CurrentCell.ColumnIndex
                        W_ROW = meidat.CurrentCell.RowIndex
                        '画面表示
                        LBCOL.Text = "COL = " & W_COL
                        LBCOL.Refresh()
                        LBROW.Text = "ROW = " & W_ROW
                        LBROW.Refresh()

                End Select

            End With
        Else

            MsgBox("編集できません。セルモードを変更して下さい。、下部の[行選択]をクリックし、[列選択]にして下さい。", MsgBoxStyle.Exclamation, "メッセージ")

        End If

    End Sub

#End Region

#Region " セルの内容を変更した時 "

    ''' <summary>
    ''' Converts the typed text before the grid stores it, choosing a case by the column's trimmed
    ''' DataPropertyName rather than its index. Setting e.ParsingApplied = True makes the grid store
    ''' e.Value as given; leaving it False lets the grid apply its default parsing to e.Value.
    ''' </summary>
    Private Sub meidat_CellParsing(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellParsingEventArgs) Handles meidat.CellParsing
        Dim d As DataGridView = CType(sender, DataGridView)
        Dim CHK_FLG As Integer
        Dim MEISAI As LBasType.明細_F
        Dim kanmoku As LBasType.費目_F
        Dim strDate As String
        Dim tempdate As Date
        Dim W_STR As String = ""

        With meidat

            ' Same guard as in CellEndEdit: columns 5 and 10, and header rows, are left to the
            ' grid's own parsing.
            CHK_FLG = 1

            If e.RowIndex >= 0 Then
                Select Case e.ColumnIndex
                    Case 5
                        CHK_FLG = 1
                    Case 10
                        CHK_FLG = 1
                    Case Else
                        CHK_FLG = 0
                End Select
            End If

            If CHK_FLG <> 0 Then
                Exit Sub
            End If

            W_STR = .Columns(e.ColumnIndex).DataPropertyName

            If Not e Is Nothing Then
                If Not e.Value Is Nothing Then

                    Select Case Trim(.Columns(e.ColumnIndex).DataPropertyName)
                        Case "起票日"
                            Try
                                ' The text goes through LibMain.strDate and then Date.TryParse. On
                                ' success the cell receives ToShortDateString, which uses the
                                ' current culture's short date format. On failure the cell
                                ' receives "" and the typed text is dropped. A FormatException
                                ' hands the original value to default parsing instead.
                                strDate = LibMain.strDate(e.Value.ToString())

                                '日付に変換した時エラーが
                                If Date.TryParse(strDate, _
                                    tempdate) Then
                                    W_STR = tempdate.ToShortDateString
                                    e.Value = tempdate.ToShortDateString

                                    'e.ParsingApplied = 日付に変換された内容がセットされます
                                    e.ParsingApplied = True
                                Else
                                    e.Value = ""

                                    'e.ParsingApplied = 日付に変換された内容がセットされます
                                    e.ParsingApplied = True

                                End If

                            Catch ex As System.FormatException
                                e.ParsingApplied = False

                            End Try
                        Case "入出"
                            Try
                                ' During CellParsing the cell still holds its value from before
                                ' this edit, so 入出_CHK reads row e.RowIndex's previous 入出 text.
                                L入出 = 入出_CHK(e.RowIndex)
                                kanmoku.入出 = L入出
                                CHK_FLG = 款_Aditm(kanmoku)

                                e.ParsingApplied = True


                            Catch ex As System.FormatException
                                e.ParsingApplied = False


                            End Try

                        ' Non-numeric text is replaced by "" and accepted. When no 入出 is chosen,
                        ' e.Value is also "" but ParsingApplied stays False, so the grid still
                        ' parses the empty value itself.
                        Case "費目"

                            L入出 = 入出_CHK(e.RowIndex)
                            kanmoku.入出 = L入出

                            If kanmoku.入出 < 0 Then
                                MsgBox("入出選択にて[収入・支出]を選択して下さい。", MsgBoxStyle.Exclamation, "メッセージ")
                                e.Value = ""
                                e.ParsingApplied = False


                            Else
                                If IsNumeric(e.Value.ToString()) Then
                                    kanmoku.款 = kanmanukiL(e.Value.ToString())

                                    '入力項目を編集する
                                    kanmoku.款名称 = ""
                                    ' H_LEVEL 0 is passed with the 款 to 款費目_Input before the cell
                                    ' text is reformatted with skanma(…, 3, 0).
                                    kanmoku.H_LEVEL = 0
                                    CHK_FLG = 款費目_Input(kanmoku, 0)
                                    e.Value = skanma(kanmoku.款, 3, 0)
                                    '一覧に表示する
                                    Call List_VB(0)
                                    '入力項目をセットする
                                    e.ParsingApplied = True
                                Else
                                    e.Value = ""
                                    e.ParsingApplied = True
                                End If
                            End If

                        Case "説明"

                            L入出 = 入出_CHK(e.RowIndex)
                            kanmoku.入出 = L入出

                            If kanmoku.入出 < 0 Then
                                MsgBox("入出選択にて[収入・支出]を選択して下さい。", MsgBoxStyle.Exclamation, "メッセージ")
                                e.Value = ""
                                e.ParsingApplied = False


                            Else

                                ' The 説明 case takes 款 from column 3 of the same row, which was
                                ' stored earlier, and sends it to 項費目_Input with H_LEVEL 1
                                ' together with the typed 項.
                                W_STR = .Item(3, e.RowIndex).Value.ToString()

                                If IsNumeric(.Item(3, e.RowIndex).Value.ToString()) Then
                                    kanmoku.款 = kanmanukiL(.Item(3, e.RowIndex).Value.ToString())
                                End If

                                If IsNumeric(e.Value.ToString()) Then
                                    kanmoku.項 = kanmanukiL(e.Value.ToString())

                                    '入力項目を編集する
                                    kanmoku.項名称 = ""
                                    kanmoku.H_LEVEL = 1
                                    CHK_FLG = 項費目_Input(kanmoku, 0)
                                    e.Value = skanma(kanmoku.項, 3, 0)
                                    '一覧に表示する
                                    Call List_VB(0)
                                    '入力項目をセットする
                                    e.ParsingApplied = True
                                Else
                                    e.Value = ""
                                    e.ParsingApplied = True
                                End If
                            End If
                        ' 説明名 and 摘要 have no handling, so their text is stored through the grid's
                        ' default parsing.
                        Case "説明名"

                        Case "摘要"  '必要ならこの他の列を追加できます

                        Case "収入金額"  '必要ならこの他の列を追加できます
                            Try
                                ' Only numeric input is handled here; anything else falls to
                                ' default parsing with ParsingApplied False.
                                If IsNumeric(e.Value.ToString()) Then

                                    If Trim(.Item(2, e.RowIndex).Value.ToString()) <> "収入" Then
                                        CHK_FLG = 1
                                    End If

                                    ' CHK_FLG is 0 on entry from the guard, so a 1 here means
                                    ' column 2 is not 収入. Exit Sub then leaves the typed value to
                                    ' default parsing.
                                    If CHK_FLG <> 0 Then
                                        MsgBox("入出選択にて[収入]を選択して下さい。", MsgBoxStyle.Exclamation, "メッセージ")
                                        MEISAI.収入金額 = 0
                                        e.ParsingApplied = False
                                        Exit Sub
                                    Else

                                        ' The stored text is the kanma(…, 11, 0) form of the
                                        ' kanmanukiL value. GRID集計 is called here while the old
                                        ' value is still in the cell, and again from CellEndEdit
                                        ' once the new one is stored.
                                        MEISAI.収入金額 = (kanmanukiL(e.Value.ToString()))
                                        W_STR = kanma(MEISAI.収入金額, 11, 0)
                                        e.Value = W_STR
                                        e.ParsingApplied = True
                                        '統計編集
                                        Call GRID集計()

                                    End If

                                Else
                                    e.ParsingApplied = False
                                End If

                            Catch ex As System.FormatException
                                e.ParsingApplied = False

                            End Try

                        Case "支出金額"  '必要ならこの他の列を追加できます
                            Try
                                ' Same flow as 収入金額, with the row required to read 支出 in column 2.
                                If IsNumeric(e.Value.ToString()) Then

                                    If Trim(.Item(2, e.RowIndex).Value.ToString()) <> "支出" Then
                                        CHK_FLG = 1
                                    End If

                                    If CHK_FLG <> 0 Then
                                        MsgBox("入出選択にて[支出]を選択して下さい。", MsgBoxStyle.Exclamation, "メッセージ")
                                        MEISAI.支出金額 = 0
                                        e.ParsingApplied = False
                                        Exit Sub
                                    Else
                                        MEISAI.支出金額 = (kanmanukiL(e.Value.ToString()))
                                        W_STR = kanma(MEISAI.支出金額, 11, 0)
                                        e.Value = W_STR
                                        e.ParsingApplied = True
                                        '統計編集
                                        Call GRID集計()

                                    End If
                                Else
                                    e.ParsingApplied = False
                                End If


                            Catch ex As System.FormatException
                                e.ParsingApplied = False

                            End Try

                    End Select
                End If
            End If

        End With

    End Sub

#End Region

#Region " セルが編集モードになった時の処理"

    ''' <summary>
    ''' Runs when an editor is shown for a cell. It sets the grid's ImeMode by column: Off for
    ''' columns 1, 3, 4, 8 and 9, Hiragana for column 7, and unchanged for the rest.
    ''' </summary>
    Private Sub meidat_EditingControlShowing(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewEditingControlShowingEventArgs) Handles meidat.EditingControlShowing

        Dim MEISAI As LBasType.明細_F
        Dim tb As DataGridViewTextBoxEditingControl

        With meidat

            ' Column 2 is excluded before the cast. For every other column the editor must be a
            ' DataGridViewTextBoxEditingControl, or DirectCast throws InvalidCastException.
            If .CurrentCell.ColumnIndex = 2 Then
                '入出の時は何もしていない。
            Else
                tb = DirectCast(e.Control, DataGridViewTextBoxEditingControl)

                Select Case .CurrentCell.ColumnIndex
                    Case 1, 3, 4, 8, 9
                        .ImeMode = ImeMode.Off
                    Case 7


                        .ImeMode = ImeMode.Hiragana
                End Select
            End If

            ' New rows are added while editing is within two rows of LMAXRow. Example: with
            ' LMAXRow 10, editing row index 8 gives 10 <= 10 and Grid_TOADD is called, while row 7
            ' gives 10 <= 9 and nothing is added. MEISAI here is not cleared, and only 登録番号 is
            ' set.
            MEISAI.登録番号 = LMAXRow
            If LMAXRow <= .CurrentRow.Index + 2 Then
                Call Grid_TOADD(MEISAI)
            End If

        End With

    End Sub

    ''' <summary>
    ''' Reads the choice from row SROW, sets the read-only state on that same row, and returns
    ''' 0, 1 or -1.
    ''' </summary>
    Private Function 入出_CHK(ByVal SROW As Integer) As Integer
        Dim G_WK As String

        入出_CHK = 0
        G_WK = ""

        With meidat

            G_WK = .Item(2, SROW).Value.ToString

            ' 収入 unlocks cell 8 and returns 0, 支出 unlocks cell 9 and returns 1, and any other
            ' text, including blank, locks both cells and returns -1.
            Select Case Trim(G_WK)
                Case "収入"
                    .Rows(SROW).Cells(8).ReadOnly = False
                    .Rows(SROW).Cells(9).ReadOnly = True
                    入出_CHK = 0
                Case "支出"
                    .Rows(SROW).Cells(8).ReadOnly = True
                    .Rows(SROW).Cells(9).ReadOnly = False
                    入出_CHK = 1
                Case Else
                    .Rows(SROW).Cells(8).ReadOnly = True
                    .Rows(SROW).Cells(9).ReadOnly = True
                    入出_CHK = -1
            End Select


        End With

    End Function

#End Region

#Region " セルの値が更新されたとき "

    ''' <summary>
    ''' Normalises a value once it is stored. Writing the formatted value back to the same cell
    ''' raises this event again for that cell; Mono raises it on every write, even of an equal
    ''' value (.NET only on a change), so each value is written back only when it differs.
    ''' </summary>
    Private Sub meidat_CellValueChanged(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles meidat.CellValueChanged

        Dim MEISAI As LBasType.明細_F
        Dim kanmoku As LBasType.費目_F
        Dim strDate As Object
        Dim F_err As Integer

        F_err = 0

        '行選択モード時は処理しない
        If (meidat.SelectionMode = DataGridViewSelectionMode.CellSelect) Then


            '変数のクリア
            Call LBasClear.明細_Clear(MEISAI)
            MEISAI.年度 = L年度_S.年度

            kanmoku.年度 = L年度_S.年度

            With meidat

                Select Case e.ColumnIndex
                    Case 1      '起票日
                        If Len(Trim(.CurrentRow.Cells(1).Value)) > 0 Then
                            strDate = LibMain.strDate(Trim(.CurrentRow.Cells(1).Value))
                        End If
                        If IsDate(strDate) Then
                            MEISAI.起票日 = LibMain.strDate(Trim(.CurrentRow.Cells(1).Value))
                        End If

                        ' The date is rewritten only for a year after 1950. Unlike in CellEndEdit,
                        ' List_VB(0) is called here whatever the year.
                        If Not Val(Format(MEISAI.起票日, "yyyy")) <= 1950 Then
                            If Not Object.Equals(.CurrentRow.Cells(1).Value, Format(MEISAI.起票日, "yyyy/MM/dd")) Then .CurrentRow.Cells(1).Value = Format(MEISAI.起票日, "yyyy/MM/dd")
                        End If
                        Call List_VB(0)

                    ' Column 2 needs no reformatting here; the amount cells are locked through
                    ' 入出_CHK in the other handlers.
                    Case 2

                    Case 3
                        If IsNumeric(.CurrentRow.Cells(3).Value) Then
                            kanmoku.款 = kanmanukiL(.CurrentRow.Cells(3).Value)
                            '入力項目を編集する
                            If Not Object.Equals(.CurrentRow.Cells(3).Value, skanma(kanmoku.款, 3, 0)) Then .CurrentRow.Cells(3).Value = skanma(kanmoku.款, 3, 0)
                        End If
                    Case 4
                        ' Column 3 is re-read so that kanmoku holds the 款 alongside the 項 being
                        ' formatted.
                        If IsNumeric(.CurrentRow.Cells(3).Value) Then
                            kanmoku.款 = kanmanukiL(.CurrentRow.Cells(3).Value)
                        End If
                        If IsNumeric(.CurrentRow.Cells(4).Value) Then
                            kanmoku.項 = kanmanukiL(.CurrentRow.Cells(4).Value)
                            '入力項目を編集する
                            If Not Object.Equals(.CurrentRow.Cells(4).Value, skanma(kanmoku.項, 3, 0)) Then .CurrentRow.Cells(4).Value = skanma(kanmoku.項, 3, 0)
                        End If
                    Case 8      '収入金額
                        ' F_err blocks reformatting when the row is not 収入. Unlike CellEndEdit,
                        ' this handler shows no message and does not reset the cell.
                        If Trim(.CurrentRow.Cells(2).Value) <> "収入" Then
                            F_err = 1
                        End If
                        If F_err = 0 And IsNumeric(.CurrentRow.Cells(8).Value) Then
                            MEISAI.収入金額 = kanmanukiL(.CurrentRow.Cells(8).Value)
                            If Not Object.Equals(.CurrentRow.Cells(8).Value, kanma(MEISAI.収入金額, 11, 0)) Then .CurrentRow.Cells(8).Value = kanma(MEISAI.収入金額, 11, 0)
                        End If
                    Case 9      '支出金額
                        If Trim(.CurrentRow.Cells(2).Value) <> "支出" Then
                            F_err = 1
                        End If
                        ' Both tests are evaluated because And does not short-circuit, and the
                        ' amount is reformatted only when both pass.
                        If F_err = 0 And IsNumeric(.CurrentRow.Cells(9).Value) Then
                            MEISAI.支出金額 = kanmanukiL(.CurrentRow.Cells(9).Value)
                            If Not Object.Equals(.CurrentRow.Cells(9).Value, kanma(MEISAI.支出金額, 11, 0)) Then .CurrentRow.Cells(9).Value = kanma(MEISAI.支出金額, 11, 0)
                        End If
                End Select
            End With

        Else

            MsgBox("編集できません。セルモードを変更して下さい。、下部の[行選択]をクリックし、[列選択]にして下さい。", MsgBoxStyle.Exclamation, "メッセージ")

        End If

    End Sub

#End Region

#Region " セルが変更モードになった時 "
    ''' <summary>
    ''' Commits column 0 as soon as it becomes dirty, so CellValueChanged fires without the user
    ''' leaving the cell.
    ''' </summary>
    Private Sub meidat_CurrentCellDirtyStateChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles meidat.CurrentCellDirtyStateChanged

        With meidat
            If .CurrentCellAddress.X = 0 Then
                If (.IsCurrentCellDirty) AndAlso (.IsCurrentCellDirty) Then
                    .CommitEdit(DataGridViewDataErrorContexts.Commit)
                End If
            End If
        End With

    End Sub
#End Region

#Region " セルをクリックした時や確定した時 "

    ''' <summary>
    ''' A right-click in FullRowSelect mode deletes the clicked row after confirmation, and in
    ''' CellSelect mode it only shows a message. Any other button returns the grid to cell
    ''' selection.
    ''' </summary>
    Private Sub meidat_CellMouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellMouseEventArgs) Handles meidat.CellMouseClick

        Dim MEISAI As LBasType.明細_F
        Dim G_ROW As Integer
        Dim F_err As Integer
        Dim W_STR As String = ""

        F_err = 0

        If e.Button = Windows.Forms.MouseButtons.Right Then

            If (meidat.SelectionMode = DataGridViewSelectionMode.FullRowSelect) Then

                '行選択モード時の処理
                If e.ColumnIndex >= 0 And e.RowIndex >= 0 Then
                    G_ROW = e.RowIndex
                    'デ−タのロード
                    Call LBasClear.明細_Clear(MEISAI)
                    ' 入出_CHK also resets the ReadOnly state of the clicked row's amount cells.
                    L入出 = 入出_CHK(G_ROW)
                    MEISAI.入出 = L入出

                    MEISAI.年度 = L年度_S.年度

                    F_err = 0
                    If IsNumeric(meidat.Rows(e.RowIndex).Cells(0).Value) Then
                        MEISAI.登録番号 = meidat.Rows(e.RowIndex).Cells(0).Value
                    End If

                    If IsDate(meidat.Rows(e.RowIndex).Cells(1).Value) Then
                        MEISAI.起票日 = Format(CDate(meidat.Rows(e.RowIndex).Cells(1).Value), "yyyy/MM/dd")
                    End If
                    ' This check is strict, so a year of 1950 passes here, even though CellEndEdit
                    ' and CellValueChanged do not reformat a 1950 date. A year of 1949 blocks the
                    ' deletion.
                    If Val(Format(MEISAI.起票日, "yyyy")) < 1950 Then
                        F_err = 1
                    End If

                    If IsNumeric(meidat.Rows(e.RowIndex).Cells(3).Value) Then
                        MEISAI.款 = meidat.Rows(e.RowIndex).Cells(3).Value
                    End If

                    If IsNumeric(meidat.Rows(e.RowIndex).Cells(4).Value) Then
                        MEISAI.項 = meidat.Rows(e.RowIndex).Cells(4).Value
                    End If
                    ' A 款 of 0 or a negative 項 blocks deletion. Example: 款 3 with 項 0 may be
                    ' deleted, but 款 0 may not.
                    If MEISAI.款 = 0 Or MEISAI.項 < 0 Then
                        F_err = 1
                    End If

                    ' The row must carry a nonzero 登録番号 and pass the checks above. The
                    ' confirmation defaults to No through DefaultButton2.
                    If MEISAI.登録番号 <> 0 And F_err = 0 Then
                        If MsgBox("登録番号 " & MEISAI.登録番号 & " の情報を削除しますか？", _
                                  MsgBoxStyle.Question Or MsgBoxStyle.YesNo Or MsgBoxStyle.DefaultButton2, "確認") = MsgBoxResult.Yes Then

                            ' SELECT_NO is set to -1 before 明細_GDEL. Only a result of 0 removes
                            ' the grid row, recomputes the totals and runs Data_更新, in that order.
                            MEISAI.SELECT_NO = -1
                            F_err = LBaseDel.明細_GDEL(MEISAI)

                            If F_err = 0 Then
                                Call Grid_DELSet(G_ROW)
                                Call GRID集計()
                                Call Data_更新(MEISAI)
                            End If

                        End If
                        G_ROW = -99
                    End If

                End If

            Else

                MsgBox("先に、下部の[列選択]をクリックし、[行選択]にして下さい。", MsgBoxStyle.Exclamation, "メッセージ")

            End If

        Else

            ' When Row_Chk is checked, a left or other non-right click unchecks it, relabels it as
            ' 列選択モード, colours it and switches the grid to CellSelect.
            If Row_Chk.Checked = True Then
                Row_Chk.Checked = False
                Row_Chk.Text = "列選択モード"
                Row_Chk.BackColor = Color.LightGoldenrodYellow
                meidat.SelectionMode = DataGridViewSelectionMode.CellSelect
            End If

        End If

    End Sub

#End Region


End Class
