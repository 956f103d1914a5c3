' Handles mouse and focus events for the entry grid meidat, the two pick-lists Kan_LIst and
' Kou_LIst, a movable month calendar and the secondary grid LMeidat. Option Compare Text makes
' string comparisons in this file ignore case. A mouse down in meidat reads the clicked row into
' local records and picks a List_VB code by column. Choosing from Kan_LIst then Kou_LIst moves the
' current cell from column 4 to column 7. The handlers share the setting() focus flags, the
' startX/StartY drag origin, L入出 and the year held in L年度_S.
Option Compare Text

Partial Public Class Formm02
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Reads the clicked row of meidat into a 明細 record and a 費目 record. It then sets the IME per
    ''' column and opens or closes lists through List_VB by column. Right clicks select a whole row,
    ''' and other clicks drop the grid back to cell selection.
    ''' </summary>
    Private Sub meidat_CellMouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellMouseEventArgs) Handles meidat.CellMouseDown

        Dim L明細_S As LBasType.明細_F ' (明細) 
        Dim L費目_S As LBasType.費目_F   '// (費目) 
        Dim Rentan As Object
        Dim Ret% = 0
        Dim LCol As Integer
        Dim LRow As Integer
        Dim Wkstr$ = ""
        LCol = 0
        LRow = 0

        LBasClear.明細_Clear(L明細_S)
        LBasClear.明細_Clear(L明細_S)
        ' Both records take their year from the form-wide L年度_S, so every lookup below is scoped
        ' to the current year.
        L明細_S.年度 = L年度_S.年度
        L費目_S.年度 = L年度_S.年度
        Dim OnMEidatData As DataGridViewEx = meidat
        ' Header clicks report RowIndex -1, and Rows(-1) below would throw, so they end the
        ' handler here.
        If e.RowIndex < 0 Then
            Return
        End If
        Rentan = OnMEidatData.CurrentCell.Value
        LCol = OnMEidatData.CurrentCell.ColumnIndex
        LRow = OnMEidatData.CurrentCell.RowIndex
        ' Every column except the date column first gets List_VB(0). The date column's list
        ' handling is left to the second Select below.
        If e.ColumnIndex <> 1 Then
            Try
            Catch ex As Exception
            End Try
            Rentan = OnMEidatData.CurrentCell.Value
            LCol = OnMEidatData.CurrentCell.ColumnIndex
            LRow = OnMEidatData.CurrentCell.RowIndex
            Call List_VB(0)
        End If

        ' Column 2 text is checked first, so 入出_CHK runs only for rows with something there. A
        ' blank cell leaves 入出 at its cleared value.
        Wkstr$ = Trim(CStr(OnMEidatData.Rows(e.RowIndex).Cells(2).Value))
        If Len(Trim(Wkstr$)) > 0 Then
            L入出 = 入出_CHK(e.RowIndex)
            L明細_S.入出 = L入出
            L費目_S.入出 = L入出
        End If

        ' Each cell is converted only when IsNumeric accepts it, so a blank or text cell keeps the
        ' cleared field. CLng rounds to the nearest even integer on a tie, so 3.5 gives 4 and 2.5
        ' gives 2.
        If IsNumeric(OnMEidatData.Rows(e.RowIndex).Cells(0).Value) Then
            L明細_S.登録番号 = CLng(OnMEidatData.Rows(e.RowIndex).Cells(0).Value)
        End If

        If IsDate(OnMEidatData.Rows(e.RowIndex).Cells(1).Value) Then
            ' Formatting to "yyyy/MM/dd" and parsing back drops any time of day, leaving the date
            ' at midnight.
            L明細_S.起票日 = CDate(Format(CDate(OnMEidatData.Rows(e.RowIndex).Cells(1).Value), "yyyy/MM/dd")) '//(起票日)
        End If

        ' When column 1 held no date, 起票日 keeps its cleared value, and a year below 1950 sets Ret%
        ' to 1.
        If Val(Format(L明細_S.起票日, "yyyy")) < 1950 Then
            Ret% = 1
        End If

        If IsNumeric(OnMEidatData.Rows(e.RowIndex).Cells(3).Value) Then
            L明細_S.款 = CLng(OnMEidatData.Rows(e.RowIndex).Cells(3).Value) '//(款)
        End If

        If IsNumeric(OnMEidatData.Rows(e.RowIndex).Cells(4).Value) Then
            L明細_S.項 = CLng(OnMEidatData.Rows(e.RowIndex).Cells(4).Value) '//(項)
        End If

        L費目_S.款 = L明細_S.款
        L費目_S.項 = L明細_S.項

        ' A 款 of zero or a negative 項 also sets Ret% to 1.
        If L明細_S.款 = 0 Or L明細_S.項 < 0 Then
            Ret% = 1

        End If

        ' Date, code and amount columns get the IME turned off, and the 摘要 text column (7) gets
        ' Hiragana input.
        Select Case e.ColumnIndex
            Case 1  ' 起票日
                OnMEidatData.ImeMode = ImeMode.Off
            Case 3 ' 款
                OnMEidatData.ImeMode = ImeMode.Off
            Case 4 ' 項
                OnMEidatData.ImeMode = ImeMode.Off
            Case 7 ' 摘要
                OnMEidatData.ImeMode = ImeMode.Hiragana
            Case 8 ' 収入
                OnMEidatData.ImeMode = ImeMode.Off
            Case 9 ' 支出
                OnMEidatData.ImeMode = ImeMode.Off
        End Select

        ' For column 1, a hidden MonthCalendar leads to List_VB(3). When it is already visible,
        ' List_VB(0) runs and focus goes to the calendar, so repeated clicks alternate the two
        ' paths.
        Select Case e.ColumnIndex
            Case 1  ' 起票日
                If MonthCalendar.Visible = False Then
                    Call List_VB(3)
                Else
                    Call List_VB(0)
                    MonthCalendar.Focus()
                End If


            Case 2 ' 入出
                Call List_VB(0)
                L入出 = 入出_CHK(e.RowIndex)
            Case 3 ' 款
                Rentan = OnMEidatData.CurrentCell.Value
                LCol = OnMEidatData.CurrentCell.ColumnIndex
                LRow = OnMEidatData.CurrentCell.RowIndex
                L入出 = 入出_CHK(e.RowIndex)
                ' For column 3, 款_Aditm and List_VB(1) run only while GP1 is hidden. Otherwise
                ' List_VB(0) runs, so a second click takes the other path.
                If GP1.Visible = False Then
                    Ret% = 款_Aditm(L費目_S)
                    Call List_VB(1)
                Else
                    Call List_VB(0)
                End If

            Case 4 ' 項
                Rentan = OnMEidatData.CurrentCell.Value
                LCol = OnMEidatData.CurrentCell.ColumnIndex
                LRow = OnMEidatData.CurrentCell.RowIndex
                L入出 = 入出_CHK(LRow)
                ' For column 4 the same pattern is keyed on GP2. 款費目_Input runs at H_LEVEL 0 with
                ' the row's 款/項 before List_VB(2).
                If GP2.Visible = False Then
                    L費目_S.H_LEVEL = 0
                    Ret% = 款費目_Input(L費目_S, 0)
                    Call List_VB(2)
                Else
                    Call List_VB(0)
                End If
            Case 7 ' 摘要
                OnMEidatData.ImeMode = ImeMode.Hiragana
            Case 8 ' 収入
                OnMEidatData.ImeMode = ImeMode.Off
            Case 9 ' 支出
                OnMEidatData.ImeMode = ImeMode.Off
            Case Else
        End Select
        OnMEidatData = Nothing
        ' Right clicks select the clicked row only in full-row mode. Otherwise they show a message
        ' asking the user to switch with the [列選択] button first.
        If e.Button = Windows.Forms.MouseButtons.Right Then

            If meidat.SelectionMode = DataGridViewSelectionMode.FullRowSelect Then
                If e.ColumnIndex >= 0 And e.RowIndex >= 0 Then
                    With meidat
                        .ClearSelection()
                        .Rows(e.RowIndex).Selected = True


                    End With
                End If
            Else
                MsgBox("先に、下部の[列選択]をクリックし、[行選択]にして下さい。", vbExclamation, "メッセージ")

            End If


        Else
            ' Any other button unchecks Row_Chk, relabels it and returns meidat to cell selection,
            ' so row mode ends on the next ordinary click.
            With Row_Chk

                If .Checked Then
                    .Checked = False
                    .Text = "列選択モード"
                    .BackColor = System.Drawing.Color.LightGoldenrodYellow
                    meidat.SelectionMode = DataGridViewSelectionMode.CellSelect
                End If
            End With
        End If

    End Sub

    Private Sub Kan_LIst_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Kan_LIst.Click


    End Sub

    Private Sub Kan_LIst_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles Kan_LIst.GotFocus
        ' setting(0) is 1 while Kan_LIst has focus and 0 after it loses focus.
        setting(0) = 1
    End Sub

    Private Sub Kan_LIst_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles Kan_LIst.LostFocus
        setting(0) = 0
    End Sub

    ''' <summary>
    ''' Takes the 款 code from the chosen Kan_LIst item and runs 款費目_Input for the current meidat
    ''' row. On a zero return it moves the entry point to the row's column 4 and Kou_LIst.
    ''' </summary>
    Private Sub Kan_LIst_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Kan_LIst.MouseDown

        Dim Wk_Array() As String
        Dim LL As Integer
        Dim L費目_S As LBasType.費目_F   '// (費目) 
        Dim V_I As Integer = 0
        Dim Row As Integer
        Dim RetCod As Integer = 1
        Row = 0
        ' Raising the flag here makes the block below run on every mouse down, whatever the focus
        ' order.
        setting(0) = 1


        If setting(0) Then
            RetCod = 1
            LBasClear.費目_Clear(L費目_S)
            Row = meidat.CurrentRow.Index
            L入出 = 入出_CHK(Row)
            L費目_S.入出 = L入出
            L費目_S.年度 = L年度_S.年度
            ' The item text is split on ":" and Val reads the leading number, so an item "12:…"
            ' yields 款 12. Text without a leading number yields 0 and skips the lookup.
            Wk_Array = Split(Kan_LIst.SelectedItem, ":")
            LL = UBound(Wk_Array)
            If LL >= 0 Then
                L費目_S.款 = Val(Wk_Array(0))
            End If

            If L費目_S.款 <> 0 Then
                L費目_S.H_LEVEL = 0
                RetCod = 款費目_Input(L費目_S, 0)
                ' From here on, a runtime error skips to the next statement instead of leaving the
                ' handler, so the focus moves still run.
                On Error Resume Next

                ' A zero return moves the current cell to column 4 of the same row, calls
                ' List_VB(2) and focuses Kou_LIst. Any other code keeps focus on Kan_LIst for
                ' another pick.
                If RetCod = 0 Then
                    meidat.CurrentCell = meidat(4, meidat.CurrentRow.Index)
                    Call List_VB(2)
                    Kou_LIst.Focus()
                Else
                    Kan_LIst.Focus()
                End If

            End If
        End If
        ' The flag is lowered on exit, matching the LostFocus handler.
        setting(0) = 0

    End Sub

    Private Sub Kou_LIst_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Kou_LIst.Click


    End Sub

    Private Sub Kou_LIst_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles Kou_LIst.GotFocus
        ' setting(1) mirrors setting(0) for Kou_LIst focus.
        setting(1) = 1
    End Sub

    Private Sub Kou_LIst_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles Kou_LIst.LostFocus
        setting(1) = 0
    End Sub

    ''' <summary>
    ''' Combines the 款 already in column 3 of the current meidat row with the 項 from the chosen
    ''' Kou_LIst item, then runs 項費目_Input at H_LEVEL 1. On a zero return it closes the lists and
    ''' moves to the 摘要 column.
    ''' </summary>
    Private Sub Kou_LIst_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Kou_LIst.MouseDown

        Dim Wk_Array() As String
        Dim LL As Integer
        Dim L費目_S As LBasType.費目_F   '// (費目) 
        Dim RetCod As Integer = 1
        Dim Row As Integer = 0
        setting(1) = 1


        If setting(1) Then
            RetCod = 1
            LBasClear.費目_Clear(L費目_S)
            Row = meidat.CurrentRow.Index
            L入出 = 入出_CHK(Row)
            L費目_S.入出 = L入出
            L費目_S.年度 = L年度_S.年度
            With meidat

                If IsNumeric(.CurrentRow.Cells(3).Value) Then
                    L費目_S.款 = kanmanukiL(.CurrentRow.Cells(3).Value)
                End If
            End With
            ' Without a numeric, nonzero 款 in column 3 nothing further happens, so a 款 must be
            ' entered before a 項.
            If L費目_S.款 <> 0 Then

                Wk_Array = Split(Kou_LIst.SelectedItem, ":")
                LL = UBound(Wk_Array)
                If LL >= 0 Then
                    L費目_S.項 = Val(Wk_Array(0))
                End If
                If L費目_S.項 <> 0 Then

                    L費目_S.H_LEVEL = 1
                    RetCod = 項費目_Input(L費目_S, 0)
                    ' A zero return closes the lists with List_VB(0), moves to column 7 and
                    ' focuses the grid, and any exception there is ignored. Nonzero returns or a
                    ' zero 項 keep focus on Kou_LIst.
                    If RetCod = 0 Then
                        Call List_VB(0)

                        Try

                            meidat.CurrentCell = meidat(7, meidat.CurrentRow.Index)
                            meidat.Focus()

                        Catch ex As Exception
                        End Try
                    Else
                        Kou_LIst.Focus()

                    End If
                Else
                    Kou_LIst.Focus()
                End If
            End If
        End If
        setting(1) = 0
    End Sub

    ''' <summary>
    ''' Records the grab point in the control's own coordinates. startX/StartY are shared with GP2
    ''' and MonthCalendar, and each mouse down resets them, so one drag works at a time.
    ''' </summary>
    Private Sub GP1_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles GP1.MouseDown
        If e.Button = Windows.Forms.MouseButtons.Left Then
            Me.Cursor = Cursors.Hand
            startX = e.X
            StartY = e.Y
            Me.Refresh()
        End If
    End Sub

    ''' <summary>
    ''' e.X is measured from the control's current left edge, so e.X - startX is the movement since
    ''' the last event. Grabbed at X 10 and moved to X 15, Left grows by 5 and the grab point sits
    ''' at X 10 again.
    ''' </summary>
    Private Sub GP1_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles GP1.MouseMove
        If e.Button = Windows.Forms.MouseButtons.Left Then
            Me.Cursor = Cursors.Hand
            With CType(sender, System.Windows.Forms.Control) ' マウス移動中のコントロール表示移動処理
                .Left = .Left + e.X - startX
                .Top = .Top + e.Y - StartY
                Me.Refresh()
            End With
        End If
    End Sub

    ''' <summary>
    ''' Applies the last offset and restores the default cursor when the left button is released.
    ''' </summary>
    Private Sub GP1_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles GP1.MouseUp
        If e.Button = Windows.Forms.MouseButtons.Left Then
            Me.Cursor = Cursors.Default
            With CType(sender, System.Windows.Forms.Control) ' マウス移動中のコントロール表示移動処理
                .Left = .Left + e.X - startX
                .Top = .Top + e.Y - StartY
                Me.Refresh()
            End With
        End If
    End Sub

    ''' <summary>
    ''' Same drag start as GP1, writing the same shared origin fields.
    ''' </summary>
    Private Sub GP2_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles GP2.MouseDown
        If e.Button = Windows.Forms.MouseButtons.Left Then
            Me.Cursor = Cursors.Hand
            startX = e.X
            StartY = e.Y
            Me.Refresh()
        End If
    End Sub

    ''' <summary>
    ''' Same offset arithmetic as GP1_MouseMove, applied to whichever control raised the event.
    ''' </summary>
    Private Sub GP2_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles GP2.MouseMove
        If e.Button = Windows.Forms.MouseButtons.Left Then
            Me.Cursor = Cursors.Hand
            With CType(sender, System.Windows.Forms.Control) ' マウス移動中のコントロール表示移動処理
                .Left = .Left + e.X - startX
                .Top = .Top + e.Y - StartY
                Me.Refresh()
            End With
        End If
    End Sub

    ''' <summary>
    ''' Ends the drag for GP2 exactly as GP1_MouseUp does.
    ''' </summary>
    Private Sub GP2_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles GP2.MouseUp
        If e.Button = Windows.Forms.MouseButtons.Left Then
            Me.Cursor = Cursors.Default
            With CType(sender, System.Windows.Forms.Control) ' マウス移動中のコントロール表示移動処理
                .Left = .Left + e.X - startX
                .Top = .Top + e.Y - StartY
                Me.Refresh()
            End With
        End If
    End Sub

    Private Sub KACLSButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles KACLSButton.Click
        ' Both close buttons call List_VB(0), the same code the grid handlers use to close lists.
        Call List_VB(0)
    End Sub

    Private Sub KOCLSButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles KOCLSButton.Click
        Call List_VB(0)
    End Sub

    ''' <summary>
    ''' Writes the picked date into column 1 of the current meidat row and stores the year-date
    ''' record for the current year. It then moves the current cell to column 2 of the same row.
    ''' </summary>
    Private Sub MonthCalendar_DateSelected(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DateRangeEventArgs) Handles MonthCalendar.DateSelected
        Dim ActiveCellss As Integer
        Dim RetCod As Integer
        Dim LL As Integer
        Dim LL_C As Integer
        Dim LL_R As Integer
        Dim Rentan As String
        Dim RetCol As Integer
        Dim RetRow As Integer
        Dim Wk_RowIndex As Long
        Dim Wk_Str As String
        With meidat

            ActiveCellss = .CurrentCell.RowIndex
            ' CStr formats the date with the current culture's short date pattern, and IsDate
            ' below checks that the cell parses back.
            .CurrentRow.Cells(1).Value = CStr(MonthCalendar.SelectionRange.Start)
            If IsDate(.CurrentRow.Cells(1).Value) Then

                '起票日の更新           
                LBasClear.年度日付_Clear(L年度日付_S)
                L年度日付_S.年度 = L年度_S.年度
                ' The existing record is read first. 年月日 is set afterwards so the read cannot
                ' overwrite the picked date, and a zero read result selects update over insert.
                RetCod = LBasInp.年度日付_Ginput(L年度日付_S)
                L年度日付_S.年月日 = MonthCalendar.SelectionRange.Start

                If RetCod = 0 Then
                    RetCod = LBasUPD.年度日付_GUPD(L年度日付_S)
                Else
                    RetCod = LBasIns.年度日付_GINS(L年度日付_S)
                End If
                ' Focus and cell moves can throw while the grid is busy, and any such exception is
                ' ignored so LOAD_FLG and List_VB(0) still run.
                Try
                    .Focus()
                    .CurrentCell = .Item(2, ActiveCellss)


                Catch ex As Exception
                End Try
                LOAD_FLG = 0
            End If
        End With
        Call List_VB(0)

    End Sub

    Private Sub MonthCalendar_VisibleChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles MonthCalendar.VisibleChanged
        With meidat
        End With
    End Sub

    ''' <summary>
    ''' The calendar is dragged the same way as GP1 and GP2, through the shared startX/StartY.
    ''' </summary>
    Private Sub MonthCalendar_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles MonthCalendar.MouseDown
        If e.Button = Windows.Forms.MouseButtons.Left Then
            Me.Cursor = Cursors.Hand
            startX = e.X
            StartY = e.Y
            Me.Refresh()
        End If
    End Sub

    Private Sub MonthCalendar_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles MonthCalendar.MouseMove
        If e.Button = Windows.Forms.MouseButtons.Left Then
            Me.Cursor = Cursors.Hand
            With CType(sender, System.Windows.Forms.Control) ' マウス移動中のコントロール表示移動処理
                .Left = .Left + e.X - startX
                .Top = .Top + e.Y - StartY
                Me.Refresh()
            End With
        End If
    End Sub

    Private Sub MonthCalendar_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles MonthCalendar.MouseUp
        If e.Button = Windows.Forms.MouseButtons.Left Then
            Me.Cursor = Cursors.Default
            With CType(sender, System.Windows.Forms.Control) ' マウス移動中のコントロール表示移動処理
                .Left = .Left + e.X - startX
                .Top = .Top + e.Y - StartY
                Me.Refresh()
            End With
        End If
    End Sub

    ''' <summary>
    ''' Builds a 明細 key for the previous year (年度 - 1) with 入出 set to OGATA_INOUT. It reads it only
    ''' when the current year is above 1950, and toggles PanelFrame only when Data_LMRead returns 0.
    ''' </summary>
    Private Sub LButton_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles LButton.MouseDown

        Dim L明細_S As LBasType.明細_F   '//  明細_Info 
        Dim RetCod As Integer = 1
        LBasClear.明細_Clear(L明細_S)
        L明細_S.入出 = OGATA_INOUT
        L明細_S.年度 = L年度_S.年度 - 1
        If L年度_S.年度 > 1950 Then
            RetCod = Data_LMRead(L明細_S)
        End If
        If RetCod = 0 Then
            With PanelFrame
                If .Visible = False Then
                    Call Frame_VB(1)
                Else
                    Call Frame_VB(0)
                End If
            End With
        End If

    End Sub

    Private Sub ClsButton_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles ClsButton.MouseDown
        Call Frame_VB(0)
    End Sub

    ''' <summary>
    ''' Copies columns 2–9 of the clicked LMeidat row into the first meidat row with no 款. It
    ''' reformats the values on the way and then recalculates the grid totals.
    ''' </summary>
    Private Sub LMeidat_CellClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles LMeidat.CellClick
        Dim L明細_S As LBasType.明細_F   '// (明細) 
        Dim RetCod As Integer
        Dim LRow As Integer = 0
        Dim LCol As Integer = 0
        Dim Rentan As String
        Dim Synkinm As Integer = 0
        Dim RetCol As Integer
        Dim RetRow As Integer
        Dim Ret As Integer = 0

        ' Header clicks are ignored, since the copy reads the current cell's row.
        If e.RowIndex < 0 Then Exit Sub

        LBasClear.明細_Clear(L明細_S)


        With LMeidat

            LRow = .CurrentCell.RowIndex
            LCol = 2
            L明細_S.入出名 = Trim(CStr(.Item(LCol, LRow).Value))
            LCol = 3
            If IsNumeric(.Item(LCol, LRow).Value) Then
                L明細_S.款 = kanmanukiL(.Item(LCol, LRow).Value)
            End If
            LCol = 4
            If IsNumeric(.Item(LCol, LRow).Value) Then
                L明細_S.項 = kanmanukiL(.Item(LCol, LRow).Value)
            End If
            LCol = 5
            L明細_S.款費目名 = Trim(CStr(.Item(LCol, LRow).Value))
            LCol = 6
            L明細_S.項費目名 = Trim(CStr(.Item(LCol, LRow).Value))
            LCol = 7
            L明細_S.摘要 = Trim(CStr(.Item(LCol, LRow).Value))
            LCol = 8
            If IsNumeric(.Item(LCol, LRow).Value) Then
                L明細_S.収入金額 = kanmanukiL(.Item(LCol, LRow).Value)
            End If
            LCol = 9
            If IsNumeric(.Item(LCol, LRow).Value) Then
                L明細_S.支出金額 = kanmanukiL(.Item(LCol, LRow).Value)
            End If

            LCol = 10
        End With


        With meidat

            ' A row counts as free when column 3 is non-numeric or zero. If no row matches, the
            ' loop ends with LRow equal to RowCount.
            For LRow = 0 To .RowCount - 1
                LCol = 3
                Synkinm = 0
                If IsNumeric(.Item(LCol, LRow).Value) Then
                    Synkinm = kanmanukiL(.Item(LCol, LRow).Value)
                End If
                If Synkinm = 0 Then
                    Exit For
                End If
            Next


            ' Reached when the free row is the last row or none was found. With RowCount 10 and
            ' all rows filled, LRow is 10, 登録番号 becomes LMAXRow, and Grid_TOADD runs when LMAXRow
            ' is 12 or less.
            If LRow >= .RowCount - 1 Then
                L明細_S.登録番号 = LMAXRow
                If LMAXRow <= LRow + 2 Then
                    Call Grid_TOADD(L明細_S)
                End If
            End If

            LCol = 2
            .Item(LCol, LRow).Value = Trim(L明細_S.入出名)
            LCol = 3
            ' 款 and 項 go through skanma with width 3, and the amounts go through kanma with width
            ' 11, matching how meidat shows them elsewhere.
            .Item(LCol, LRow).Value = skanma(L明細_S.款, 3, 0)
            LCol = 4
            .Item(LCol, LRow).Value = skanma(L明細_S.項, 3, 0)
            LCol = 5
            .Item(LCol, LRow).Value = Trim(L明細_S.款費目名)
            LCol = 6
            .Item(LCol, LRow).Value = Trim(L明細_S.項費目名)
            LCol = 7
            .Item(LCol, LRow).Value = Trim(L明細_S.摘要)
            LCol = 8
            .Item(LCol, LRow).Value = kanma(L明細_S.収入金額, 11, 0)
            LCol = 9
            .Item(LCol, LRow).Value = kanma(L明細_S.支出金額, 11, 0)
        End With

        Call GRID集計()

    End Sub

    Private Sub Lmeidat_CurrentCellDirtyStateChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles LMeidat.CurrentCellDirtyStateChanged
        ' When a column 0 cell becomes dirty, its edit is committed at once instead of when the
        ' cell loses focus.
        If LMeidat.CurrentCellAddress.X = 0 Then
            If LMeidat.IsCurrentCellDirty Then

                If LMeidat.IsCurrentCellDirty Then

                    Me.LMeidat.CommitEdit(DataGridViewDataErrorContexts.Commit)
                End If
            End If
        End If
    End Sub

    Private Sub meidat_CellToolTipTextNeeded(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellToolTipTextNeededEventArgs) Handles meidat.CellToolTipTextNeeded
    End Sub

End Class
