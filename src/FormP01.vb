''' <summary>
''' Builds, edits and prints a yearly budget document through the meidat grid. When the form is
''' first shown, it opens its data sources in a fixed order and caches the current year, era name
''' and association name in three fields. It then builds the title and reloads any saved 予算書 rows
''' into the grid. OKButton regenerates 予算書 from 費目マスタ with per-款 totals for this year and the year
''' before. UPDButton rewrites 予算書 from the grid as edited, and PriButton copies 予算書 into the print
''' table before calling the report. Event_chk is cleared by each button and set by StopButton, so
''' printing can stop part way through.
''' </summary>
Public Class FormP01
    ''' <summary>
    ''' Created in Text_Act and used for the hover text on Row_Chk and OKButton.
    ''' </summary>
    Private ToolTip1 As ToolTip

    ''' <summary>
    ''' Current year record loaded in File_Open. Its 年度 drives every query on this form, and its
    ''' start date feeds the era conversion.
    ''' </summary>
    Private L年度_S As LBasType.年度_F
    ''' <summary>
    ''' Era number, era name and era-formatted date derived from the year's start date; only
    ''' Title_Dsp reads them, for the era-style title.
    ''' </summary>
    Private L和暦_S As LBasType.和暦_F
    ''' <summary>
    ''' Holds 自治会名 loaded in File_Open; an empty name ends start-up, so the other methods can rely
    ''' on it being set.
    ''' </summary>
    Private L名称_S As LBasType.名称_F

    Private EnKey_Chk As Integer = 0
    ''' <summary>
    ''' Cancel flag. Each action button sets it to 0, StopButton sets it from Stop_Chk, and
    ''' Data_PSet polls it after DoEvents, turning any nonzero value into -9999.
    ''' </summary>
    Private Event_chk As Integer = 0

    ''' <summary>
    ''' Six control slots, each set to 0 in FormP01_Load.
    ''' </summary>
    Private setting(5) As Integer
    '
    Private Function Grid_DELSet(ByVal SROW As Integer) As Integer
        ' Removes one row from meidat only and returns 0, or 1 when Rows.Remove throws, for
        ' example for an index outside the grid. 予算書 itself changes only when UPDButton runs
        ' Data_UPD over the rows that remain.
        Dim ERR_String As String = ""
        Grid_DELSet = 0
        With Me.meidat
            Try
                .Rows.Remove(.Rows(SROW))
            Catch ex As Exception
                ERR_String = Trim(ex.Message)
                Grid_DELSet = 1
            End Try
        End With
    End Function
    '
    Private Sub Grid_ADD(ByVal DA As LBasType.費目_F)
        ' Appends one display row in the eight-column order that Grid_Set creates and Data_UPD
        ' reads back by index, so reordering any one of the three breaks the other two.
        Dim wa As String = ""
        Dim wf As String = ""

        ' Any 入出 other than 1 is shown as income; Data_UPD maps only the text 支出 back to 1.
        wa = "収入"
        If DA.入出 = 1 Then wa = "支出"

        With Me.meidat
            ' Values are added by position. The 款 code is formatted with skanma and the three 款
            ' amounts with kanma, each at width 11.
            .Rows.Add( _
            CStr(DA.行番号), _
            wa, _
            skanma(DA.款, 3, 0), _
            Trim(DA.款費目名), _
            kanma(DA.款予算額, 11, 0), _
            kanma(DA.款前年予算額, 11, 0), _
            kanma(DA.款予算増減, 11, 0), _
            Trim(DA.説明) _
            )
        End With
    End Sub
    '
    Private Sub Grid_Clear()
        ' Columns are cleared as well as rows, so Grid_Set must rebuild the columns before any row
        ' can be added.
        With meidat
            .Columns.Clear()
            .Rows.Clear()
        End With
    End Sub
    '
    Private Sub Grid_Set()
        ' data
        ' column size
        Dim i As Integer              ' POINTER
        ' Rebuilds the grid's eight columns from scratch and, through Grid_Clear, discards any
        ' rows already shown. Data_Set and Data_Yread call it first, so each load starts from an
        ' empty grid.
        Dim CC As Integer = 0
        ' This is an upper bound, not a count: cols(7) gives eight slots, indexes 0 to 7, matching
        ' the eight columns filled below and the 0 To columncount loop.
        Dim columncount As Integer = 7  ' columncount
        Call Grid_Clear()
        Try
            meidat.Font = New Font("ＭＳ ゴシック", 10)
            meidat.SelectionMode = DataGridViewSelectionMode.CellSelect
            meidat.RowHeadersVisible = False
            ' Columns are not generated from a data source; rows arrive from Grid_ADD by position,
            ' so column position is what links the grid to the record fields.
            meidat.AutoGenerateColumns = False
            meidat.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.None
            'columncount
            Dim cols(columncount) As DataGridViewTextBoxColumn

            CC = 0
            cols(CC) = New DataGridViewTextBoxColumn()
            cols(CC).DataPropertyName = "行番号"
            cols(CC).HeaderText = "行番号" 'column head
            cols(CC).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            cols(CC).Width = 30 'width
            CC = CC + 1
            cols(CC) = New DataGridViewTextBoxColumn()
            cols(CC).DataPropertyName = "入出"
            cols(CC).HeaderText = "入出" 'column head
            cols(CC).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            cols(CC).Width = 40 'width
            CC = CC + 1
            cols(CC) = New DataGridViewTextBoxColumn()
            ' The 費目 column shows the 款 code. The next four columns show 款費目名, 款予算額, 款前年予算額 and
            ' 款予算増減, not the line-item values.
            cols(CC).DataPropertyName = "費目"
            cols(CC).HeaderText = "費目" 'column head
            cols(CC).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            cols(CC).Width = 40 'width
            CC = CC + 1
            cols(CC) = New DataGridViewTextBoxColumn()
            cols(CC).DataPropertyName = "費目名称"
            cols(CC).HeaderText = "費目名称" 'column head
            cols(CC).Width = 120 'width
            CC = CC + 1
            cols(CC) = New DataGridViewTextBoxColumn()
            cols(CC).DataPropertyName = "予算額"
            cols(CC).HeaderText = "予算額" 'column head
            cols(CC).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            cols(CC).Width = 110 'width
            CC = CC + 1
            cols(CC) = New DataGridViewTextBoxColumn()
            cols(CC).DataPropertyName = "前年予算額"
            cols(CC).HeaderText = "前年予算額" 'column head
            cols(CC).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            cols(CC).Width = 110 'width
            CC = CC + 1
            cols(CC) = New DataGridViewTextBoxColumn()
            cols(CC).DataPropertyName = "増減"
            cols(CC).HeaderText = "増減" 'column head
            cols(CC).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            cols(CC).Width = 110 'width
            CC = CC + 1
            cols(CC) = New DataGridViewTextBoxColumn()
            cols(CC).DataPropertyName = "説明"
            cols(CC).HeaderText = "説明" 'column head
            cols(CC).Width = 600 'width

            For i = 0 To columncount
                Me.meidat.Columns.Add(cols(i))
            Next

        Catch eg As Exception
            ' Any failure while building columns is shown with its full exception text, and the
            ' grid may be left with no columns.
            MessageBox.Show(eg.ToString, "Grid_Setで例外発生")
        End Try
    End Sub
    '
    Private Sub 年度_Dsp(ByVal DA As LBasType.年度_F)
        ' Shows the year padded to the text box's MaxLength, and the period as start ～ end with
        ' each date formatted yyyy/MM/dd.
        With TNendo
            .Text = skanma(DA.年度, .MaxLength, 0)
        End With
        '
        With THani
            .Text = Format(DA.開始年月日, "yyyy/MM/dd") + " ～ " + _
                    Format(DA.終了年月日, "yyyy/MM/dd")
        End With
    End Sub
    '
    Private Sub ManuButton_Click(ByVal sender As System.Object, _
                                 ByVal e As System.EventArgs) _
                             Handles ManuButton.Click
        Call HELP_Read(Me)
    End Sub
    '--------------------------------------------------------------------------------
    'rpt ﾌｧｲﾙを表示する
    '--------------------------------------------------------------------------------
    '
    '    Print_Out : 0=OK ELSE ERR
    '
    '---------------------------------
    Private Function Print_Out(ByVal PtblName As String, _
                               ByVal NameRPT As String) As Integer

        ' Passes the report file name and the print table name to Report.Report_Out, together with
        ' the fixed value 100, and returns whatever that call returns.
        Dim wReportOBJ As String

        Print_Out = 0
        wReportOBJ = ""
        wReportOBJ = NameRPT
        Print_Out = Report.Report_Out(wReportOBJ, 100, PtblName)
    End Function
    '--------------------------------------------------------------------------------
    '   sub data_check
    '--------------------------------------------------------------------------------
    Private Function Inp_Chk(ByRef DA As LBasType.費目_F) As Integer
        ' Builds the request record shared by the three action buttons. 年度 comes from the cached
        ' year, and 自治会名 comes from the whole TName title text, such as <年度>年度, two spaces, the
        ' name, two spaces and 予算書(案). It returns 1 after showing a message on the first failing
        ' check; the loop stops there, so at most one message appears.
        Dim i As Integer
        '
        Inp_Chk = 0
        '
        Call 費目_Clear(DA)
        '
        For i = 0 To 1
            Select Case i
                Case 0  '年度

                    ' A 年度 of 0 means no current year was loaded during start-up.
                    DA.年度 = L年度_S.年度
                    If DA.年度 = 0 Then
                        MsgBox("対象年度を設定して下さい。", MsgBoxStyle.Exclamation, "メッセージ")
                        Inp_Chk = 1
                    End If
                Case 1

                    With TName
                        ' TName is read-only and set only by Text_Act and Title_Dsp, so an empty
                        ' value here means the title was never built.
                        DA.自治会名 = Trim(.Text)
                    End With
                    '
                    If Len(Trim(DA.自治会名)) = 0 Then
                        MsgBox("自治会名を取得できません。", MsgBoxStyle.Exclamation, "メッセージ")
                        Inp_Chk = 1
                    End If
            End Select
            If Inp_Chk <> 0 Then Exit For
        Next
    End Function
    '--------------------------------------------------------------------------------
    '   sub 予算マスタ 取込
    '--------------------------------------------------------------------------------
    Private Function Data_Yread(ByVal DA As LBasType.費目_F) As Integer

        ' Reloads the saved 予算書 rows for DA.年度 into a freshly rebuilt grid, in 入出, 行番号, 款 order,
        ' without writing anything back. It returns 0 when at least one row was read, and 1 when
        ' none matched or the query failed.
        Dim W_DB As FormSrv.MDBDB_F

        Dim Yobi1 As Integer        '予備

        Dim SQLSTR As String

        'ｸｴﾘｰ
        Dim oleDbConn As System.Data.OleDb.OleDbConnection
        Dim oleDbCmd As OleDb.OleDbCommand
        Dim oleDbDr As OleDb.OleDbDataReader
        Dim wtable As String

        Dim w_rec As LBasType.費目_F
        Dim r, p As Integer
        Dim w9 As Long
        Dim w_title As String

        Data_Yread = 0
        r = 0
        p = 0
        Yobi1 = 0
        w9 = 0


        ' ﾀｲﾄﾙ
        w_title = "予算書"

        '追加処理
        Call Access_JetSET(W_DB)
        ' Grid_Set runs before the query, so the grid is emptied even when no rows come back.
        Call Grid_Set()

        wtable = "予算書"
        SQLSTR = " SELECT * "
        SQLSTR = SQLSTR & " FROM " & wtable
        ' The ? placeholder is positional under OleDb, so the single parameter added below fills
        ' it whatever its name.
        SQLSTR = SQLSTR & " WHERE 年度 = ?"
        SQLSTR = SQLSTR & " ORDER BY 入出,行番号,款"

        Try
            oleDbConn = New System.Data.OleDb.OleDbConnection(W_DB.MDB_DBConection)
            oleDbCmd = New OleDb.OleDbCommand(SQLSTR, oleDbConn)
            oleDbCmd.Parameters.AddWithValue("@年度", DA.年度)
            ' A timeout of 0 lets the query run with no time limit.
            oleDbCmd.CommandTimeout = 0
            'ｵｰﾌﾟﾝ
            oleDbConn.Open()
            oleDbDr = oleDbCmd.ExecuteReader()
            ' r starts as failure, and the first successful Read clears it, so an empty result
            ' returns 1.
            r = 1
            Do While oleDbDr.Read()

                'DB情報取得
                r = 0
                Call 予算_Copy(w_rec, oleDbDr)

                Call Grid_ADD(w_rec)

            Loop
            ' 後処理()
            oleDbDr.Close()

            ' 切断
            oleDbConn.Close()
            ' Detaches the command from the connection that has just been closed.
            With oleDbCmd
                .Connection = Nothing
                .Transaction = Nothing
            End With

            w_rec.ER_String = ""

        Catch ex As Exception
            ' SQL実行に失敗
            r = 1
            w_rec.ER_String = ex.Message
            '実行時メッセージ
            MessageBox.Show(w_rec.ER_String, "メッセージ")


            ' The reader and connection may not exist if the failure came from creating them, so
            ' each is closed only if it is set.
            If oleDbDr IsNot Nothing Then oleDbDr.Close()
            If oleDbConn IsNot Nothing Then oleDbConn.Close()
        End Try
        Data_Yread = r
        Exit Function

    End Function
    '--------------------------------------------------------------------------------
    '   sub 費目マスタ 取込
    '--------------------------------------------------------------------------------
    Private Function Data_Set(ByVal DA As LBasType.費目_F) As Integer

        ' Regenerates 予算書 for DA.年度 from 費目マスタ, ordered by 入出, 款, 項. Each source record produces
        ' two numbered rows, written to both the table and the grid: the record itself and a
        ' spacer copy. The first record of each new 款 carries that 款's totals for this year and
        ' the year before, plus their difference. It returns 0 on success, 1 on an empty source or
        ' query failure, or the first nonzero 予算書_GINS result.
        Dim W_DB As FormSrv.MDBDB_F

        Dim SQLSTR As String

        'ｸｴﾘｰ
        Dim oleDbConn As System.Data.OleDb.OleDbConnection
        Dim oleDbCmd As OleDb.OleDbCommand
        Dim oleDbDr As OleDb.OleDbDataReader
        Dim wtable As String

        Dim w_rec As LBasType.費目_F
        Dim wm_zen, w_zen, w_kon, w_row As LBasType.費目_F
        Dim w_kuri As LBasType.繰越_F
        Dim r, p As Integer
        Dim w9 As Long
        Dim w_title As String
        Dim wA, wB As Integer

        Data_Set = 0
        r = 0
        p = 0
        wA = 0
        wB = 0
        w9 = 0
        ' ﾀｲﾄﾙ
        w_title = "予算書"

        '追加処理
        Call Access_JetSET(W_DB)

        ' 点検ｽｷｯﾌﾟ
        If JichiH001_Max(w_title, DA) > 0 Then
            ' When JichiH001_Max reports existing 予算書 data for the year, JichiH001_UPDEL is called
            ' before new rows are numbered from 1. OKButton_Click has already asked the user to
            ' confirm in that case.
            r = JichiH001_UPDEL(w_title, DA)
        End If
        ' Row numbers start at 1 and rise by one for every inserted row, spacers included: the
        ' first source record becomes rows 1 and 2, the second becomes rows 3 and 4.
        w9 = 1
        Call Grid_Set()


        wtable = "費目マスタ"
        SQLSTR = " SELECT * "
        SQLSTR = SQLSTR & " FROM " & wtable
        SQLSTR = SQLSTR & " WHERE 年度 = ?"
        SQLSTR = SQLSTR & " ORDER BY 入出,款,項"
        ' wm_zen only remembers the previous 款 for the group break. Clearing it first makes the
        ' first record compare against the cleared value.
        Call 費目_Clear(wm_zen)

        Try
            oleDbConn = New System.Data.OleDb.OleDbConnection(W_DB.MDB_DBConection)
            oleDbCmd = New OleDb.OleDbCommand(SQLSTR, oleDbConn)
            oleDbCmd.Parameters.AddWithValue("@年度", DA.年度)
            oleDbCmd.CommandTimeout = 0
            'ｵｰﾌﾟﾝ
            oleDbConn.Open()
            oleDbDr = oleDbCmd.ExecuteReader()
            r = 1
            Do While oleDbDr.Read()
                'DB情報取得
                r = 0
                Call 費目_Copy(w_rec, oleDbDr)
                ' The group break tests 款 alone; the ORDER BY keeps the records of one 款 together
                ' within each 入出.
                If wm_zen.款 <> w_rec.款 Then
                    wm_zen.款 = w_rec.款
                    Call 費目_Clear(w_kon)
                    w_kon.年度 = w_rec.年度
                    w_kon.入出 = w_rec.入出
                    w_kon.款 = w_rec.款
                    ' 款金額_Ginput fills 款予算額 for the 年度, 入出 and 款 set just above.
                    wA = 款金額_Ginput(w_kon)
                    Call 費目_Clear(w_zen)
                    ' Same lookup for the previous year. For example, 120000 this year and 100000
                    ' last year gives a 款予算増減 of 20000, while a drop from 100000 to 80000 gives
                    ' -20000.
                    w_zen.年度 = w_rec.年度 - 1
                    w_zen.入出 = w_rec.入出
                    w_zen.款 = w_rec.款
                    wA = 款金額_Ginput(w_zen)
                    w_rec.款予算額 = w_kon.款予算額
                    w_rec.款前年予算額 = w_zen.款予算額
                    w_rec.款予算増減 = w_rec.款予算額 - w_rec.款前年予算額

                    '1.472 2023/03/18 前年繰越項目を取り込む ---------------------
                    If w_rec.前年繰越費目 = 1 Then
                        ' For a record flagged 前年繰越費目 = 1, a zero return from 繰越_Ginput replaces
                        ' both 予算額 and 決算額 with 前年繰越額; a nonzero return leaves the copied amounts.
                        ' This check sits inside the new-款 branch.
                        w_kuri.年度 = w_rec.年度
                        If 繰越_Ginput(w_kuri) = 0 Then
                            w_rec.予算額 = w_kuri.前年繰越額
                            w_rec.決算額 = w_kuri.前年繰越額
                        End If
                    End If
                    '1.472 2023/03/18 前年繰越項目を取り込む ---------------------

                Else
                    ' For a record that is not the first of its 款, the totals and the 款 name are
                    ' blanked, so each group shows them once.
                    w_rec.款予算額 = 0
                    w_rec.款前年予算額 = 0
                    w_rec.款予算増減 = 0
                    w_rec.款費目名 = ""
                    w_row = w_rec
                End If
                ' 出力 = 0 blanks the line-item name. Otherwise 説明 is rebuilt from that name,
                ' wrapped by Moji_Wari at 50.
                If w_rec.出力 = 0 Then
                    w_rec.項費目名 = ""
                Else
                    wB = Moji_Len(Trim(w_rec.項費目名))
                    ' Income rows, and expense rows with a 予算額 of 0, get only the Moji_Wari text.
                    ' Expense rows with an amount get that text, one space, and the
                    ' kanma-formatted 予算額.
                    If w_rec.入出 = 0 Or w_rec.予算額 = 0 Then
                        w_rec.説明 = Moji_Wari(Trim(w_rec.項費目名), 1, 50, p)
                    Else
                        p = 0
                        w_rec.説明 = Moji_Wari(Trim(w_rec.項費目名), 1, 50, p) + Space(1) + Trim(kanma(w_rec.予算額, 10, 0))
                    End If
                End If
                w_row = w_rec
                w_row.行番号 = w9
                '新規
                r = 予算書_GINS(w_row)
                ' A failed insert stops the loop, and r keeps that result as the return value.
                If r <> 0 Then
                    Exit Do
                End If
                Call Grid_ADD(w_row)
                w9 = w9 + 1
                ' The second row is a spacer with the same 年度, 入出 and 款 as the first, but with the
                ' totals zeroed and 説明 cleared. Its 款 is still nonzero, so Data_UPD writes it back
                ' as well.
                w_row.款予算額 = 0
                w_row.款前年予算額 = 0
                w_row.款予算増減 = 0
                w_row.款費目名 = ""
                w_row.説明 = ""
                w_row.行番号 = w9
                '新規
                r = 予算書_GINS(w_row)
                If r <> 0 Then
                    Exit Do
                End If
                Call Grid_ADD(w_row)
                w9 = w9 + 1
            Loop
            ' 後処理()
            oleDbDr.Close()
            ' 切断
            oleDbConn.Close()
            With oleDbCmd
                .Connection = Nothing
                .Transaction = Nothing
            End With
            w_rec.ER_String = ""
        Catch ex As Exception
            ' SQL実行に失敗
            r = 1
            w_rec.ER_String = ex.Message
            '実行時メッセージ
            MessageBox.Show(w_rec.ER_String, "メッセージ")
            If oleDbDr IsNot Nothing Then oleDbDr.Close()
            If oleDbConn IsNot Nothing Then oleDbConn.Close()
        End Try
        Data_Set = r
        Exit Function

    End Function
    '--------------------------------------------------------------------------------
    'sub data_update() グリットの情報を更新
    '--------------------------------------------------------------------------------
    '
    Private Function Data_UPD(ByVal DA As LBasType.費目_F) As Integer

        ' Rewrites 予算書 for DA.年度 from the grid as shown, so cell edits and rows removed with
        ' right-click take effect here. Each row's cells are read back by column index into a
        ' cleared record, and rows are renumbered from 1 in grid order. The first nonzero 予算書_GINS
        ' result stops the loop and is returned.
        Dim W_DB As FormSrv.MDBDB_F
        Dim w_row As LBasType.費目_F
        Dim w As String
        Dim i, j, p As Integer

        data_UPD = 0
        i = 0
        j = 0
        p = 0
        Dim w9 As Long = 1
        Dim w_title As String = "予算書"
        w = ""
        '追加処理
        Call Access_JetSET(W_DB)

        ' As in Data_Set, JichiH001_UPDEL is called when JichiH001_Max reports existing data,
        ' before the grid rows are inserted.
        If JichiH001_Max(w_title, DA) > 0 Then
            data_UPD = JichiH001_UPDEL(w_title, DA)
        End If

        With meidat

            For i = 0 To .RowCount - 1

                Call 費目_Clear(w_row)

                w_row.年度 = DA.年度

                j = i : p = 0
                ' A non-numeric cell is skipped and leaves the field as 費目_Clear set it; a numeric
                ' cell is turned into the field value by kanmanukiL.
                If IsNumeric(.Item(p, j).Value) Then
                    w_row.行番号 = kanmanukiL(.Item(p, j).Value)
                End If

                p = 1   '入出
                w_row.入出 = 0
                ' Only the exact text 支出 maps to 1; 収入, a blank cell or anything else becomes 0.
                If Len(Trim(.Item(p, j).Value)) > 0 Then
                    w = Trim(.Item(p, j).Value)
                    If Trim(w) = ("支出") Then
                        '支出
                        w_row.入出 = 1
                    End If
                End If

                p = 2   '款
                If IsNumeric(.Item(p, j).Value) Then
                    w_row.款 = kanmanukiL(.Item(p, j).Value)
                End If
                p = 3   '款費目名
                w_row.款費目名 = Trim(.Item(p, j).Value)
                p = 4   '款予算額
                If IsNumeric(.Item(p, j).Value) Then
                    w_row.款予算額 = kanmanukiL(.Item(p, j).Value)
                End If
                p = 5  '款前年予算額
                If IsNumeric(.Item(p, j).Value) Then
                    w_row.款前年予算額 = kanmanukiL(.Item(p, j).Value)
                End If
                p = 6  '款予算増減
                If IsNumeric(.Item(p, j).Value) Then
                    w_row.款予算増減 = kanmanukiL(.Item(p, j).Value)
                End If
                p = 7  '説明
                w_row.説明 = Trim(.Item(p, j).Value)

                ' Rows whose 款 is 0 are not written and use no row number. For example, grid rows
                ' with 款 5, 0 and 5 are stored as rows 1 and 2.
                If w_row.款 <> 0 Then
                    ' The stored 行番号 comes from w9, replacing the number read from the first cell.
                    w_row.行番号 = w9
                    '新規
                    data_UPD = 予算書_GINS(w_row)
                    If data_UPD <> 0 Then
                        Exit For
                    End If
                    w9 = w9 + 1
                End If
            Next i
        End With    ' 予算書
    End Function
    '--------------------------------------------------------------------------------
    'sub data_Pset() 予算書セット
    '--------------------------------------------------------------------------------

    Private Function Data_PSet(ByVal DA As LBasType.費目_F) As Integer

        ' Copies every 予算書 row for DA.年度 into the print table named by w_title, in 行番号, 入出, 款
        ' order. Each row is stamped with the title text and a print sequence number. It returns 0
        ' on success, 1 on an empty source or query failure, the first nonzero 予算_GPINS result, or
        ' -9999 when the user stops the run.
        Dim W_DB As FormSrv.MDBDB_F
        Dim SQLSTR As String
        Dim r As Integer

        'ｸｴﾘｰ
        Dim oleDbConn As System.Data.OleDb.OleDbConnection
        Dim oleDbCmd As OleDb.OleDbCommand
        Dim oleDbDr As OleDb.OleDbDataReader
        Dim wtable As String
        Dim w_rec As LBasType.費目_F
        Dim w_row As LBasType.費目_F
        Dim p, i As Integer
        Dim w9 As Long
        Dim w_title As String

        Data_PSet = 0
        p = 0
        i = 0
        w9 = 0

        'ﾀｲﾄﾙ
        w_title = "予算書"

        '追加処理
        Call Access_JetSET(W_DB)

        ' When JichiP00_Max reports existing print data for the title, JichiP00_UPDEL is called
        ' before the new rows are numbered.
        If JichiP00_Max(w_title) > 0 Then
            r = JichiP00_UPDEL(w_title)
        End If

        ' 印刷登録番号 runs 1, 2, 3 in read order, independent of 行番号.
        w9 = 1 '印刷登録番号
        wtable = "予算書"
        SQLSTR = " SELECT * "
        SQLSTR = SQLSTR & " FROM " & wtable
        SQLSTR = SQLSTR & " WHERE 年度 = ?"
        SQLSTR = SQLSTR & " ORDER BY 行番号,入出,款"

        Try
            oleDbConn = New System.Data.OleDb.OleDbConnection(W_DB.MDB_DBConection)
            oleDbCmd = New OleDb.OleDbCommand(SQLSTR, oleDbConn)
            oleDbCmd.Parameters.AddWithValue("@年度", DA.年度)
            oleDbCmd.CommandTimeout = 0
            'ｵｰﾌﾟﾝ
            oleDbConn.Open()
            oleDbDr = oleDbCmd.ExecuteReader()
            r = 1
            Do While oleDbDr.Read()
                'DB情報取得
                r = 0
                Call 予算_Copy(w_rec, oleDbDr)
                '追加設定
                w_row = w_rec
                With w_row
                    ' 自治会名 receives the TName title text read by Inp_Chk, not the bare association
                    ' name held in L名称_S.
                    .自治会名 = Trim(DA.自治会名)
                    .印刷登録番号 = w9
                End With
                '新規
                r = 予算_GPINS(w_title, w_row)
                If r <> 0 Then
                    Exit Do
                End If
                ' DoEvents lets a StopButton click run its handler during this loop. The other
                ' action buttons are disabled by PriButton_Click, so StopButton is the way to
                ' interrupt. A nonzero Event_chk ends the copy with -9999, which skips printing.
                Application.DoEvents() '処理中断
                If Event_chk <> 0 Then
                    r = -9999
                    Exit Do
                End If
                w9 = w9 + 1
            Loop
            ' 後処理()
            oleDbDr.Close()
            ' 切断
            oleDbConn.Close()
            With oleDbCmd
                .Connection = Nothing
                .Transaction = Nothing
            End With
            w_rec.ER_String = ""

        Catch ex As Exception
            ' SQL実行に失敗
            r = 1
            w_rec.ER_String = ex.Message
            '実行時メッセージ
            MessageBox.Show(w_rec.ER_String, "メッセージ")

            If oleDbDr IsNot Nothing Then oleDbDr.Close()
            If oleDbConn IsNot Nothing Then oleDbConn.Close()
        End Try
        Data_PSet = r
        Exit Function

    End Function
    '-----------------------------------------------------------------------
    '    button control
    '-----------------------------------------------------------------------
    Private Sub Button_VB(ByVal mode As Boolean)
        '
        Me.OKButton.Enabled = mode
        ' Enables or disables OKButton, UPDButton, PriButton and EndButton as one group.
        ' StopButton is handled separately because it must stay usable while the others are off.
        Me.UPDButton.Enabled = mode
        Me.PriButton.Enabled = mode
        Me.EndButton.Enabled = mode
    End Sub
    '-----------------------------------------------------------------------
    'sub dsp_read
    '-----------------------------------------------------------------------
    Private Sub Title_Read(ByRef DA As LBasType.費目_F)

        ' Copies the title text into DA.自治会名, as Inp_Chk does.
        With TName
            DA.自治会名 = Trim(.Text)
        End With
    End Sub
    '-----------------------------------------------------------------------
    '    sub dsp_read
    '-----------------------------------------------------------------------
    Private Sub Title_Dsp()
        '
        Dim i As Integer

        ' Builds the TName title from the cached era, year and name. With Title_Chk1 unchecked it
        ' uses the era name plus part of 和暦日付, and with it checked it uses the Western 年度. Both
        ' forms end with two spaces, the association name, two spaces and 予算書(案).
        i = 0
        With Me.Title_Chk1
            If .Checked Then
                i = 1
            End If
        End With
        '
        With Me.TName
            Select Case i
                Case 0
                    ' Only the first two characters of 和暦日付 are used as the year number after the
                    ' era name.
                    .Text = Trim(L和暦_S.和暦名) + _
                            Microsoft.VisualBasic.Left(L和暦_S.和暦日付, 2) + "年度" + _
                            Space(2) + Trim(L名称_S.自治会名) + _
                            Space(2) + "予算書(案)"
                Case 1
                    .Text = L年度_S.年度 & "年度" + _
                            Space(2) + Trim(L名称_S.自治会名) + _
                            Space(2) + "予算書(案)"
            End Select
        End With
    End Sub
    '-----------------------------------------------------------------------
    '    sub ﾌｧｲﾙ open
    '-----------------------------------------------------------------------
    Private Function File_Open() As Integer
        ' Runs the start-up steps in order and stops at the first one that leaves r nonzero,
        ' returning that value so FormP01_Shown can close the form. The era lookup and the title
        ' need the year from step 1, and step 8 uses the year and 入出 placed in oraconndada at step
        ' 6. Steps that do not assign r pass on the 0 left by the step before.
        Dim oraconndada As LBasType.費目_F
        Dim i, r As Integer
        Dim wrk_fname As String = ""
        Dim wtable As String = ""
        Dim SET_tuki As Integer = 0
        Dim Sysdt As Date = CDate("00:00:00")

        File_Open = 0
        i = 0
        For i = 0 To 8

            Select Case i

                Case 0

                    Call 年度_Clear(L年度_S)
                    ' Each _Open result is treated as a status: any nonzero value ends start-up.
                    r = JichiHDAO03_Open(wrk_fname, 0)

                Case 1

                    ' SELECT_NO and NOW_FLG are set to 1 before the lookup. A nonzero result shows
                    ' the message and, because r is nonzero, ends start-up.
                    L年度_S.SELECT_NO = 1
                    L年度_S.NOW_FLG = 1
                    r = 年度_Ginput(L年度_S)
                    If r <> 0 Then
                        MsgBox("対象年度を設定して下さい。", MsgBoxStyle.Exclamation, "メッセージ")
                    End If

                Case 2
                    Call 年度_Dsp(L年度_S)

                Case 3
                    Call 和暦_Clear(L和暦_S)
                    r = 和暦DAO_Open(wrk_fname, 0)

                    ' The era number is derived from the year's start date, and the era name from
                    ' that number; Title_Dsp uses both.
                    L和暦_S.年号NO = 和暦_Retdb(L年度_S.開始年月日, L和暦_S.和暦日付, 1)
                    L和暦_S.和暦名 = 和号_Ret(L和暦_S.年号NO)

                Case 4

                    r = JichiHDAO05_Open(wrk_fname, 0)
                    If r = 0 Then
                        r = 名称_Ginput(L名称_S)
                        ' A successful read that returns a blank name is treated as failure, so
                        ' the form never opens without a title.
                        If Len(Trim(L名称_S.自治会名)) = 0 And r = 0 Then
                            r = 1
                        End If
                    End If
                    If r <> 0 Then
                        MsgBox("自治会名称を先に登録して下さい。", MsgBoxStyle.Exclamation, "メッセージ")
                    Else
                        Call Title_Dsp()
                    End If

                Case 5

                    r = JichiHDAO04_Open(wrk_fname, 0)

                Case 6

                    r = JichiHDAO01_Open(wrk_fname, 0)
                    ' oraconndada becomes the request used at step 8; OGATA_INOUT supplies its 入出.
                    oraconndada.入出 = OGATA_INOUT
                    oraconndada.年度 = L年度_S.年度
                    '
                Case 7

                    r = JichiHDAO11_Open(wrk_fname, 0)

                Case 8
                    wrk_fname = "予算書"

                    ' Saved 予算書 data for the year is loaded into the grid only when JichiH001_Max
                    ' finds some. Otherwise r keeps the 0 from step 7, and the grid keeps only its
                    ' columns.
                    If JichiH001_Max(wrk_fname, oraconndada) > 0 Then
                        'データがある場合
                        r = Data_Yread(oraconndada)
                    End If

            End Select
            If r <> 0 Then
                Exit For
            End If
        Next
        File_Open = r
    End Function
    '--------------------------------------------------------------------------
    ' sub  file open()
    '--------------------------------------------------------------------------
    Private Function File_POpen() As Integer

        ' Only step 0 does any work; step 1 passes the r from step 0 through unchanged.
        Dim ora_conn As String = ""
        Dim i, r As Integer
        Dim wrk_fname As String = ""
        File_POpen = 0

        For i = 0 To 1

            Select Case i

                Case 0

                    r = JichiPDAO02_Open(ora_conn, 0)


            End Select
            If r <> 0 Then
                Exit For
            End If
        Next
        File_POpen = r
    End Function
    '--------------------------------------------------------------------------
    ' sub  package init
    '--------------------------------------------------------------------------
    Private Sub Text_Act()

        ' Sets the initial text, colours and checked states, and gives the controls consecutive
        ' TabIndex values from 0 with TabStop off, so the Tab key does not move between them.
        Dim i As Integer
        '
        Me.ToolTip1 = New ToolTip

        i = 0
        With Me.Row_Chk
            .Text = "列選択モード"
            .Checked = False
            .BackColor = Color.LightGoldenrodYellow
            '
            .TabIndex = i
            .TabStop = False
            i = i + 1
        End With

        ' Row_Chk's tooltip reuses the text of LBL0.
        Me.ToolTip1.SetToolTip(Me.Row_Chk, LBL0.Text)

        With TName
            .Text = ""
            .TabIndex = i
            .TabStop = False
            .ReadOnly = True
            i = i + 1
        End With
        '
        With Me.OKButton
            .TabIndex = i
            .TabStop = False
            i = i + 1
        End With
        '
        Me.ToolTip1.SetToolTip(Me.OKButton, "費目マスタに入力済みの[予算額]及び[前年予算額]の取り込みと[増減額]計算を行い[予算書]テーブルを新規作成します。")
        '
        With Me.PriButton
            .TabIndex = i
            .TabStop = False
            i = i + 1
        End With
        '
        With Me.EndButton
            .TabIndex = i
            .TabStop = False
            i = i + 1
        End With
        ' 2021/11/22
        With Me.StopButton
            .TabIndex = i
            .TabStop = False
            i = i + 1
        End With
        With Me.ManuButton
            .TabIndex = i
            .TabStop = False
            i = i + 1
        End With
        '
        With TNendo
            .Text = ""
            .TabIndex = i
            .TabStop = False
            .ReadOnly = True
            i = i + 1
        End With
        With THani
            .Text = ""
            .TabIndex = i
            .TabStop = False
            .ReadOnly = True
            i = i + 1
        End With
        ' The title checkboxes start with era style on and Western style off, matching the default
        ' branch of Title_Dsp.
        With Title_Chk0   '和暦
            .Checked = True
            .BackColor = Color.LightSalmon
            '
            .TabIndex = i
            .TabStop = False
            i = i + 1
        End With
        With Title_Chk1
            .Checked = False
            .BackColor = Color.Cyan
            .TabIndex = i
            .TabStop = False
            i = i + 1
        End With
        ' INOUT_Chk starts off, so printing uses 予算書.rpt until it is checked.
        With INOUT_Chk
            .Text = "OFF"
            .Checked = False
            .BackColor = Color.Wheat
            .TabIndex = i
            .TabStop = False
            i = i + 1
        End With
    End Sub
    '--------------------------------------------------------------------------------
    'sub EndButton_MouseDown
    '--------------------------------------------------------------------------------
    Private Sub EndButton_MouseDown(ByVal sender As Object, _
                                    ByVal e As System.Windows.Forms.MouseEventArgs) Handles EndButton.MouseDown

        ' Turning off CausesValidation on mouse-down lets Click, and so Close, run even when the
        ' focused control would fail validation.
        With Me.EndButton
            .CausesValidation = False

        End With

    End Sub
    '--------------------------------------------------------------------------------
    '    sub EndButton_Click
    '--------------------------------------------------------------------------------
    Private Sub EndButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles EndButton.Click
        Me.Close()
    End Sub
    '--------------------------------------------------------------------------
    'sub form_load()
    '--------------------------------------------------------------------------
    Private Sub FormP01_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Prepares the form before it appears. The wait cursor set here stays until FormP01_Shown
        ' has finished opening the data.
        Dim i As Integer = 0
        '2015/01/04
        ' 制御情報初期化
        For i = 0 To 5
            setting(i) = 0
        Next
        Call Form_Set(Me, 2)
        Call Text_Act()

        ' Columns exist from the start, before File_Open may call Data_Yread, which rebuilds them
        ' anyway.
        Call Grid_Set()
        ' StopButton is enabled only while PriButton_Click is printing.
        Me.StopButton.Enabled = False
        Call Button_VB(True)

        Me.Cursor = Cursors.WaitCursor

    End Sub
    '--------------------------------------------------------------------------
    'sub form_shown
    '--------------------------------------------------------------------------
    Private Sub FormP01_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Shown
        ' Runs the data start-up once the form is visible: File_Open first, then File_POpen only
        ' if File_Open returned 0. Any nonzero result closes the form, so no action button can run
        ' without a year and a name.
        Dim i, r As Integer
        '
        i = 0
        For i = 0 To 1
            Select Case i
                Case 0

                    r = File_Open()

                Case 1
                    r = File_POpen()
            End Select
            If r <> 0 Then
                Exit For
            End If
        Next
        Me.Cursor = Cursors.Default

        If r <> 0 Then
            Me.Close()
        Else
            ' Errors from Focus are ignored, so focusing cannot stop a form that started up
            ' successfully.
            On Error Resume Next
            Me.PriButton.Focus()

        End If

    End Sub
    '-----------------------------------------------------------------------
    ' sub pributton_click()'【印　刷】
    '-----------------------------------------------------------------------
    Private Sub PriButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PriButton.Click

        ' Prints the budget. It validates with Inp_Chk, copies 予算書 into the print table with
        ' Data_PSet, and runs the report only when that returned 0.
        Dim w_rec As LBasType.費目_F
        Dim PtblName As String = ""
        Dim Rptname As String = ""
        Dim r As Integer = 0

        PtblName = "予算書"
        Rptname = "\予算書.rpt"

        ' When INOUT_Chk is on, the 予算書改.rpt layout is used instead.
        If INOUT_Chk.Checked Then
            Rptname = "\予算書改.rpt"
        End If
        ' The cancel flag is cleared before each run, so a stop left over from an earlier run
        ' cannot end this one.
        Event_chk = 0
        If Inp_Chk(w_rec) <> 0 Then Exit Sub
        Me.Cursor = Cursors.WaitCursor
        ' StopButton is enabled while the other buttons are off, making it the only button that
        ' can interrupt Data_PSet.
        Me.StopButton.Enabled = True
        Call Button_VB(False)
        r = Data_PSet(w_rec)
        ' -9999 comes only from the Event_chk check in Data_PSet.
        If r = -9999 Then
            MsgBox("ユーザーにより中止されました。", MsgBoxStyle.Exclamation, "メッセージ")
        End If
        If r = 0 Then Call Print_Out(PtblName, Rptname)
        Me.Cursor = Cursors.Default
        Me.StopButton.Enabled = False
        Call Button_VB(True)

    End Sub
    '--------------------------------------------------------------------------------
    '   sub   [予算書新規作成]
    '--------------------------------------------------------------------------------
    Private Sub OKButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OKButton.Click
        ' Regenerates 予算書 from 費目マスタ. If data already exists for the year the user must confirm;
        ' DefaultButton2 makes No the default, and 6 is the value MsgBox returns for Yes.
        Dim w_rec As LBasType.費目_F
        Dim r As Integer = 0
        Dim mjimoku_ok As Integer
        Dim wtitle As String = ""

        wtitle = "予算書" : Event_chk = 0

        If Inp_Chk(w_rec) <> 0 Then Exit Sub

        If JichiH001_Max(wtitle, w_rec) > 0 Then
            mjimoku_ok = MsgBox("現在の情報をクリアし、新規情報として取り込みますか？。", _
                    MsgBoxStyle.YesNo Or MsgBoxStyle.Question Or MsgBoxStyle.DefaultButton2, "確認")
        Else
            ' With no existing data, the rebuild goes ahead without asking.
            mjimoku_ok = 6  'OK
        End If
        If mjimoku_ok = 6 Then

            Me.Cursor = Cursors.WaitCursor
            Call Button_VB(False)
            r = Data_Set(w_rec)

            Me.Cursor = Cursors.Default
            Call Button_VB(True)

        End If
    End Sub
    '--------------------------------------------------------------------------------
    '   sub   [予算書編集更新]
    '--------------------------------------------------------------------------------
    Private Sub UPDButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles UPDButton.Click
        ' Writes the grid back to 予算書 through Data_UPD, after the same year and title checks that
        ' the other buttons make.
        Dim w_rec As LBasType.費目_F

        Dim r As Integer = 0
        Event_chk = 0

        If Inp_Chk(w_rec) <> 0 Then Exit Sub

        Me.Cursor = Cursors.WaitCursor
        Call Button_VB(False)
        r = Data_UPD(w_rec)

        Me.Cursor = Cursors.Default
        Call Button_VB(True)

    End Sub
    '-----------------------------------------------------------------------
    ' sub  Titolo     [列選択モード]
    '-----------------------------------------------------------------------
    Private Sub Row_Chk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Row_Chk.Click
        ' This checkbox is the only way into full-row selection, which the right-click delete in
        ' the grid requires.
        With Me.Row_Chk
            If Not .Checked Then
                .Text = "列選択モード"
                .BackColor = Color.LightGoldenrodYellow
                meidat.SelectionMode = DataGridViewSelectionMode.CellSelect
            Else
                .Text = "行選択モード"
                .BackColor = Color.Gold
                meidat.SelectionMode = DataGridViewSelectionMode.FullRowSelect
            End If

        End With
    End Sub
    '-----------------------------------------------------------------------
    '    grid データの更新(DELETE)
    '-----------------------------------------------------------------------
    Private Sub meidat_CellMouseClick(ByVal sender As Object, _
                                     ByVal e As System.Windows.Forms.DataGridViewCellMouseEventArgs) _
                                     Handles meidat.CellMouseClick

        ' In cell mode, a right-click only tells the user to switch modes, and any other click
        ' drops back to cell mode. In row mode, a right-click on a row asks for confirmation and
        ' removes the row from the grid only; Data_UPD must run before 予算書 changes.
        If Me.meidat.SelectionMode <> DataGridViewSelectionMode.FullRowSelect Then
            If e.Button = System.Windows.Forms.MouseButtons.Right Then

                MsgBox("先に、下部の[列選択]をクリックし、[行選択]にして下さい。", MsgBoxStyle.Exclamation, "メッセージ")
            Else
                With Me.Row_Chk
                    If .Checked Then
                        .Checked = False
                        .Text = "列選択モード"
                        .BackColor = Color.LightGoldenrodYellow
                        meidat.SelectionMode = DataGridViewSelectionMode.CellSelect
                    End If
                End With

            End If
            Exit Sub
        End If
        '右クリックなら
        If e.Button = System.Windows.Forms.MouseButtons.Right Then

            '右クリック時メソッド()
            If e.ColumnIndex >= 0 And e.RowIndex >= 0 Then
                Dim wrow As Integer
                Dim myrec As LBasType.費目_F
                wrow = e.RowIndex
                Call 費目_Clear(myrec)
                '行番号取得
                With meidat
                    ' The row number is read from the first cell, and only a nonzero number leads
                    ' to the delete prompt.
                    If IsNumeric(.Rows(e.RowIndex).Cells(0).Value) Then
                        myrec.行番号 = .Rows(e.RowIndex).Cells(0).Value
                    End If

                End With
                If myrec.行番号 <> 0 Then
                    If MsgBox("行番号 " & myrec.行番号 & " の情報を削除しますか？", _
                                        MsgBoxStyle.YesNo Or MsgBoxStyle.Question Or MsgBoxStyle.DefaultButton2, "確認") = MsgBoxResult.Yes Then
                        Call Grid_DELSet(wrow)

                    End If
                    wrow = -99

                End If
            End If
        Else
            With Me.Row_Chk
                If .Checked Then
                    .Checked = False
                    .Text = "列選択モード"
                    .BackColor = Color.LightGoldenrodYellow
                    meidat.SelectionMode = DataGridViewSelectionMode.CellSelect
                End If
            End With

        End If
    End Sub
    '-----------------------------------------------------------------------
    '    grid データの更新(DELETE)
    '-----------------------------------------------------------------------
    Private Sub meidat_CellMouseDown(ByVal sender As Object, _
                                     ByVal e As System.Windows.Forms.DataGridViewCellMouseEventArgs) _
                                     Handles meidat.CellMouseDown
        '右クリックなら
        If meidat.SelectionMode <> DataGridViewSelectionMode.FullRowSelect Then
            ' CellMouseDown fires before CellMouseClick. In row mode a right-click first selects
            ' only the row under the pointer, so the row named in the delete prompt is the one
            ' highlighted.
            If e.Button = System.Windows.Forms.MouseButtons.Right Then

                MsgBox("先に、下部の[列選択]をクリックし、[行選択]にして下さい。", MsgBoxStyle.Exclamation, "メッセージ")
            Else
                With Me.Row_Chk
                    If .Checked Then
                        .Checked = False
                        .Text = "列選択モード"
                        .BackColor = Color.LightGoldenrodYellow
                        meidat.SelectionMode = DataGridViewSelectionMode.CellSelect
                    End If
                End With

            End If
            Exit Sub
        End If


        If e.Button = System.Windows.Forms.MouseButtons.Right Then

            '右クリック時メソッド()

            If e.ColumnIndex >= 0 And e.RowIndex >= 0 Then

                With meidat
                    .ClearSelection()
                    .Rows(e.RowIndex).Selected = True

                End With

            End If
        Else
            With Me.Row_Chk
                If .Checked Then
                    .Checked = False
                    .Text = "列選択モード"
                    .BackColor = Color.LightGoldenrodYellow
                    meidat.SelectionMode = DataGridViewSelectionMode.CellSelect
                End If
            End With

        End If
    End Sub
    '-----------------------------------------------------------------------
    '    [和暦]
    '-----------------------------------------------------------------------
    Private Sub Title_Chk0_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Title_Chk0.Click
        Dim i As Integer = 0

        ' Keeps the two title checkboxes opposite: whatever state Title_Chk0 takes, Title_Chk1
        ' gets the other, with matching colours, and the title is then rebuilt.
        With Me.Title_Chk0
            If .Checked Then
                .BackColor = Color.LightSalmon
            Else
                .BackColor = Color.Cyan
                i = 1 '
            End If
        End With
        '
        With Title_Chk1
            If i = 0 Then
                .Checked = False
                .BackColor = Color.Cyan
            Else
                .Checked = True
                .BackColor = Color.LightSalmon
            End If
        End With
        '
        Call Title_Dsp()
    End Sub
    '-----------------------------------------------------------------------
    '    [西暦]
    '-----------------------------------------------------------------------
    Private Sub Title_Chk1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Title_Chk1.Click
        ' Mirror of Title_Chk0_Click: Title_Chk0 is set opposite to this box before Title_Dsp
        ' rebuilds the title.
        Dim i As Integer = 0
        With Title_Chk1
            If .Checked Then
                .BackColor = Color.LightSalmon
            Else
                .BackColor = Color.Cyan
                i = 1 '
            End If
        End With
        '
        With Me.Title_Chk0
            If i = 0 Then
                .Checked = False
                .BackColor = Color.Cyan
            Else
                .Checked = True
                .BackColor = Color.LightSalmon
            End If
        End With
        '
        Call Title_Dsp()

    End Sub
    '-----------------------------------------------------------------------
    '    [改頁]
    '-----------------------------------------------------------------------
    Private Sub INOUT_Chk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles INOUT_Chk.Click
        ' Only the label and colour change here; PriButton_Click reads Checked when choosing the
        ' report.
        With INOUT_Chk
            If .Checked Then
                .BackColor = Color.Goldenrod
                .Text = "ON"
            Else
                .BackColor = Color.Wheat
                .Text = "OFF"
            End If
        End With
    End Sub
    '-----------------------------------------------------------------------
    '    [中止]
    '-----------------------------------------------------------------------
    Private Sub StopButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles StopButton.Click
        ' Stop_Chk's result becomes the cancel flag, and any nonzero value stops Data_PSet at its
        ' next check.
        Event_chk = Stop_Chk()
    End Sub
End Class
