' Builds and fills the two grids and two list boxes of the Formm02 form, and keeps the running
' balance of the editable grid. Grid_Set builds the 11-column editable grid meidat. Grid_ADD and
' Grid_TOADD fill it, Grid_DELSet removes rows from it, and GRID集計 writes the balance into its
' last column. Grid_LSet and Grid_LADD do the same for the 10-column read-only grid LMeidat.
' 款_Aditm and 項_Aditm fill Kan_LIst and Kou_LIst from the 費目マスタ table over OleDb. Column positions
' are hard-coded in the builders, the row adders and the summation, so a change to column order
' must be made in all of them together.
Imports LibJichi.LibLibrary
Imports LibJichi.LBas.LBasType
Imports LibJichi.LBas.LBasClear
Imports LibJichi.LBas.LBasInp
Imports LibJichi.LBas.LBas
Imports LibJichi.LBas.LBasCopy
Imports LibJichi.LBas.LBasDsp

Imports LibJichi.FormSrv.FORMDBAccess
Imports LibJichi.FormSrv.FORMDATAGridEvents
Imports LibJichi.FormSrv.HelpBas

Imports LibJichi.LBas.LBasChk
Imports LibJichi.LBas.LBasSEt
Imports LibJichi.LBas.LBasGrid

Imports LibJichi.LBas.LBasMST
Imports LibJichi.LBas.LBasDB
Imports LibJichi.FormSrv



Partial Public Class Formm02
    Inherits System.Windows.Forms.Form


#Region "ＰＲＩＶＡＴＥ定義 =================================="

#End Region


#Region "ＰＲＩＶＡＴE項目追加 =================================="
    ''' <summary>
    ''' Reloads Kou_LIst with every 項 row of 費目マスタ that matches the 年度, 入出 and 款 of DA. It returns 0
    ''' when at least one row was listed, and 1 when nothing matched or the query failed.
    ''' </summary>
    Private Function 項_Aditm(ByVal DA As 費目_F) As Integer
        Dim DB As MDBDB_F
        Dim HM As 費目_F

        Dim ADOSTM As String
        Dim Adocom As OleDb.OleDbCommand
        Dim ADOconection As OleDb.OleDbConnection
        Dim csr As OleDb.OleDbDataReader

        Dim SQLWhere As String
        Dim Key_Count As Integer

        項_Aditm = 0

        ' Access_JetSET fills DB, and its MDB_DBConection is used below as the connection string.
        Call Access_JetSET(DB)
        Cursor = Cursors.WaitCursor

        With Kou_LIst
            .Items.Clear()

            'SQL文
            ADOSTM = "費目マスタ"
            SQLWhere = " SELECT * "
            SQLWhere = SQLWhere & " FROM " & ADOSTM
            SQLWhere = SQLWhere & " WHERE 年度 = ?"
            SQLWhere = SQLWhere & " AND 入出 = ?"
            SQLWhere = SQLWhere & " AND 款 = ?"
            ' Rows whose 項 is 0 are left out of the list.
            SQLWhere = SQLWhere & " AND 項 <>" & 0
            SQLWhere = SQLWhere & " ORDER BY 款,項"

            Try
                '接続作成
                ADOconection = New System.Data.OleDb.OleDbConnection(DB.MDB_DBConection)
                'コマンド作成
                Adocom = New OleDb.OleDbCommand(SQLWhere, ADOconection)
                ' OleDb binds "?" placeholders by position and not by name, so these three calls
                ' must stay in the same order as 年度, 入出 and 款 in the WHERE clause.
                Adocom.Parameters.AddWithValue("@年度", DA.年度)
                Adocom.Parameters.AddWithValue("@入出", DA.入出)
                Adocom.Parameters.AddWithValue("@款", DA.款)
                ' A timeout of 0 makes the command wait with no time limit.
                Adocom.CommandTimeout = 0

                'データベース接続オープン
                ADOconection.Open()

                csr = Adocom.ExecuteReader

                ' Key_Count starts at 1 and is cleared on the first row read, so an empty result
                ' returns 1, the same as an error.
                Key_Count = 1

                While csr.Read
                    Key_Count = 0
                    Call 費目_Copy(HM, csr)

                    .Items.Add(skanma(HM.項, 3, 0) & ":" & HM.項費目名)

                End While

                csr.Close()
                'データベース接続クローズ
                ADOconection.Close()
                Adocom.Connection = Nothing
                Adocom.Transaction = Nothing
                Adocom = Nothing

                If .Items.Count > 0 Then
                    ' Going through -1 before 0 makes sure the move to the first item counts as a
                    ' selection change even if the index was already 0.
                    .SelectedIndex = -1
                    .SelectedIndex = 0
                End If

                HM.ER_String = ""

            Catch ex As Exception
                ' The exception is handled here, so the caller only sees the return value 1 after
                ' the message box is shown.
                Key_Count = 1
                HM.ER_String = ex.Message
                If csr IsNot Nothing Then csr.Close()
                If ADOconection IsNot Nothing Then ADOconection.Close()
                MessageBox.Show(HM.ER_String, "メッセージ")

            End Try

        End With

        ' The cursor is reset on both the success path and the error path, because the Catch does
        ' not rethrow.
        Cursor = Cursors.Default

        項_Aditm = Key_Count

    End Function
#End Region

#Region "ＰＲＩＶＡＴE款項目追加 =================================="
    ''' <summary>
    ''' Reloads Kan_LIst with the distinct 款 codes and names of 費目マスタ for DA's 年度 and 入出, leaving
    ''' out 款 0. It returns 0 when rows were found and 1 when none were found or the query failed,
    ''' like 項_Aditm.
    ''' </summary>
    Private Function 款_Aditm(ByVal DA As 費目_F) As Integer
        Dim DB As MDBDB_F
        Dim HM As 費目_F

        Dim ADOSTM As String
        Dim Adocom As OleDb.OleDbCommand
        Dim ADOconection As OleDb.OleDbConnection
        Dim csr As OleDb.OleDbDataReader

        Dim SQLWhere As String
        Dim Key_Count As Integer

        款_Aditm = 0

        Call Access_JetSET(DB)
        Cursor = Cursors.WaitCursor

        With Kan_LIst
            .Items.Clear()

            'SQL文
            ADOSTM = "費目マスタ"
            ' DISTINCT covers both the code and the name, so a 款 stored with two different 款費目名
            ' values appears as two entries.
            SQLWhere = " SELECT DISTINCT "
            SQLWhere = SQLWhere & " 款 AS 款NO"
            SQLWhere = SQLWhere & ",款費目名 AS 費目名"
            SQLWhere = SQLWhere & " FROM " & ADOSTM
            SQLWhere = SQLWhere & " WHERE 年度 = ?"
            SQLWhere = SQLWhere & " AND 入出 = ?"
            SQLWhere = SQLWhere & " AND 款 <>" & 0
            SQLWhere = SQLWhere & " ORDER BY 款"

            Try
                '接続作成
                ADOconection = New System.Data.OleDb.OleDbConnection(DB.MDB_DBConection)
                'コマンド作成
                Adocom = New OleDb.OleDbCommand(SQLWhere, ADOconection)
                Adocom.Parameters.AddWithValue("@年度", DA.年度)
                Adocom.Parameters.AddWithValue("@入出", DA.入出)
                Adocom.CommandTimeout = 0

                'データベース接続オープン
                ADOconection.Open()

                csr = Adocom.ExecuteReader

                Key_Count = 1

                While csr.Read
                    Key_Count = 0
                    ' HM is cleared for each row so that a NULL column keeps the cleared value
                    ' instead of the previous row's value.
                    Call 費目_Clear(HM)

                    If IsDBNull(csr("款NO")) = False Then
                        HM.款 = CInt(csr("款NO"))
                    End If
                    If IsDBNull(csr("費目名")) = False Then
                        HM.款費目名 = CStr(csr("費目名"))
                    End If

                    .Items.Add(skanma(HM.款, 3, 0) & ":" & HM.款費目名)

                End While

                csr.Close()
                'データベース接続クローズ
                ADOconection.Close()
                Adocom.Connection = Nothing
                Adocom.Transaction = Nothing
                Adocom = Nothing

                If .Items.Count > 0 Then
                    .SelectedIndex = -1
                    .SelectedIndex = 0
                End If

                HM.ER_String = ""

            Catch ex As Exception
                Key_Count = 1
                HM.ER_String = ex.Message
                If csr IsNot Nothing Then csr.Close()
                If ADOconection IsNot Nothing Then ADOconection.Close()
                MessageBox.Show(HM.ER_String, "メッセージ")

            End Try

        End With

        Cursor = Cursors.Default

        款_Aditm = Key_Count

    End Function
#End Region

#Region "ＰＲＩＶＡＴE入出結合 =================================="
    ''' <summary>
    ''' Fills the 入出 combo column of LMeidat with the three values that Grid_LADD writes. Column 2
    ''' is that combo because Grid_LSet inserts it right after column 1. A combo cell whose value is
    ''' not in its Items list raises a DataError.
    ''' </summary>
    Private Sub 入出_LSet()
        With Me.LMeidat
            CType(.Columns(2), DataGridViewComboBoxColumn).Items.Add("")
            CType(.Columns(2), DataGridViewComboBoxColumn).Items.Add("収入")
            CType(.Columns(2), DataGridViewComboBoxColumn).Items.Add("支出")
        End With
    End Sub
#End Region

#Region "ＰＲＩＶＡＴE入出結合 =================================="
    ''' <summary>
    ''' Same as 入出_LSet, but for the combo column of meidat, which Grid_Set builds and Grid_ADD
    ''' fills.
    ''' </summary>
    Private Sub 入出_Set()
        With Me.meidat
            CType(.Columns(2), DataGridViewComboBoxColumn).Items.Add("")
            CType(.Columns(2), DataGridViewComboBoxColumn).Items.Add("収入")
            CType(.Columns(2), DataGridViewComboBoxColumn).Items.Add("支出")
        End With
    End Sub
#End Region

#Region "ＰＲＩＶＡＴEグリッドにロウを削除 =================================="
    ''' <summary>
    ''' Removes row SROW from meidat and renumbers the remaining rows. It returns 1 if the removal
    ''' throws, for example on an index outside the row range, and 0 otherwise.
    ''' </summary>
    Private Function Grid_DELSet(SROW As Integer) As Integer

        Dim CHK_CODE As String
        Dim IDX As Integer

        Grid_DELSet = 0

        CHK_CODE = ""


        With Me.meidat

            Try
                .Rows.Remove(.Rows(SROW))
            Catch ex As Exception
                CHK_CODE = Trim(ex.Message)
                Grid_DELSet = 1
            End Try

        End With

        If Grid_DELSet = 0 Then

            With Me.Row_Chk

                ' Checked is forced to False, so after a successful delete the grid always goes
                ' back to cell selection mode.
                .Checked = False

                If .Checked = False Then

                    .Text = "列選択モード"
                    .BackColor = Color.LightGoldenrodYellow
                    meidat.SelectionMode = DataGridViewSelectionMode.CellSelect

                Else
                    .Text = "行選択モード"
                    .BackColor = Color.Gold
                    meidat.SelectionMode = DataGridViewSelectionMode.FullRowSelect

                End If

            End With

            ' Column 0 is rewritten as 1, 2, 3 and so on in row order. For example, deleting the
            ' second of five rows leaves four rows numbered 1 to 4.
            For IDX = 0 To meidat.RowCount - 1

                meidat.Rows(IDX).Cells(0).Value = CStr(IDX + 1)

            Next

        End If

    End Function
#End Region

#Region "ＰＲＩＶＡＴEグリッドサブルーチン(読込データセット) =================================="
    ''' <summary>
    ''' Appends one row to the read-only grid LMeidat. The values are in the same order as the 10
    ''' columns Grid_LSet creates.
    ''' </summary>
    Private Sub Grid_LADD(ByVal DA As 明細_F)

        Dim WK_IO As String

        WK_IO = ""
        ' 入出 0 maps to 収入, 1 maps to 支出 and any negative value maps to an empty string. The empty
        ' string is one of the combo items, so -1 shows a blank cell.
        If DA.入出 >= 0 Then
            WK_IO = "収入"
            If DA.入出 = 1 Then
                WK_IO = "支出"
            End If
        End If

        With Me.LMeidat
            ' A date whose year is 1950 or earlier, and a 款 or 項 of 0, is shown as a blank cell
            ' instead of a value.
            .Rows.Add(New [Object]() _
                        {skanma(DA.登録番号, 6, 0), _
                         If(Val(Format(DA.起票日, "yyyy")) > 1950, Format(DA.起票日, "yyyy/MM/dd"), ""), _
                         Trim(WK_IO), _
                         If(DA.款 <> 0, skanma(DA.款, 3, 0), ""), _
                         If(DA.項 <> 0, skanma(DA.項, 3, 0), ""), _
                         Trim(DA.款費目名), _
                         Trim(DA.項費目名), _
                         Trim(DA.摘要), _
                         kanma(DA.収入金額, 11, 0), _
                         kanma(DA.支出金額, 11, 0)})


        End With

        Exit Sub

    End Sub
#End Region

#Region "ＰＲＩＶＡＴEグリッドをクリア =================================="
    ''' <summary>
    ''' Removing the columns as well as the rows lets Grid_LSet rebuild the grid without duplicate
    ''' columns or duplicate combo items.
    ''' </summary>
    Private Sub Grid_LClear()
        With Me.LMeidat
            .Columns.Clear()
            .Rows.Clear()
        End With
        Exit Sub
    End Sub
#End Region

#Region "ＰＲＩＶＡＴEグリッドをセット =================================="
    ''' <summary>
    ''' Rebuilds LMeidat with 9 text columns plus the 入出 combo at position 2, 10 columns in all,
    ''' every one read-only and selected by full row.
    ''' </summary>
    Private Sub Grid_LSet()
        Dim OBJcom1() As DataGridViewComboBoxColumn
        Dim objtext() As DataGridViewTextBoxColumn
        Dim SCNT As Integer
        Dim ECNT As Integer
        Dim Index As Integer

        ECNT = 0
        ' SCNT is the last index of objtext, so 8 means 9 text columns.
        SCNT = 8

        Call Grid_LClear()

        Try
            '項目数確変
            With Me.LMeidat

                '全体のフォント設定
                .Font = New Font("ＭＳ ゴシック", 10)

                .SelectionMode = DataGridViewSelectionMode.FullRowSelect

                .RowHeadersVisible = False
                .AutoGenerateColumns = False
                .AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.None

                '列オブジェクト生成
                ReDim OBJcom1(1)
                ReDim objtext(SCNT)

                '列オブジェクト生成
                ECNT = 0

                objtext(ECNT) = New DataGridViewTextBoxColumn
                objtext(ECNT).DataPropertyName = "番号"
                objtext(ECNT).HeaderText = "番号"
                objtext(ECNT).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                objtext(ECNT).Width = 58

                ECNT = ECNT + 1

                objtext(ECNT) = New DataGridViewTextBoxColumn
                objtext(ECNT).DataPropertyName = "起票日"
                objtext(ECNT).HeaderText = "起票日"
                objtext(ECNT).Width = 97

                ' The combo is created with the text columns but added to the grid only inside the
                ' loop, after column 1.
                OBJcom1(0) = New DataGridViewComboBoxColumn
                OBJcom1(0).DataPropertyName = "入出"
                OBJcom1(0).HeaderText = "入出"
                OBJcom1(0).Width = 68

                ECNT = ECNT + 1

                objtext(ECNT) = New DataGridViewTextBoxColumn
                objtext(ECNT).DataPropertyName = "費目"
                objtext(ECNT).HeaderText = "費目"
                objtext(ECNT).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                objtext(ECNT).Width = 29

                ECNT = ECNT + 1

                objtext(ECNT) = New DataGridViewTextBoxColumn
                objtext(ECNT).DataPropertyName = "説明"
                objtext(ECNT).HeaderText = "説明"
                objtext(ECNT).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                objtext(ECNT).Width = 29

                ECNT = ECNT + 1

                objtext(ECNT) = New DataGridViewTextBoxColumn
                objtext(ECNT).DataPropertyName = "費目名"
                objtext(ECNT).HeaderText = "費目名"
                objtext(ECNT).Width = 97

                ECNT = ECNT + 1

                objtext(ECNT) = New DataGridViewTextBoxColumn
                objtext(ECNT).DataPropertyName = "説明名"
                objtext(ECNT).HeaderText = "説明名"
                objtext(ECNT).Width = 97

                ECNT = ECNT + 1

                objtext(ECNT) = New DataGridViewTextBoxColumn
                objtext(ECNT).DataPropertyName = "摘要"
                objtext(ECNT).HeaderText = "摘要"
                objtext(ECNT).Width = 291

                ECNT = ECNT + 1

                objtext(ECNT) = New DataGridViewTextBoxColumn
                objtext(ECNT).DataPropertyName = "収入金額"
                objtext(ECNT).HeaderText = "収入金額"
                objtext(ECNT).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                objtext(ECNT).Width = 107

                ECNT = ECNT + 1

                objtext(ECNT) = New DataGridViewTextBoxColumn
                objtext(ECNT).DataPropertyName = "支出金額"
                objtext(ECNT).HeaderText = "支出金額"
                objtext(ECNT).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                objtext(ECNT).Width = 107

                ' Index is the objtext index, but .Columns(Index) is the grid position. After
                ' Index 1 these differ by one, so the loop sets grid columns 0 to 8 and the line
                ' after the loop covers column 9.
                For Index = 0 To SCNT

                    .Columns.Add(objtext(Index))
                    If Index = 1 Then
                        .Columns.Add(OBJcom1(0))
                    End If

                    .Columns(Index).ReadOnly = True

                Next Index
                .Columns(SCNT + 1).ReadOnly = True


                Call 入出_LSet()

            End With

        Catch ex As Exception
            MessageBox.Show(ex.ToString, "Grid_Setで例外発生")
        End Try

        Exit Sub

    End Sub
#End Region

#Region "ＰＲＩＶＡＴEグリッドサブルーチン(明細追加) =================================="
    ''' <summary>
    ''' Appends one row to meidat in the 11-column order built by Grid_Set, with the same blanking
    ''' rules as Grid_LADD plus the 差引残額 value in column 10.
    ''' </summary>
    Private Sub Grid_ADD(ByVal DA As 明細_F)

        Dim WK_IO As String

        WK_IO = ""
        If DA.入出 >= 0 Then
            WK_IO = "収入"
            If DA.入出 = 1 Then
                WK_IO = "支出"
            End If
        End If

        With Me.meidat
            .Rows.Add(New [Object]() _
                        {skanma(DA.登録番号, 6, 0), _
                         If(Val(Format(DA.起票日, "yyyy")) > 1950, Format(DA.起票日, "yyyy/MM/dd"), ""), _
                         Trim(WK_IO), _
                         If(DA.款 <> 0, skanma(DA.款, 3, 0), ""), _
                         If(DA.項 <> 0, skanma(DA.項, 3, 0), ""), _
                         Trim(DA.款費目名), _
                         Trim(DA.項費目名), _
                         Trim(DA.摘要), _
                         kanma(DA.収入金額, 11, 0), _
                         kanma(DA.支出金額, 11, 0), _
                         kanma(DA.差引残額, 11, 0)})


        End With

        Exit Sub

    End Sub
#End Region

#Region "ＰＲＩＶＡＴEグリッドをクリア =================================="
    Private Sub Grid_Clear()
        With Me.meidat
            .Columns.Clear()
            .Rows.Clear()
        End With
        Exit Sub
    End Sub
#End Region

#Region "ＰＲＩＶＡＴEグリッドをセット =================================="
    ''' <summary>
    ''' Rebuilds meidat with 10 text columns plus the 入出 combo at position 2, 11 columns in all.
    ''' Cells can be selected one at a time, and the date, 入出, codes, 摘要 and amounts can be edited.
    ''' </summary>
    Private Sub Grid_Set()
        Dim OBJcom1() As DataGridViewComboBoxColumn
        Dim objtext() As DataGridViewTextBoxColumn
        Dim SCNT As Integer
        Dim ECNT As Integer
        Dim Index As Integer

        ECNT = 0
        ' SCNT 9 gives 10 text columns, indices 0 to 9. With the combo inserted, the last grid
        ' column is 10.
        SCNT = 9

        Call Grid_Clear()

        Try
            '項目数確変
            With Me.meidat

                '全体のフォント設定
                .Font = New Font("ＭＳ ゴシック", 10)

                .SelectionMode = DataGridViewSelectionMode.CellSelect

                .RowHeadersVisible = False
                .AutoGenerateColumns = False
                .AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.None

                '列オブジェクト生成
                ReDim OBJcom1(1)
                ReDim objtext(SCNT)

                '列オブジェクト生成
                ECNT = 0

                objtext(ECNT) = New DataGridViewTextBoxColumn
                objtext(ECNT).DataPropertyName = "番号"
                objtext(ECNT).HeaderText = "番号"
                objtext(ECNT).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                objtext(ECNT).Width = 58

                ECNT = ECNT + 1

                objtext(ECNT) = New DataGridViewTextBoxColumn
                objtext(ECNT).DataPropertyName = "起票日"
                objtext(ECNT).HeaderText = "起票日"
                objtext(ECNT).Width = 97

                OBJcom1(0) = New DataGridViewComboBoxColumn
                OBJcom1(0).DataPropertyName = "入出"
                OBJcom1(0).HeaderText = "入出"
                OBJcom1(0).Width = 68

                ECNT = ECNT + 1

                objtext(ECNT) = New DataGridViewTextBoxColumn
                objtext(ECNT).DataPropertyName = "費目"
                objtext(ECNT).HeaderText = "費目"
                objtext(ECNT).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                objtext(ECNT).Width = 29

                ECNT = ECNT + 1

                objtext(ECNT) = New DataGridViewTextBoxColumn
                objtext(ECNT).DataPropertyName = "説明"
                objtext(ECNT).HeaderText = "説明"
                objtext(ECNT).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                objtext(ECNT).Width = 29

                ECNT = ECNT + 1

                objtext(ECNT) = New DataGridViewTextBoxColumn
                objtext(ECNT).DataPropertyName = "費目名"
                objtext(ECNT).HeaderText = "費目名"
                objtext(ECNT).Width = 97

                ECNT = ECNT + 1

                objtext(ECNT) = New DataGridViewTextBoxColumn
                objtext(ECNT).DataPropertyName = "説明名"
                objtext(ECNT).HeaderText = "説明名"
                objtext(ECNT).Width = 97
                ' 説明名 stays in the grid but is hidden, which keeps the column positions the same
                ' as in LMeidat.
                objtext(ECNT).Visible = False

                ECNT = ECNT + 1

                objtext(ECNT) = New DataGridViewTextBoxColumn
                objtext(ECNT).DataPropertyName = "摘要"
                objtext(ECNT).HeaderText = "摘要"
                objtext(ECNT).Width = 388

                ECNT = ECNT + 1

                objtext(ECNT) = New DataGridViewTextBoxColumn
                objtext(ECNT).DataPropertyName = "収入金額"
                objtext(ECNT).HeaderText = "収入金額"
                objtext(ECNT).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                objtext(ECNT).Width = 107

                ECNT = ECNT + 1

                objtext(ECNT) = New DataGridViewTextBoxColumn
                objtext(ECNT).DataPropertyName = "支出金額"
                objtext(ECNT).HeaderText = "支出金額"
                objtext(ECNT).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                objtext(ECNT).Width = 107

                ECNT = ECNT + 1

                objtext(ECNT) = New DataGridViewTextBoxColumn
                objtext(ECNT).DataPropertyName = "差引残額"
                objtext(ECNT).HeaderText = "差引残額"
                objtext(ECNT).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                objtext(ECNT).Width = 107

                For Index = 0 To SCNT

                    .Columns.Add(objtext(Index))
                    If Index = 1 Then
                        .Columns.Add(OBJcom1(0))
                    End If

                    ' Column 0 (number), 5 and 6 (names) are read-only, and the others in the loop
                    ' are editable. Column 10, the balance, is made read-only after the loop.
                    Select Case Index
                        Case 0, 5, 6, 10
                            .Columns(Index).ReadOnly = True
                        Case Else
                            .Columns(Index).ReadOnly = False
                    End Select

                Next Index
                .Columns(SCNT + 1).ReadOnly = True


                Call 入出_Set()

            End With

        Catch ex As Exception
            MessageBox.Show(ex.ToString, "Grid_Setで例外発生")
        End Try

        Exit Sub

    End Sub
#End Region

#Region "ＰＲＩＶＡＴE表示(年度） =================================="
    ''' <summary>
    ''' Shows the year in TNendo, formatted to the box's MaxLength, and the start and end dates of
    ''' the period in THani.
    ''' </summary>
    Private Sub 年度_Dsp(ByVal DA As 年度_F)

        With Me.TNendo
            .Text = skanma(DA.年度, .MaxLength, 0)

        End With

        With Me.THani
            .Text = Format(DA.開始年月日, "yyyy/MM/dd") & " ～ " & Format(DA.終了年月日, "yyyy/MM/dd")
        End With


        Exit Sub

    End Sub
#End Region

#Region "ＰＲＩＶＡＴE説明書き=================================="
    Private Sub ManuButton_Click(sender As Object, e As EventArgs) Handles ManuButton.Click
        Call HELP_Read(Me)

    End Sub
#End Region

#Region "ＰＲＩＶＡＴE（画面入力情報のチェック） =================================="
    ''' <summary>
    ''' Clears DA, then runs the checks in order and stops at the first one that fails. It returns 0
    ''' only if the year is set and 件数_Chk returns 0. DA comes back holding 年度 from L年度_S.
    ''' </summary>
    Private Function Inp_Chk(ByRef DA As 明細_F) As Integer

        Dim SEQNO As Integer

        Inp_Chk = 0
        Call 明細_Clear(DA)

        ' Step 0 checks the year and step 1 calls 件数_Chk. A nonzero result leaves the loop, so
        ' 件数_Chk is never reached when the year is 0.
        For SEQNO = 0 To 1

            Select Case SEQNO
                Case 0
                    DA.年度 = L年度_S.年度

                    If DA.年度 = 0 Then
                        MsgBox("対象年度を設定して下さい。", MsgBoxStyle.Exclamation, "メッセージ")
                        Inp_Chk = 1
                    End If

                Case 1
                    Inp_Chk = 件数_Chk()

            End Select

            If Inp_Chk <> 0 Then
                Exit For
            End If

        Next SEQNO

        Exit Function

    End Function
#End Region

#Region "ＰＲＩＶＡＴEグリッドに集計 =================================="
    ''' <summary>
    ''' Walks meidat from the top and writes a running balance into column 10. The balance starts
    ''' from the carry-over in TZenKuri and adds each row's 収入金額 and subtracts its 支出金額. It stops at
    ''' the first incomplete row or at the trial row limit, then passes the totals to Text_DSP.
    ''' </summary>
    Private Sub GRID集計()

        Dim IDX As Integer
        Dim HM As 明細_F
        Dim SEQ As Integer
        Dim LCOM As Integer
        Dim IDX_Str As String
        Dim WK_Code As Integer

        SEQ = 0
        Call 明細_Clear(HM)

        With Me.TZenKuri

            If IsNumeric(.Text) = True Then
                ' A non-numeric carry-over leaves the cleared value, so the balance then starts
                ' from that value.
                HM.繰越金額 = kanmanukiL(.Text)
            End If

        End With

        With Me.meidat

            For IDX = 0 To .RowCount - 1

                LCOM = IDX

                ' When the date cell is not a valid date, this placeholder stays in place, and the
                ' year check below then ends the loop.
                HM.起票日 = "00:00:00"

                SEQ = 1

                If IsDate(.Item(SEQ, LCOM).Value) = True Then
                    IDX_Str = CStr(.Item(SEQ, LCOM).Value)

                    HM.起票日 = CDate(IDX_Str)

                End If

                SEQ = 2

                ' 入出 is reset for each row, so a blank combo counts as 収入 (0). Both amount columns
                ' are summed whatever 入出 holds.
                HM.入出 = 0

                If Trim(CStr(.Item(SEQ, LCOM).Value)) = "収入" Then
                    HM.入出 = 0
                End If

                If Trim(CStr(.Item(SEQ, LCOM).Value)) = "支出" Then
                    HM.入出 = 1
                End If

                SEQ = 3

                HM.款 = 0
                If IsNumeric(.Item(SEQ, LCOM).Value) = True Then
                    HM.款 = kanmanukiL(.Item(SEQ, LCOM).Value)
                End If

                SEQ = 4

                HM.項 = 0
                If IsNumeric(.Item(SEQ, LCOM).Value) = True Then
                    HM.項 = kanmanukiL(.Item(SEQ, LCOM).Value)
                End If

                WK_Code = 0
                ' A row with no real date, or with 款 or 項 empty or 0, ends the walk. Blank rows
                ' added by Grid_TOADD therefore stop the summation, and later rows keep their old
                ' balance.
                If Val(Format(HM.起票日, "yyyy")) < 1950 Then
                    WK_Code = 1
                End If
                If HM.入出 < 0 Then
                    WK_Code = 1
                End If
                If HM.款 <= 0 Then
                    WK_Code = 1
                End If
                If HM.項 <= 0 Then
                    WK_Code = 1
                End If

                If WK_Code <> 0 Then
                    Exit For
                End If

                If IsNumeric(.Item(8, LCOM).Value) = True Then
                    HM.収入金額 = HM.収入金額 + kanmanukiL(.Item(8, LCOM).Value)
                End If

                If IsNumeric(.Item(9, LCOM).Value) = True Then
                    HM.支出金額 = HM.支出金額 + kanmanukiL(.Item(9, LCOM).Value)
                End If

                ' The totals build up across rows. For example, a carry-over of 1,000, then a row
                ' with income 500, then a row with expense 200 gives balances 1,500 and 1,300.
                HM.差引残額 = HM.繰越金額 + HM.収入金額 - HM.支出金額

                .Item(10, LCOM).Value = kanma(HM.差引残額, 11, 0)

                ' Unless OGATA_KEY is 999, the walk stops once IDX reaches OGATAMAXMEISA and
                ' OKButton is disabled. That row's balance has already been written by then.
                If OGATA_KEY <> 999 Then
                    If IDX >= OGATAMAXMEISA Then
                        MsgBox("登録件数 " & IDX & vbLf & "試用登録件数(" & 30 & "をオーバーします。", MsgBoxStyle.Exclamation, "メッセージ")

                        Me.OKButton.Enabled = False
                        Exit For

                    End If
                End If

            Next


        End With

        ' Text_DSP receives the totals up to the row where the walk stopped, not necessarily the
        ' whole grid.
        Call Text_DSP(HM)

        Exit Sub

    End Sub
#End Region

#Region "ＰＲＩＶＡＴEグリッドにロウを追加 =================================="
    ''' <summary>
    ''' Appends six blank rows to meidat numbered after DA.登録番号, then scrolls so the row at
    ''' LRowIndex is current with a few rows of context above it. LRowIndex must already be a valid
    ''' row index. It always returns 0.
    ''' </summary>
    Private Function Grid_TOADD(ByRef DA As 明細_F) As Integer

        Dim IDX As Integer
        Dim HM As 明細_F
        Dim LCOM As Integer

        Grid_TOADD = 0

        LCOM = 0

        Call 明細_Clear(HM)

        '追加行カウント
        HM.入出 = -1

        ' For example, DA.登録番号 10 gives rows numbered 11 to 16, and HM.登録番号 ends at 17.
        HM.登録番号 = DA.登録番号 + 1

        For IDX = 1 To 6

            Call Grid_ADD(HM)

            HM.登録番号 = HM.登録番号 + 1

        Next

        LCOM = LRowIndex

        ' When rows exist after LRowIndex - 3, the view starts three rows above the current row,
        ' with a floor of 0. For example, LRowIndex 10 with 16 rows gives 15 - 7 = 8 > 0, so the
        ' view starts at row 7.
        If Me.meidat.RowCount - 1 - (LRowIndex - 3) > 0 Then
            LCOM = LRowIndex - 3
        End If

        If LCOM < 0 Then
            LCOM = 0
        End If


        With Me.meidat
            .FirstDisplayedCell = .Item(1, LCOM)
            .CurrentCell = .Item(1, LRowIndex)
        End With

        ' LMAXRow becomes the last number assigned, 16 in the example above.
        LMAXRow = CInt(HM.登録番号 - 1)

        Exit Function

    End Function
#End Region

End Class
