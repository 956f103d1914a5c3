' Lets the user pick which year in the 対象年度 table is the current target year, and saves that
' choice. On Load the grid columns and control states are prepared. On Shown, File_Open opens the
' data source, 年度_Aditm fills the grid from the table in year order, and 年度_Ginput supplies the
' year shown at start; if any step fails the form closes. Clicking a grid row toggles its ● mark,
' clears the mark on every other row, and shows that row's year in the read-only TNendo box. OK
' validates with Inp_Chk, writes with Data_Act, reloads the grid, copies TNendo's year into the
' shared LBasType.G年度_S and closes; the return button does the same copy without writing.
Imports System.Data.OleDb

'********************************************************************************
'*　クラス名       ：Formnen                                                   *
'*　機能           ：年度マスタ更新フォーム処理                                *
'*　備考           ：                                                          *
'********************************************************************************
Public Class Formnen
    Inherits System.Windows.Forms.Form

    Private EnKey_Chk As Integer = 0
    Private startX As Integer = 0
    Private StartY As Integer = 0
    ''' <summary>
    ''' Created in Text_Act during Load, so tooltips exist only after that call.
    ''' </summary>
    Private ToolTip1 As System.Windows.Forms.ToolTip

    '****************************************************************************
    '*　機能： FORM上のボタンの使用可否                                         *
    '*  引数： mode = True:使用可                                               *
    '*               = False:使用不可                                           *
    '*　備考：                                                                  *
    '****************************************************************************
    Private Sub Button_VB(ByVal mode As Boolean)

        ' Disabled by OKButton_Click while the update runs and enabled again afterwards, so a
        ' second click cannot start another update.
        OKButton.Enabled = mode         '更新ボタン
        EndButton.Enabled = mode        '戻るボタン

    End Sub

    '****************************************************************************
    '*　機能：グリッドクリア処理                                                 *
    '*　備考：                                                                  *
    '****************************************************************************
    Private Sub Grid_Clear()

        ' Columns are removed as well as rows, so Grid_Set can rebuild the layout each time it is
        ' called (Load, and each 年度_Aditm) without adding duplicate columns.
        With meidat '明細
            .Columns.Clear()
            .Rows.Clear()
        End With

    End Sub

    '****************************************************************************
    '*　機能：グリッドフラグークリア処理                                         *
    '*　備考：                                                                  *
    '****************************************************************************
    Private Sub Grid_FlgClear(ByVal sRow As Integer)
        Dim seq As Integer

        With meidat
            ' Column 0 holds the ● mark and column 4 the NOW_FLG text; both are reset together so
            ' they stay consistent.
            For seq = 0 To .RowCount - 1

                ' The row at sRow is skipped, so after a click only the clicked row can still
                ' carry a mark.
                If sRow <> seq Then
                    If Trim(.Item(0, seq).Value) = "●" Then
                        .Item(0, seq).Value = ""
                        .Item(4, seq).Value = CStr(0)
                    End If
                End If

            Next seq
        End With

    End Sub

    '****************************************************************************
    '*　機能：グリッドセット処理(１行)                                           *
    '*　引数： DA = 年度情報                                                     *
    '*　備考：                                                                  *
    '****************************************************************************
    Private Sub Grid_ADD(ByVal DA As LBasType.年度_F)

        Dim mark As String = ""

        ' Any non-zero flag counts as the current year, so that row starts out marked with ● when
        ' the grid loads.
        If DA.NOW_FLG <> 0 Then : mark = "●" : End If

        With meidat
            ' Cell order must match the five columns built in Grid_Set: mark, year, start date,
            ' end date, flag; other methods read cells by these indexes.
            .Rows.Add(mark, _
                      skanma(CStr(DA.年度), 4, 0), _
                      Format(DA.開始年月日, "yyyy/MM/dd"), _
                      Format(DA.終了年月日, "yyyy/MM/dd"), _
                      CStr(DA.NOW_FLG))
        End With

    End Sub

    ''' <summary>
    ''' Toggles the ● mark on the clicked row. Example: rows 2023 (unmarked) and 2024 (marked);
    ''' clicking 2023 marks it, sets its column 4 to 1, Grid_FlgClear unmarks 2024 and sets it to
    ''' "0", and TNendo shows 2023. Clicking 2023 again unmarks it, but TNendo still shows 2023, so
    ''' Inp_Chk will then reject OK as unselected.
    ''' </summary>
    Private Sub meidat_CellClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles meidat.CellClick
        Dim DA As LBasType.年度_F       '年度情報
        Dim ReCnt As Integer            '選択行数
        Dim row As Integer              '行カウント
        Dim col As Integer              '項目カウント
        Dim LC As String                'データ保存　変数
        Dim LN As String                'データ保存　変数

        col = 0
        LC = ""
        LN = ""
        ' Header clicks report row −1 and are ignored.
        If e.RowIndex < 0 Then Exit Sub
        ' With FullRowSelect, a click on a data row normally selects it, so the message below
        ' appears only when no row is selected.
        ReCnt = meidat.Rows.GetRowCount(DataGridViewElementStates.Selected)
        Call LBasClear.年度_Clear(DA)

        With meidat

            If ReCnt > 0 Then

                If Trim(.CurrentRow.Cells(0).Value) = "●" Then
                    DA.NOW_FLG = 0
                    .CurrentRow.Cells(0).Value = ""
                Else
                    DA.NOW_FLG = 1
                    .CurrentRow.Cells(0).Value = "●"
                End If

                ' The flag column is kept in step with the mark, so it always matches column 0
                ' after a click.
                .CurrentRow.Cells(4).Value = DA.NOW_FLG
                ' The year is read back from the displayed cell, so its text must parse as an
                ' integer.
                DA.年度 = CInt(.CurrentRow.Cells(1).Value)

                row = .CurrentRow.Index
                Call Grid_FlgClear(CInt(row))

            Else
                MessageBox.Show("情報を選択して下さい。", "メッセージ")
            End If

        End With

        ' 年度 stays 0 from 年度_Clear when no row was selected, so TNendo is left as it was in that
        ' case.
        If DA.年度 <> 0 Then
            Call 年度_Dsp(DA)
        End If

    End Sub

    '****************************************************************************
    '*　機能：グリッドセット処理                                                 *
    '*　備考：                                                                  *
    '****************************************************************************
    Private Sub Grid_Set()
        Dim Zrow As Integer    '行カウンタ
        Dim Zcol As Integer    '列カウンタ
        Dim colmax As Integer  '列幅

        Zcol = 0
        ' Upper bound, not count: column(colmax) gives five slots, indexes 0 to 4.
        colmax = 4
        Call Grid_Clear()

        Try

            With meidat
                ' AutoGenerateColumns is off, so only the five columns added below appear;
                ' Rows.Add in Grid_ADD fills them by position.
                .Font = New System.Drawing.Font("ＭＳ ゴシック", 12)
                .SelectionMode = DataGridViewSelectionMode.FullRowSelect
                .AutoGenerateColumns = False
                .AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.None
                .RowHeadersVisible = False

                Dim column(colmax) As DataGridViewTextBoxColumn

                Zcol = 0
                column(Zcol) = New DataGridViewTextBoxColumn
                column(Zcol).DataPropertyName = "印"
                column(Zcol).HeaderText = "印"
                column(Zcol).Width = 30

                Zcol = Zcol + 1
                column(Zcol) = New DataGridViewTextBoxColumn
                column(Zcol).DataPropertyName = "年度"
                column(Zcol).HeaderText = "年度"
                column(Zcol).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                column(Zcol).Width = 50

                Zcol = Zcol + 1
                column(Zcol) = New DataGridViewTextBoxColumn
                column(Zcol).DataPropertyName = "開始年月日"
                column(Zcol).HeaderText = "開始年月日"
                column(Zcol).Width = 120

                Zcol = Zcol + 1
                column(Zcol) = New DataGridViewTextBoxColumn
                column(Zcol).DataPropertyName = "終了年月日"
                column(Zcol).HeaderText = "終了年月日"
                column(Zcol).Width = 120

                Zcol = Zcol + 1
                column(Zcol) = New DataGridViewTextBoxColumn
                column(Zcol).DataPropertyName = "NOW_FLG"
                column(Zcol).HeaderText = "NOW_FLG"
                column(Zcol).Width = 20

                ' Zrow is used here as a column index.
                For Zrow = 0 To colmax
                    .Columns.Add(column(Zrow))
                Next

            End With

        Catch ex As Exception

            MessageBox.Show(ex.ToString, "Grid_Setで例外発生")

        End Try

    End Sub

    '****************************************************************************
    '*  機能： 年度マスタ読み込み                                               *
    '*　概要： 0 = 読込成功 / 1 = データ無し / -1 = エラー                      *
    '****************************************************************************
    Private Function 年度_Aditm() As Integer
        Dim TDBA As FormSrv.MDBDB_F     'データベース構造体
        Dim DA As LBasType.年度_F       '年度情報用
        Dim CO As String                'コマンド
        Dim SQL As String               'SQL文字編集

        年度_Aditm = 0

        ' Fills TDBA, whose MDB_DBConection is used below as the connection string.
        Call FormSrv.Access_JetSET(TDBA)
        Me.Cursor = Cursors.WaitCursor
        ' Rebuilds the empty grid before reading, so each call replaces the rows instead of adding
        ' to them.
        Call Grid_Set()

        CO = "対象年度"
        SQL = " SELECT * "
        SQL = SQL & " FROM " & CO
        SQL = SQL & " ORDER BY 年度 "

        Dim OleDbConnection As System.Data.OleDb.OleDbConnection = Nothing
        Dim odDataReader As System.Data.OleDb.OleDbDataReader = Nothing
        Try
            OleDbConnection = New System.Data.OleDb.OleDbConnection(TDBA.MDB_DBConection)
            Dim OleDbCommand As New System.Data.OleDb.OleDbCommand(SQL, OleDbConnection)
            ' In OleDb a timeout of 0 means the command waits without limit.
            OleDbCommand.CommandTimeout = 0
            OleDbConnection.Open()

            odDataReader = OleDbCommand.ExecuteReader()
            年度_Aditm = 1
            Do While (odDataReader.Read)
                年度_Aditm = 0
                ' Each row is copied into the same DA and added straight to the grid, so rows
                ' appear in the query's year order.
                Call LBasCopy.年度_Copy(DA, odDataReader)
                Call Grid_ADD(DA)
            Loop

            odDataReader.Close()
            OleDbConnection.Close()

            With OleDbCommand
                .Connection = Nothing
                .Transaction = Nothing
            End With

            DA.ER_String = ""

        Catch ex As Exception

            年度_Aditm = -1
            DA.ER_String = ex.Message
            MessageBox.Show(DA.ER_String, "メッセージ")

            ' On failure the reader and connection may or may not have been opened, so each is
            ' closed only if it was created.
            If odDataReader IsNot Nothing Then odDataReader.Close()
            If OleDbConnection IsNot Nothing Then OleDbConnection.Close()
        End Try

        Me.Cursor = Cursors.Default

        ' A result of 1 also makes File_Open stop and the form close after this message.
        If 年度_Aditm = 1 Then
            MessageBox.Show("対象年度用の情報がありません。" & vbLf & "[マスタ保守]の[対象年度保守]にて登録してください。", "メッセージ")
        End If

    End Function

    '****************************************************************************
    '*　機能： 年度マスタ保守入力の終了                                         *
    '*  復帰値： 年度マスタ更新処理の復帰値                                     *
    '*　備考：                                                                  *
    '****************************************************************************
    Private Function Data_Act(ByRef DA As LBasType.年度_F) As Integer
        Dim WA As LBasType.年度_F   '年度情報用
        Dim TS As String
        Dim Ctr As Integer

        TS = ""
        Data_Act = 0
        Ctr = 0

        ' Calls 年度_GUPD twice on fresh copies of DA, first with SELECT_NO 2 and then with
        ' SELECT_NO 1; DA itself is not changed. The value returned is that of the second call.
        Do While Ctr <= 1

            Call LBasClear.年度_Clear(WA)
            WA = DA

            Select Case Ctr

                Case 0
                    WA.SELECT_NO = 2
                    Data_Act = LBasUPD.年度_GUPD(WA)

                Case 1
                    WA.SELECT_NO = 1
                    Data_Act = LBasUPD.年度_GUPD(WA)

            End Select

            Ctr = Ctr + 1

        Loop

    End Function

    '****************************************************************************
    '*  機能：年度マスタ入力チェック
    '*  概要：
    '****************************************************************************
    Private Function Inp_Chk(ByRef DA As LBasType.年度_F) As Integer
        ' Checks run in order: a non-zero numeric year in TNendo, then at least one ● row. The
        ' loop stops at the first failure, focuses that control and returns 1; it returns 0 when
        ' both pass. Only 年度 is set in DA.
        Dim Terr As Integer
        Dim Seq As Integer
        Dim Rw As Integer

        Terr = 0
        Call LBasClear.年度_Clear(DA)
        Seq = 0
        Do While Seq <= 1

            Select Case Seq

                Case 0  '対象年度
                    With TNendo
                        DA.年度 = 0
                        If IsNumeric(.Text) Then
                            DA.年度 = Val(.Text)
                        End If
                        ' Non-numeric or empty text leaves 年度 at 0, so it reports the same message
                        ' as a missing entry.
                        If DA.年度 = 0 Then
                            MsgBox("年度未入力です。", MsgBoxStyle.Exclamation, "メッセージ")
                            Terr = 1
                            .Focus()
                        End If
                    End With

                Case 1  '対象年度

                    ' Assumes failure until a marked row is found; an empty grid therefore fails.
                    Terr = 1
                    With meidat
                        For Rw = 0 To .RowCount - 1
                            If Trim(.Item(0, Rw).Value) = "●" Then
                                Terr = 0
                                Exit For
                            End If
                        Next
                        If Terr <> 0 Then
                            MsgBox("[対象年度]未選択です。", MsgBoxStyle.Exclamation, "メッセージ")
                            Terr = 1
                            .Focus()
                        End If
                    End With

            End Select

            If Terr <> 0 Then Exit Do
            Seq = Seq + 1

        Loop

        Inp_Chk = Terr

    End Function

    '****************************************************************************
    '*　機能：対象年度マスタファイルの画面入力                                   *
    '*  引数： Sno 　0 =変更 　1 = 新規                                         *
    '*  復帰値：　0 = 成功                                                      *
    '*　備考：                                                                  *
    '****************************************************************************
    Private Function 年度_Input(ByRef DA As LBasType.年度_F, ByVal Sno As Integer) As Integer
        Dim WA As LBasType.年度_F   '年度情報用
        Dim ret As Integer          'リターン値

        ' Copies DA into WA and calls 年度_Ginput with SELECT_NO 0. On success, and only when Sno is
        ' 0, the passed-in DA is shown in TNendo; the Ginput result is returned.
        ret = 0
        ret = 1
        Call LBasClear.年度_Clear(WA)
        WA = DA
        Call Text_clear()
        WA.SELECT_NO = 0
        ret = LBasInp.年度_Ginput(WA)

        If ret = 0 Then
            If Sno = 0 Then
                Call 年度_Dsp(DA)
            End If
            ret = 0
        End If

        年度_Input = ret

    End Function

    '****************************************************************************
    '*　機能：テキスト削除処理                                                   *
    '*　備考：                                                                  *
    '****************************************************************************
    Private Sub Text_clear()
        '年度
        With TNendo
            .Text = ""
        End With

    End Sub

    '****************************************************************************
    '*　機能：テキスト、操作制御（不可）処理                                     *
    '*　備考：                                                                  *
    '****************************************************************************
    Private Sub Text_Act()
        ' Sets the tab order TNendo, grid, OK, return, help, with tab stops off on all. TNendo is
        ' made read-only, so its year changes only through grid clicks or the start-up 年度_Ginput.
        Dim Stabindex As Integer
        'マウスポインタを秒数の間そのままにすると表示されるツールチップ コントロール
        Me.ToolTip1 = New System.Windows.Forms.ToolTip
        Stabindex = 0
        '年度
        With TNendo
            .Text = ""
            .TabIndex = Stabindex
            .TabStop = False
            .ReadOnly = True
            Stabindex = Stabindex + 1
        End With
        'グリッド
        With meidat
            .TabIndex = Stabindex
            .TabStop = False
            Stabindex = Stabindex + 1
        End With
        '更新
        With OKButton
            .TabIndex = Stabindex
            .TabStop = False
            Stabindex = Stabindex + 1
        End With
        '戻る
        With EndButton
            .TabIndex = Stabindex
            .TabStop = False
            Stabindex = Stabindex + 1
        End With
        With ManuButton
            .TabIndex = Stabindex
            .TabStop = False
            Stabindex = Stabindex + 1
        End With

        Call ToolTip1.SetToolTip(Me.meidat, "[対象年度]の選択。 グリッドの明細行をクリックし、●印を付加した年度が対象年度となります。")
        Call ToolTip1.SetToolTip(Me.ManuButton, "[HELP]ボタンお押下で、操作マニュアルを表示します。")

    End Sub

    '****************************************************************************
    '*　機能：画面から年度マスタ情報コピー処理                                   *
    '*  引数： DA = 年度情報                                                     *
    '*　備考：                                                                  *
    '****************************************************************************
    Private Sub 年度_LCopy(ByRef DA As LBasType.年度_F)
        Dim TC As System.Windows.Forms.TextBox
        '   年度
        TC = TNendo
        ' Non-numeric text leaves DA.年度 unchanged, so after 年度_Clear the global keeps its cleared
        ' value.
        If IsNumeric(TC.Text) Then
            DA.年度 = Val(TC.Text)
        End If
        TC = Nothing

    End Sub

    '****************************************************************************
    '*　機能：対象年度情報ー画面表示                                             *
    '*　引数: DA = 対象年度情報                                                  *
    '*　備考：                                                                  *
    '****************************************************************************
    Private Sub 年度_Dsp(ByVal DA As LBasType.年度_F)

        With TNendo
            ' A year of 0 is shown as blank rather than "0".
            If DA.年度 <> 0 Then
                .Text = skanma(CStr(DA.年度), .MaxLength, 0)
            Else
                .Text = ""
            End If
        End With

    End Sub

    '****************************************************************************
    '*　機能：ファイルオープン処理                                               *
    '*　戻値：　0  = 正常                                                       *
    '*　　　　：　0以外 = エラー                                                *
    '*　備考：                                                                  *
    '****************************************************************************
    Private Function File_Open() As Integer
        Dim ctr As Integer
        Dim DA As LBasType.年度_F   '年度情報用
        Dim Modex As String
        Dim ret As Integer          'リターン値
        Dim ErrFg As Integer

        Modex = ""
        ErrFg = 0

        ctr = 0
        ' Steps: open the data source, load the grid, then fetch the initial year with SELECT_NO 1
        ' and NOW_FLG 1. Any non-zero ErrFg stops the sequence and is returned.
        Do While ctr <= 2

            Select Case ctr

                Case 0

                    ErrFg = LBASDBDAO00.JichiHDAO03_Open("", 0)

                Case 1

                    ' 1 (no rows) and −1 (read error) both count as failure here.
                    ErrFg = 年度_Aditm()

                Case 2

                    Call LBasClear.年度_Clear(DA)
                    DA.SELECT_NO = 1
                    DA.NOW_FLG = 1
                    ' This result does not change ErrFg, so a failed fetch only leaves TNendo as
                    ' it was and the form stays open.
                    ret = LBasInp.年度_Ginput(DA)
                    If ret = 0 Then
                        Call 年度_Dsp(DA)
                    End If

            End Select

            If ErrFg <> 0 Then
                Exit Do
            End If

            ctr = ctr + 1

        Loop

        File_Open = ErrFg

    End Function

    Private Sub Formnen_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown

        '   ファイルオープン処理
        Dim ErrFg As Integer
        ' Runs on Shown rather than Load, so the form is already visible while data loads; Load
        ' set the wait cursor and it is reset here.
        ErrFg = File_Open()
        Me.Cursor = Cursors.Default

        If ErrFg = 0 Then
            ' Errors from Focus are ignored so the form still opens.
            On Error Resume Next
            Call TNendo.Focus()
        Else
            ' Any open or load failure closes the form before the user can act.
            Call Me.Close()
        End If

    End Sub

    Private Sub Formnen_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load

        ' Load only prepares controls and an empty grid; data is read later in Formnen_Shown.
        Call Form_Set(Me, 2.0!)
        Call Text_Act()    'テキスト、操作制御（不可）処理
        Call Button_VB(True)   'ボタンー稼働可
        Call Grid_Set()
        Me.Cursor = Cursors.WaitCursor


    End Sub

    Private Sub EndButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles EndButton.Click

        ' The global is cleared first, so a blank or non-numeric TNendo leaves it in its cleared
        ' state.
        Call LBasClear.年度_Clear(LBasType.G年度_S)
        Call 年度_LCopy(LBasType.G年度_S)
        Call Me.Close()

    End Sub

    Private Sub OKButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles OKButton.Click

        Dim DA As LBasType.年度_F  '年度情報
        Dim Ctr As Integer

        Call LBasClear.年度_Clear(DA)
        ' Stops before any cursor or button change when validation fails, so nothing needs
        ' restoring.
        If Inp_Chk(DA) <> 0 Then Exit Sub
        Me.Cursor = Cursors.WaitCursor
        Call Button_VB(False)
        Ctr = Data_Act(DA)

        If Ctr = 0 Then
            ' Reloads the grid so the marks show the flags as stored after the update.
            Call 年度_Aditm()
            MsgBox("対象年度を [" & skanma(CStr(DA.年度), TNendo.MaxLength, 0) & "]年に、" & vbLf & "設定しました。", MsgBoxStyle.Exclamation, "メッセージ")
        Else
            MsgBox("対象年度は、エラーのため未設定です。", MsgBoxStyle.Exclamation, "メッセージ")
        End If

        Me.Cursor = Cursors.Default
        Call Button_VB(True)

        ' The global is set and the form closed only after a successful update; on failure the
        ' form stays open with buttons enabled again.
        If Ctr = 0 Then
            Call LBasClear.年度_Clear(LBasType.G年度_S)
            Call 年度_LCopy(LBasType.G年度_S)
            Call Me.Close()
        End If

    End Sub

    Private Sub ManuButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ManuButton.Click
        ' The tooltip set in Text_Act tells the user that this button shows the operating manual.
        HELP_Read(Me)
    End Sub

End Class
