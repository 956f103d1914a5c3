' Maintains one year's budget (予算額) for the 費目マスタ rows of a single 入出 direction in a grid. On
' first show, File_Open walks a fixed sequence: it opens the masters, picks the year, loads the
' 前年繰越額, fills the grid through 費目_Aditm and loads the opposite direction's yearly total into
' TMoney. Only the 予算額 column is editable. Each edit reformats the cell and reruns GRID集計, which
' compares the grid's budget sum with TMoney. OKButton saves every row through Data_Act and then
' reloads the grid from the database, so the grid always ends up showing stored values.
Imports WinJichi.FormSrv
Imports WinJichi.HelpBas
Imports WinJichi.LBASDBDAO00
Imports System.Data.OleDb

Public Class Form002
    ''' <summary>
    ''' Set by File_Open step 1 and read by every later step, by Data_Act and by the reload after
    ''' saving; its 年度 keys every query and save.
    ''' </summary>
    Private L年度_S As LBasType.年度_F
    ''' <summary>
    ''' Only 前年繰越額 is used. File_Open step 3 fills it before the grid loads, and 費目_Aditm copies it
    ''' into rows flagged as carried over.
    ''' </summary>
    Private L繰越_S As LBasType.繰越_F
    ''' <summary>
    ''' Zero until the first Shown event has run File_Open, which keeps the load sequence from
    ''' repeating on later Shown events.
    ''' </summary>
    Dim Active_chk As Integer = 0
    Dim ACT_NO As Integer = 0
    Dim EnKey_Chk As Integer = 0
    Dim Setting(10) As Integer
    Dim startX As Integer = 0
    Dim StartY As Integer = 0
    Private Sub LBMTitle()   '//---------- 見出し行は選択によって画面に表示する為、コードでコントロール
        With LBTitle

            ' OGATA_INOUT is read here, in Text_Act, in GRID集計 and in every 入出 key, so all of them
            ' follow the same direction setting.
            If OGATA_INOUT = 0 Then
                .Text = "[支出] 予算額"
            Else
                .Text = "[収入] 予算額"
            End If

        End With

    End Sub

    Private Sub 予算_Dsp(ByVal DA As LBasType.費目_F) '//-----入力用テキストボックス
        With TMoney
            ' Receives the yearly total that File_Open step 5 fetched for the opposite direction;
            ' GRID集計 reads it back from this box.
            .Text = kanma(DA.予算額, .MaxLength, 0)
        End With
    End Sub

    Private Sub 年度_Dsp(ByVal DA As LBasType.年度_F) '//-----入力用テキストボックス
        With TNendo
            .Text = skanma(DA.年度, .MaxLength, 0)
        End With
        With THani
            ' Shows the year's period as start ～ end dates taken from the 年度 record.
            .Text = Format(DA.開始年月日, "yyyy/MM/dd") + " ～ " + Format(DA.終了年月日, "yyyy/MM/dd")
        End With
    End Sub

    ''' <summary>
    ''' Totals columns 4 (予算額) and 5 (決算額) over all grid rows, skipping non-numeric cells. The
    ''' budget sum is compared with the TMoney value to colour TYosan. Example: TMoney 1000, budgets
    ''' 600 and 300, sum 900; with OGATA_INOUT 0 the box turns MistyRose (TMoney greater), otherwise
    ''' LightCyan; equal values give White.
    ''' </summary>
    Private Sub GRID集計()
        Dim MSUM As LBasType.費目_F
        Dim MSUMCNT As Integer
        Dim I As Integer
        LBasClear.費目_Clear(MSUM)

        With TMoney
            ' An empty or non-numeric TMoney leaves 費目支出金額 as 費目_Clear set it, so the comparison
            ' runs against that value.
            If IsNumeric(.Text) = True Then MSUM.費目支出金額 = kanmanukiL(.Text)
        End With

        MSUM.予算額 = 0

        With meidat
            For I = 0 To .RowCount - 1
                MSUMCNT = I
                If IsNumeric(.Item(4, MSUMCNT).Value) = True Then
                    MSUM.予算額 = MSUM.予算額 + kanmanukiL(.Item(4, MSUMCNT).Value)
                End If
                If IsNumeric(.Item(5, MSUMCNT).Value) = True Then
                    MSUM.決算額 = MSUM.決算額 + kanmanukiL(.Item(5, MSUMCNT).Value)
                End If
            Next
        End With

        With TYosan
            .Text = kanma(MSUM.予算額, .MaxLength, 0)
            If OGATA_INOUT = 0 Then
                If MSUM.費目支出金額 > MSUM.予算額 Then .BackColor = Color.MistyRose
                If MSUM.費目支出金額 < MSUM.予算額 Then .BackColor = Color.LightCyan
            Else
                If MSUM.費目支出金額 < MSUM.予算額 Then .BackColor = Color.MistyRose
                If MSUM.費目支出金額 > MSUM.予算額 Then .BackColor = Color.LightCyan
            End If

            ' Checked last, so equality overrides either colour set above.
            If MSUM.費目支出金額 = MSUM.予算額 Then .BackColor = Color.White

        End With

        With TKessan
            .Text = kanma(MSUM.決算額, .MaxLength, 0)
        End With

    End Sub

    Private Sub ManuButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ManuButton.Click
        Call HELP_Read(Me)
    End Sub

    Private Sub Button_VB(ByVal mode As Boolean) '//------------- ボタンコントロール
        ' Disabled during a save so a second OK or close cannot start while Data_Act is writing.
        With OKButton
            .Enabled = mode
        End With
        With EndButton
            .Enabled = mode
        End With

    End Sub

    ''' <summary>
    ''' Numbers the controls' tab order from 0 in the order listed, turns tab stops off on all of
    ''' them and makes the display boxes read-only. The grid is left outside this numbering.
    ''' </summary>
    Private Sub Text_Act()
        Dim TABX As Integer = 0    '//TAB位置始点
        With INOUT_Chk
            .ForeColor = Color.White
            ' The check box only displays the direction: it is disabled, and its state follows
            ' OGATA_INOUT.
            If OGATA_INOUT = 0 Then
                .Checked = False
            Else
                .Checked = True
            End If
            If .Checked = True Then
                .Text = "支 出"
                .BackColor = Color.PowderBlue
            Else
                .Text = "収 入"
                .BackColor = Color.Violet
            End If
            .TabIndex = TABX
            .TabStop = False
            .Enabled = False
            TABX = TABX + 1 : End With  ' *****Tab index******
        With TYosan
            .Text = ""
            .TabIndex = TABX
            .TabStop = False
            .ReadOnly = True
            TABX = TABX + 1 : End With  ' *****Tab index******
        With TKessan
            .Text = ""
            .TabIndex = TABX
            .TabStop = False
            .ReadOnly = True
            TABX = TABX + 1 : End With  ' *****Tab index******
        With OKButton
            .TabIndex = TABX
            .TabStop = False
            TABX = TABX + 1 : End With  ' *****Tab index******
        With EndButton
            .TabIndex = TABX
            .TabStop = False
            TABX = TABX + 1 : End With  ' *****Tab index******
        With ManuButton
            .TabIndex = TABX
            .TabStop = False
            TABX = TABX + 1 : End With  ' *****Tab index******

        With TNendo
            .Text = ""
            .TabIndex = TABX
            .TabStop = False
            .ReadOnly = True
            TABX = TABX + 1 : End With  ' *****Tab index******

        With THani
            .Text = ""
            .TabIndex = TABX
            .TabStop = False
            .ReadOnly = True
            TABX = TABX + 1 : End With  ' *****Tab index******

        With TMoney
            .Text = ""
            .TabIndex = TABX
            .TabStop = False
            .ReadOnly = True
            TABX = TABX + 1 : End With  ' *****Tab index******

    End Sub
    ''' <summary>
    ''' Turns each grid row back into a 費目_F, reading cells by the column order Grid_Set builds, and
    ''' saves it.
    ''' </summary>
    Private Function Data_Act() As Integer
        Dim I As Integer = 0
        Dim D_FLG As LBasType.費目_F
        Dim J As Integer
        Dim EDA As String = ""
        Dim EFA As String = ""
        Dim ERR_STR As String = ""
        Dim RET As Integer = 0
        D_FLG.予算額 = 0
        With meidat
            For I = 0 To .RowCount - 1
                LBasClear.費目_Clear(D_FLG)
                D_FLG.入出 = OGATA_INOUT
                D_FLG.年度 = L年度_S.年度
                J = I
                If IsNumeric(.Item(0, J).Value) = True Then
                    D_FLG.款 = kanmanukiI(.Item(0, J).Value)
                End If
                ' Text cells are trimmed, and only non-blank values are copied, so a blank name
                ' keeps the value left by 費目_Clear.
                If Len(Trim(.Item(1, J).Value)) > 0 Then
                    D_FLG.款費目名 = Trim(.Item(1, J).Value)
                End If
                If IsNumeric(.Item(2, J).Value) = True Then
                    D_FLG.項 = kanmanukiI(.Item(2, J).Value)
                End If
                If Len(Trim(.Item(3, J).Value)) > 0 Then
                    D_FLG.項費目名 = Trim(.Item(3, J).Value)
                End If
                If IsNumeric(.Item(4, J).Value) = True Then
                    D_FLG.予算額 = kanmanukiL(.Item(4, J).Value)
                End If
                If IsNumeric(.Item(5, J).Value) = True Then
                    D_FLG.決算額 = kanmanukiL(.Item(5, J).Value)
                End If

                D_FLG.出力 = 0
                ' Reverses the mapping in Grid_ADD: only the exact text "有" stores 1, and anything
                ' else stores 0.
                If Len(Trim(.Item(6, J).Value)) > 0 AndAlso Trim(.Item(6, J).Value) = "有" Then
                    D_FLG.出力 = 1
                End If

                D_FLG.前年繰越費目 = 0
                ' Only "OK" marks the row as a carried-over item, matching the "OK"/"NO" text that
                ' Grid_ADD writes.
                If Len(Trim(.Item(7, J).Value)) > 0 AndAlso Trim(.Item(7, J).Value) = "OK" Then
                    D_FLG.前年繰越費目 = 1
                End If
                ' A separate copy is kept for the update or insert, because 費目_Ginput takes D_FLG
                ' and may change it during the lookup.
                Dim 更新目 As LBasType.費目_F = D_FLG

                If D_FLG.款 <> 0 And D_FLG.項 <> 0 Then
                    ' A result of 0 from the lookup means the row exists and is updated; any other
                    ' result inserts it. The function returns the last nonzero save result, or
                    ' 0 when every qualifying row saved or no row qualifies.
                    RET = LBasInp.費目_Ginput(D_FLG)
                    If RET = 0 Then
                        RET = LBasUPD.費目_GUPD(更新目)
                    Else
                        RET = LBasIns.費目_GINS(更新目)
                    End If
                    If RET <> 0 Then Data_Act = RET

                End If
            Next
        End With
    End Function

    ''' <summary>
    ''' Clears DA and stamps it with the current direction and year; only step 0 of the loop does
    ''' anything.
    ''' </summary>
    Private Function Inp_Chk(ByRef DA As LBasType.費目_F, ByVal cInMAx As Integer) As Integer
        Inp_Chk = 0
        LBasClear.費目_Clear(DA)
        Dim Inp2_Ctl As Integer
        For Inp2_Ctl = 0 To cInMAx
            Select Case Inp2_Ctl
                Case 0

                    DA.入出 = OGATA_INOUT
                    DA.年度 = L年度_S.年度

            End Select
            If Inp_Chk <> 0 Then Exit For
        Next
    End Function

    Private Sub Grid_Clear(ByVal H_LEVEL As Integer)
        With meidat
            ' Both columns and rows are dropped, so Grid_Set rebuilds the whole layout on every
            ' reload. The current cell is let go first: left on the new row (after Enter on the
            ' last item), Mono keeps the grid editing that row through the clear, adds no new row
            ' when the columns return, and takes the last item loaded for it.
            .CurrentCell = Nothing
            .Columns.Clear()
            .Rows.Clear()
        End With
    End Sub

    ''' <summary>
    ''' Appends one row whose cell order must match the columns built in Grid_Set; 款 and 項 are
    ''' padded to 3 and amounts to 11 characters.
    ''' </summary>
    Private Sub Grid_ADD(ByVal DA As LBasType.費目_F)
        Dim EDA As String = ""
        Dim EFA As String = ""
        EDA = "無"
        ' Any 出力 value other than 1 shows as "無", and any 前年繰越費目 other than 1 shows as "NO".
        If DA.出力 = 1 Then EDA = "有"
        EFA = "NO"
        If DA.前年繰越費目 = 1 Then EFA = "OK"

        With meidat
            .Rows.Add(skanma(DA.款, 3, 0), _
                      Trim(DA.款費目名), _
                      skanma(DA.項, 3, 0), _
                      Trim(DA.項費目名), _
                      kanma(DA.予算額, 11, 0), _
                      kanma(DA.決算額, 11, 0), _
                      EDA, _
                      EFA)
        End With

    End Sub

    ''' <summary>
    ''' Rebuilds the eight unbound text columns (indices 0 to 7). Data_Act, GRID集計 and the
    ''' cell-change handler read cells by these indices, so reordering columns here breaks them.
    ''' </summary>
    Private Sub Grid_Set()
        Dim I As Integer
        Dim COLCNT As Integer = 0
        Dim LastCol As Integer = 7
        Call Grid_Clear(1)

        Try
            With meidat
                .Font = New Font("ＭＳ ゴシック", 10)
                .SelectionMode = DataGridViewSelectionMode.CellSelect
                .RowHeadersVisible = False
                .AutoGenerateColumns = False
                .AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.None
            End With

            ' Declared with upper bound LastCol, so the array holds LastCol + 1 = 8 columns.
            Dim column(LastCol) As DataGridViewTextBoxColumn

            COLCNT = 0
            column(COLCNT) = New DataGridViewTextBoxColumn
            With column(COLCNT)
                .DataPropertyName = "費目"
                .HeaderText = "費目"
                .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                .Width = 40
            End With

            COLCNT += 1
            column(COLCNT) = New DataGridViewTextBoxColumn
            With column(COLCNT)
                .DataPropertyName = "費目名称"
                .HeaderText = "費目名称"
                .Width = 140
            End With

            COLCNT += 1
            column(COLCNT) = New DataGridViewTextBoxColumn
            With column(COLCNT)
                .DataPropertyName = "説明"
                .HeaderText = "説明"
                .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                .Width = 40
            End With

            COLCNT += 1
            column(COLCNT) = New DataGridViewTextBoxColumn
            With column(COLCNT)
                .DataPropertyName = "説明名称"
                .HeaderText = "説明名称"
                .Width = 200
            End With

            COLCNT += 1
            column(COLCNT) = New DataGridViewTextBoxColumn
            With column(COLCNT)
                .DataPropertyName = "予算額"
                .HeaderText = "予算額"
                .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                .Width = 110
            End With

            COLCNT += 1
            column(COLCNT) = New DataGridViewTextBoxColumn
            With column(COLCNT)
                .DataPropertyName = "決算額"
                .HeaderText = "決算額"
                .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                .Width = 110
            End With

            COLCNT += 1
            column(COLCNT) = New DataGridViewTextBoxColumn
            With column(COLCNT)
                .DataPropertyName = "出力有無"
                .HeaderText = "出力有無"
                .Width = 100
            End With

            COLCNT += 1
            column(COLCNT) = New DataGridViewTextBoxColumn
            With column(COLCNT)
                .DataPropertyName = "繰越費目有無"
                .HeaderText = "繰越費目有無"
                .Width = 100
            End With
            For I = 0 To LastCol
                meidat.Columns.Add(column(I))

                ' Only column 4, the budget, is editable; every other column is display only.
                If I = 4 Then
                    meidat.Columns(I).ReadOnly = False

                Else
                    meidat.Columns(I).ReadOnly = True

                End If
            Next
        Catch ex As Exception
            MessageBox.Show(ex.ToString, "Grid_Setで例外発生")
        End Try

    End Sub

    ''' <summary>
    ''' Reloads the grid with every 費目マスタ row for DA's 年度 and 入出, ordered by 款 then 項. Returns 0
    ''' when at least one row was read, and 1 when none were read or the query failed.
    ''' </summary>
    Private Function 費目_Aditm(ByVal DA As LBasType.費目_F) As Integer
        Dim LCFLG As FormSrv.MDBDB_F '使用するDBを取得
        Dim LOOP_FLG As LBasType.費目_F '単票用構造体

        Dim DBTBL As String
        Dim FLG As Integer
        Dim READERR As Integer = 0
        Dim DCMD As OleDbCommand
        Dim DBACT As OleDbConnection
        Dim DREAD As OleDbDataReader
        Dim SQLSTR As String
        FLG = 0
        Call Access_JetSET(LCFLG)
        Cursor = Cursors.WaitCursor '時計アイコン
        Grid_Set()

        DBTBL = "費目マスタ"
        SQLSTR = " SELECT * "
        SQLSTR = SQLSTR & " FROM " & DBTBL
        SQLSTR = SQLSTR & " WHERE 年度 = ?"
        SQLSTR = SQLSTR & " AND 入出 = ?"

        SQLSTR = SQLSTR & " ORDER BY 款,項"
        '-------------------------------------
        Try
            DBACT = New OleDb.OleDbConnection(LCFLG.MDB_DBConection)
            DCMD = New OleDb.OleDbCommand(SQLSTR, DBACT)
            ' OleDb binds the ? markers by position, so these two parameters must be added in the
            ' same order as 年度 and 入出 appear in the SQL.
            DCMD.Parameters.AddWithValue("@年度", DA.年度)
            DCMD.Parameters.AddWithValue("@入出", DA.入出)

            ' A CommandTimeout of 0 lets the command wait without a time limit.
            DCMD.CommandTimeout = 0
            DBACT.Open()
            DREAD = DCMD.ExecuteReader()

            ' Stays 1 if the reader returns no rows, which marks an empty year as a failure to the
            ' caller.
            READERR = 1
            While DREAD.Read
                READERR = 0 : FLG = 0
                Call LBasCopy.費目_Copy(LOOP_FLG, DREAD)

                ' Carried-over rows show the 前年繰越額 from L繰越_S as both budget and settlement,
                ' replacing the stored amounts.
                If LOOP_FLG.前年繰越費目 <> 0 Then
                    LOOP_FLG.予算額 = L繰越_S.前年繰越額
                    LOOP_FLG.決算額 = LOOP_FLG.予算額
                End If

                Grid_ADD(LOOP_FLG)
            End While
            DREAD.Close()

            DBACT.Close()
            With DCMD
                .Connection = Nothing
                .Transaction = Nothing
            End With
            LOOP_FLG.ER_String = ""
        Catch ex As Exception
            READERR = 1
            If DREAD IsNot Nothing Then DREAD.Close()
            If DBACT IsNot Nothing Then DBACT.Close()
            LOOP_FLG.ER_String = ex.Message
            MessageBox.Show(LOOP_FLG.ER_String, "メッセージ")
        End Try
        Cursor = Cursors.Default
        ' Runs only when rows exist, since selecting cell (4, 0) needs a first row to be present.
        If READERR = 0 Then
            Call GRID集計()
            meidat.CurrentCell = meidat.Item(4, 0)
        End If

        費目_Aditm = READERR

    End Function

    ''' <summary>
    ''' Runs steps 0 to 6 in order and stops at the first step whose DBERR is nonzero, returning
    ''' that value. Later steps depend on L年度_S and L繰越_S, which the earlier steps fill.
    ''' </summary>
    Private Function File_Open() As Integer
        Dim I As Integer
        Dim FLG As LBasType.費目_F
        Dim 繰越 As LBasType.繰越_F
        Dim FNAME As String = ""
        Dim Key As String = ""
        Dim DBERR As Integer = 0

        For I = 0 To 6

            Select Case I
                Case 0 'マスタオープン
                    LBasClear.年度_Clear(L年度_S)
                    DBERR = JichiHDAO03_Open(FNAME, 0)
                Case 1 '年度入力
                    L年度_S.SELECT_NO = 1
                    L年度_S.NOW_FLG = 1
                    DBERR = LBasInp.年度_Ginput(L年度_S)
                    If DBERR <> 0 Then
                        ' The year lookup failed, so the loop stops here and Shown closes the
                        ' form.
                        MsgBox("対象年度を設定して下さい。", MsgBoxStyle.Exclamation, "メッセージ")
                    End If
                Case 2 '年度表示
                    Call 年度_Dsp(L年度_S) 'データ表示
                Case 3 '前年繰越額取得
                    Call LBasClear.繰越_Clear(繰越)
                    繰越.年度 = L年度_S.年度

                    DBERR = LBasInp.繰越_Ginput(繰越)
                    If DBERR <> 0 Then
                        ' Without a carry-over record for the year, the load stops, because the
                        ' grid's carried-over rows take their amounts from it.
                        MsgBox(繰越.年度 & "年度の繰越情報を" & vbLf & "[前年繰越額入力]画面で先に作成して下さい。", MsgBoxStyle.Exclamation, "メッセージ")
                    Else
                        L繰越_S.前年繰越額 = 繰越.前年繰越額
                    End If

                Case 4 '連結マテリアルオープン
                    DBERR = JichiHDAO01_Open(FNAME, 0)

                    FLG.入出 = OGATA_INOUT
                    FLG.年度 = L年度_S.年度

                    ' The return value of 費目_Aditm is not checked, so an empty grid does not stop
                    ' the sequence.
                    If DBERR = 0 Then
                        Call 費目_Aditm(FLG)

                    End If
                Case 5  '入出指定に伴う
                    ' Flips the direction: 0 becomes 1, and any other value becomes 0. The yearly
                    ' total fetched is for the opposite side of the current one.
                    FLG.入出 = 0
                    If OGATA_INOUT = 0 Then FLG.入出 = 1

                    FLG.年度 = L年度_S.年度
                    DBERR = LBasInp.年度予算額_Ginput(FLG)

                Case 6
                    予算_Dsp(FLG) 'データ表示
                    ' Runs a second time now that TMoney holds the fetched total, so TYosan's
                    ' colour reflects it.
                    Call GRID集計()

            End Select

            If DBERR <> 0 Then Exit For
        Next
        File_Open = DBERR
    End Function

    Private Sub Form002_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        Dim FLG As LBasType.費目_F
        Dim ERRREAD As Integer = 0
        '＊＊＊起動時に行う処理
        If Active_chk = 0 Then
            ERRREAD = File_Open()
            ' Clears the wait cursor that Form002_Load set before the long load.
            Me.Cursor = Cursors.Default
            If ERRREAD = 0 Then
                Call LBasClear.費目_Clear(FLG)
                FLG.入出 = OGATA_INOUT
                FLG.年度 = L年度_S.年度
                FLG.H_LEVEL = 0
                If FLG.款 = 0 Then
                    FLG.款 = 1
                End If
                On Error Resume Next
                meidat.Focus()
            Else
                Me.Close()

            End If
            Active_chk = 1
        End If

    End Sub

    ''' <summary>
    ''' Resets the form state and builds the empty grid layout before Shown starts the database
    ''' load.
    ''' </summary>
    Private Sub Form002_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load

        Dim I As Integer
        For I = 0 To 10
            Setting(I) = 0
        Next
        Active_chk = 0
        ACT_NO = 0

        Call Form_Set(Me, 2) '画面サイズ変更（文字列を引き延ばさない)
        Call Text_Act()
        Call LBMTitle()  '見出し設定
        Call Button_VB(True)
        Call Grid_Set()
        Cursor = Cursors.WaitCursor '時計アイコン

    End Sub

    Private Sub EndButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles EndButton.Click
        Me.Close()

    End Sub

    ''' <summary>
    ''' Handles edits to the budget column only. It reformats the value, reruns GRID集計 and, for
    ''' carried-over rows, mirrors the budget into the settlement column.
    ''' </summary>
    Private Sub meidat_CellValueChanged(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles meidat.CellValueChanged

        Dim LCFLG_S As LBasType.費目_F
        Dim I As Integer = 0
        With meidat


            Select Case e.ColumnIndex
                Case 4
                    LCFLG_S.前年繰越費目 = 0
                    If Trim(.CurrentRow.Cells(7).Value) = "OK" Then LCFLG_S.前年繰越費目 = 1
                    ' Non-numeric input is left as typed, and the totals are not rerun.
                    If IsNumeric(.CurrentRow.Cells(4).Value) = True Then
                        LCFLG_S.予算額 = kanmanukiL(.CurrentRow.Cells(4).Value)
                        ' Mono raises CellValueChanged on every write, even of an equal value (.NET only on a
                        ' change), so the formatted text is written back only when it differs.
                        If Not Object.Equals(.CurrentRow.Cells(4).Value, kanma(LCFLG_S.予算額, 11, 0)) Then Me.meidat.CurrentRow.Cells(4).Value = kanma(LCFLG_S.予算額, 11, 0)

                        Call GRID集計()

                    End If
                    ' A carried-over row whose input was not numeric has its settlement set to the
                    ' formatted value of 0, because 予算額 is still unset.
                    If LCFLG_S.前年繰越費目 = 1 Then
                        Me.meidat.CurrentRow.Cells(5).Value = kanma(LCFLG_S.予算額, 11, 0)

                    End If
            End Select
        End With
    End Sub

    '------------グリッドビューの内容変更を即反映
    Private Sub meidat_CurrentCellDirtyStateChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles meidat.CurrentCellDirtyStateChanged

        ' Commits the pending edit in column 0 at once, so CellValueChanged fires without the user
        ' leaving the cell.
        If meidat.CurrentCellAddress.X = 0 Then

            If meidat.IsCurrentCellDirty Then

                If meidat.IsCurrentCellDirty Then

                    meidat.CommitEdit(DataGridViewDataErrorContexts.Commit)

                End If

            End If

        End If

    End Sub

    ''' <summary>
    ''' Saves on a left mouse press; other buttons do nothing. Buttons stay disabled and the wait
    ''' cursor stays on until the save and any reload finish.
    ''' </summary>
    Private Sub OKButton_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles OKButton.MouseDown
        Dim FLG As LBasType.費目_F
        Dim DBERR As Integer = 0
        If e.Button <> MouseButtons.Left Then
            Exit Sub
        End If
        LBasClear.費目_Clear(FLG)
        ''---------年度設定
        Cursor = Cursors.WaitCursor '時計アイコン
        Call Button_VB(False)
        DBERR = Data_Act()
        ' The grid is reloaded only after a save with no errors; if any row failed, the edited
        ' values stay on screen.
        If DBERR = 0 Then
            FLG.入出 = OGATA_INOUT
            FLG.年度 = L年度_S.年度
            費目_Aditm(FLG)
        End If

        Cursor = Cursors.Default
        Call Button_VB(True)

    End Sub
End Class
