' Drives keyboard movement and helper-list setup for the meidat grid. KeyDown reacts to Right,
' Enter and Tab by jumping the current cell or queuing Tab keystrokes, depending on the column and
' on L入出, which 入出_CHK derives from the row. It reacts to Left by stepping back over those same
' columns. CellEnter and Enter both prepare the column just reached: they refresh L入出, call
' 款_Aditm or 款費目_Input, and pick a List_VB selection; CellEnter also sets the IME mode. All three
' handlers echo the current column and row into LBCOL and LBROW, and they share L入出, JAMP_FLG and
' LCOLIndex with the rest of the form.
Partial Public Class Formm02
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Only Right, Enter, Tab and Left are handled here, and any other key changes nothing.
    ''' e.Handled is never set, so the grid's own handling of the key still follows whatever jump
    ''' this handler makes.
    ''' </summary>
    Private Sub meidat_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles meidat.KeyDown

        Dim FR As New LBasType.明細_F
        Dim KEY_P_COL As Integer = 0
        Dim KEY_P_ROW As Integer = 0
        Dim Ret As Integer = 1
        Dim CV As Object

        With meidat
            ' CurrentCell is read before any move, so the labels first show the cell in which the
            ' key was pressed.
            If e.KeyCode = Keys.Right Or e.KeyCode = Keys.Enter Or e.KeyCode = Keys.Tab Then
                CV = meidat.CurrentCell.Value
                KEY_P_COL = meidat.CurrentCell.ColumnIndex
                KEY_P_ROW = meidat.CurrentCell.RowIndex

                With LBCOL
                    .Text = "COL = " & KEY_P_COL
                    .Refresh()
                End With

                With LBROW
                    .Text = "ROW = " & KEY_P_ROW
                    .Refresh()
                End With

                ' Only columns 5, 7, 8, 9 and 10 have a case. A forward key on any other column
                ' just updates the labels and leaves movement to the grid.
                Select Case .CurrentCell.ColumnIndex
                    Case (5)
                        ' List_VB(0) is the same selection that CellEnter and Enter use for
                        ' columns without a dedicated list.
                        List_VB(0)
                        JAMP_FLG = 1
                        ' Column 7 of the same row is the target only while column 6 is shown. Any
                        ' exception from the jump is swallowed, which leaves the current cell
                        ' where it was.
                        If .CurrentRow.Cells(6).Visible = True Then
                            Try
                                meidat.Focus()
                                meidat.CurrentCell = meidat.Item(7, .CurrentCell.RowIndex)

                            Catch Ex As Exception
                            End Try
                        End If

                        ' Re-read after the jump so the labels show the destination cell rather
                        ' than column 5.
                        CV = meidat.CurrentCell.Value
                        KEY_P_COL = meidat.CurrentCell.ColumnIndex
                        KEY_P_ROW = meidat.CurrentCell.RowIndex

                        With LBCOL
                            .Text = "COL = " & KEY_P_COL
                            .Refresh()
                        End With

                        With LBROW
                            .Text = "ROW = " & KEY_P_ROW
                            .Refresh()
                        End With
                    Case (7)
                        CV = meidat.CurrentCell.Value
                        KEY_P_COL = meidat.CurrentCell.ColumnIndex
                        KEY_P_ROW = meidat.CurrentCell.RowIndex

                        ' L入出 is refreshed from this row here, so the column 8, 9 and 10 cases and
                        ' the Left handling that follow use this row's value.
                        L入出 = 入出_CHK(KEY_P_ROW)

                        With LBCOL
                            .Text = "COL = " & KEY_P_COL
                            .Refresh()
                        End With

                        With LBROW
                            .Text = "ROW = " & KEY_P_ROW
                            .Refresh()
                        End With

                        List_VB(0)
                        ' Turns the input method off when leaving column 7. CellEnter sets
                        ' Hiragana only for column 7, and Off for columns 1, 3, 4, 8 and 9.
                        .ImeMode = Windows.Forms.ImeMode.Off
                        JAMP_FLG = 0
                        ' When L入出 is 0, LCOLIndex records 8 and no extra keystroke is queued.
                        ' Otherwise the Else branch below queues a Tab and records 9, and
                        ' CellEnter's column-8 case compares against that value.
                        If L入出 = 0 Then
                            LCOLIndex = 8
                            FR.収入金額 = 0
                            Try
                            Catch Ex As Exception
                            End Try

                            CV = meidat.CurrentCell.Value
                            KEY_P_COL = meidat.CurrentCell.ColumnIndex
                            KEY_P_ROW = meidat.CurrentCell.RowIndex

                            Try
                            Catch Ex As Exception
                            End Try

                            CV = meidat.CurrentCell.Value
                            KEY_P_COL = meidat.CurrentCell.ColumnIndex
                            KEY_P_ROW = meidat.CurrentCell.RowIndex

                            With LBCOL
                                .Text = "COL = " & KEY_P_COL
                                .Refresh()
                            End With

                            With LBROW
                                .Text = "ROW = " & KEY_P_ROW
                                .Refresh()
                            End With

                        End If
                        If L入出 = 0 Then
                        Else
                            FR.支出金額 = 0
                            Try
                                ' SendKeys.Send posts the keystroke without waiting for it to be
                                ' processed, so the CurrentCell reads just below can still see the
                                ' cell from before the Tab.
                                SendKeys.Send("{TAB}")
                                LCOLIndex = 9
                            Catch Ex As Exception
                            End Try

                            CV = meidat.CurrentCell.Value
                            KEY_P_COL = meidat.CurrentCell.ColumnIndex
                            KEY_P_ROW = meidat.CurrentCell.RowIndex
                            Try
                            Catch Ex As Exception
                            End Try

                            CV = meidat.CurrentCell.Value
                            KEY_P_COL = meidat.CurrentCell.ColumnIndex
                            KEY_P_ROW = meidat.CurrentCell.RowIndex

                            With LBCOL
                                .Text = "COL = " & KEY_P_COL
                                .Refresh()
                            End With

                            With LBROW
                                .Text = "ROW = " & KEY_P_ROW
                                .Refresh()
                            End With
                        End If
                    Case (8)
                        ' With L入出 = 0, two Tab keystrokes are queued from column 8 so the cursor
                        ' steps past column 9 toward column 10. For any other value, column 8 is
                        ' left to the grid's own move.
                        If L入出 = 0 Then
                            If MonthCalendar.Visible = True Then
                            End If
                            Try
                                SendKeys.Send("{TAB}")
                                SendKeys.Send("{TAB}")
                            Catch Ex As Exception
                            End Try
                        End If

                        CV = meidat.CurrentCell.Value
                        KEY_P_COL = meidat.CurrentCell.ColumnIndex
                        KEY_P_ROW = meidat.CurrentCell.RowIndex

                        With LBCOL
                            .Text = "COL = " & KEY_P_COL
                            .Refresh()
                        End With

                        With LBROW
                            .Text = "ROW = " & KEY_P_ROW
                            .Refresh()
                        End With

                        ' GRID集計 runs when leaving column 8 or column 9, after the labels are
                        ' updated. JAMP_FLG is set to 1 only after that call.
                        GRID集計()
                        JAMP_FLG = 1


                    Case (9)

                        CV = meidat.CurrentCell.Value
                        KEY_P_COL = meidat.CurrentCell.ColumnIndex
                        KEY_P_ROW = meidat.CurrentCell.RowIndex

                        ' This mirrors the column 8 case: the extra Tab from column 9 is queued
                        ' only when L入出 is not 0.
                        If L入出 = 0 Then
                        Else
                            If MonthCalendar.Visible = True Then
                            End If

                            Try
                                SendKeys.Send("{TAB}")
                            Catch Ex As Exception
                            End Try

                        End If

                        JAMP_FLG = 1

                        CV = meidat.CurrentCell.Value
                        KEY_P_COL = meidat.CurrentCell.ColumnIndex
                        KEY_P_ROW = meidat.CurrentCell.RowIndex

                        With LBCOL
                            .Text = "COL = " & KEY_P_COL
                            .Refresh()
                        End With

                        With LBROW
                            .Text = "ROW = " & KEY_P_ROW
                            .Refresh()
                        End With

                        GRID集計()

                    Case (10)

                        If MonthCalendar.Visible = True Then
                        End If


                        CV = meidat.CurrentCell.Value
                        KEY_P_COL = meidat.CurrentCell.ColumnIndex
                        KEY_P_ROW = meidat.CurrentCell.RowIndex

                        Try
                            meidat.Focus()
                            ' From column 10 the jump goes to column 0 of the next row. On the
                            ' last row, RowIndex + 1 is out of range for Item, and the resulting
                            ' exception is swallowed, so the cell stays put.
                            meidat.CurrentCell = meidat.Item(0, .CurrentCell.RowIndex + 1)

                        Catch Ex As Exception
                        End Try
                        JAMP_FLG = 1

                        CV = meidat.CurrentCell.Value
                        KEY_P_COL = meidat.CurrentCell.ColumnIndex
                        KEY_P_ROW = meidat.CurrentCell.RowIndex


                        With LBCOL
                            .Text = "COL = " & KEY_P_COL
                            .Refresh()
                        End With

                        With LBROW
                            .Text = "ROW = " & KEY_P_ROW
                            .Refresh()
                        End With

                End Select
            End If

            ' Left retraces the forward route, using L入出 and the visibility of column 6 to choose
            ' how far back to go.
            If e.KeyCode = Keys.Left Then
                Select Case .CurrentCell.ColumnIndex
                    Case (7)
                        JAMP_FLG = 1
                        ' Left from column 7 lands on column 6 only while column 6 is visible;
                        ' otherwise no jump is made here.
                        If .CurrentRow.Cells(6).Visible = True Then
                            meidat.CurrentCell = meidat.Item(.CurrentCell.ColumnIndex - 1, .CurrentCell.RowIndex)
                        End If
                        CV = meidat.CurrentCell.Value
                        KEY_P_COL = meidat.CurrentCell.ColumnIndex
                        KEY_P_ROW = meidat.CurrentCell.RowIndex

                        With LBCOL
                            .Text = "COL = " & KEY_P_COL
                            .Refresh()
                        End With

                        With LBROW
                            .Text = "ROW = " & KEY_P_ROW
                            .Refresh()
                        End With

                    Case (9)

                        ' With L入出 = 0, Left from column 9 moves to column 8. Otherwise the
                        ' current cell is not changed here.
                        If L入出 = 0 Then
                            meidat.CurrentCell = meidat.Item(.CurrentCell.ColumnIndex - 1, .CurrentCell.RowIndex)
                        End If

                        JAMP_FLG = 0
                        CV = meidat.CurrentCell.Value
                        KEY_P_COL = meidat.CurrentCell.ColumnIndex
                        KEY_P_ROW = meidat.CurrentCell.RowIndex

                        With LBCOL
                            .Text = "COL = " & KEY_P_COL
                            .Refresh()
                        End With

                        With LBROW
                            .Text = "ROW = " & KEY_P_ROW
                            .Refresh()
                        End With

                    Case (10)


                        .ImeMode = Windows.Forms.ImeMode.Off

                        ' Worked case: at column 10 with L入出 = 0 the cell becomes 10 − 2 = 8,
                        ' passing over column 9 just as the two forward Tabs did. With any other
                        ' value it becomes 10 − 1 = 9.
                        If L入出 = 0 Then
                            meidat.CurrentCell = meidat.Item(.CurrentCell.ColumnIndex - 2, .CurrentCell.RowIndex)
                        Else
                            meidat.CurrentCell = meidat.Item(.CurrentCell.ColumnIndex - 1, .CurrentCell.RowIndex)
                        End If

                        JAMP_FLG = 0
                        CV = meidat.CurrentCell.Value
                        KEY_P_COL = meidat.CurrentCell.ColumnIndex
                        KEY_P_ROW = meidat.CurrentCell.RowIndex

                        With LBCOL
                            .Text = "COL = " & KEY_P_COL
                            .Refresh()
                        End With

                        With LBROW
                            .Text = "ROW = " & KEY_P_ROW
                            .Refresh()
                        End With

                End Select
            End If
        End With

    End Sub


    ''' <summary>
    ''' Fires on every cell entry, including the intermediate cells reached through KeyDown's jumps
    ''' and queued Tabs, so the IME mode and lists follow each of those cells too.
    ''' </summary>
    Private Sub meidat_CellEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles meidat.CellEnter

        Dim FR As New LBasType.費目_F
        Dim KEY_P_COL As Integer
        Dim KEY_P_ROW As Integer
        Dim CV As Object
        Dim Ret As Integer

        With meidat
            ' Column 2, and any column not listed below, keeps whatever IME mode was last set on
            ' the grid.
            If .CurrentCell.ColumnIndex <> 2 Then
                Select Case .CurrentCell.ColumnIndex
                    Case (1), (3), (4), (8), (9)
                        .ImeMode = Windows.Forms.ImeMode.Off
                    Case (7)
                        .ImeMode = Windows.Forms.ImeMode.Hiragana
                End Select
            End If
        End With

        KEY_P_COL = 0
        KEY_P_ROW = 0
        Ret = 0

        CV = meidat.CurrentCell.Value
        KEY_P_COL = meidat.CurrentCell.ColumnIndex
        KEY_P_ROW = meidat.CurrentCell.RowIndex

        With LBCOL
            .Text = "COL = " & KEY_P_COL
            .Refresh()
        End With

        With LBROW
            .Text = "ROW = " & KEY_P_ROW
            .Refresh()
        End With

        Select Case KEY_P_COL
            Case (1)
                ' While MonthCalendar is visible, entering column 1 leaves it in place; otherwise
                ' List_VB(3) is selected.
                If MonthCalendar.Visible = True Then
                Else
                    List_VB(3)
                End If


            Case (3)

                ' Column 3's list is prepared only while GP1 is hidden. 入出_CHK sets L入出 for the
                ' row, and 款_Aditm receives that value through FR.入出 before List_VB(1) is
                ' selected.
                If GP1.Visible = True Then
                Else
                    L入出 = 入出_CHK(KEY_P_ROW)
                    FR.入出 = L入出
                    Ret = 款_Aditm(FR)
                    List_VB(1)
                End If

            Case (4)

                ' Column 4 follows the same pattern, gated on GP2. 款費目_Input is given FR with
                ' H_LEVEL 0 and a second argument of 0, and then List_VB(2) is selected.
                If GP2.Visible = True Then
                Else
                    L入出 = 入出_CHK(KEY_P_ROW)
                    FR.入出 = L入出
                    FR.H_LEVEL = 0
                    Ret = 款費目_Input(FR, 0)
                    List_VB(2)
                End If

            Case (8)

                If LCOLIndex = 9 Then
                Else
                End If

            Case Else
                List_VB(0)
        End Select
    End Sub

    Private Sub meidat_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles meidat.Leave

    End Sub

    ''' <summary>
    ''' Repeats CellEnter's list setup for the cell that is current when the grid regains focus,
    ''' without the IME switch or the column-8 case. The two Select Case blocks must be changed
    ''' together when column roles change.
    ''' </summary>
    Private Sub meidat_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles meidat.Enter
        Dim FR As New LBasType.費目_F
        Dim KEY_P_COL As Integer = 0
        Dim KEY_P_ROW As Integer = 0
        Dim CV As Object
        Dim Ret As Integer = 0

        ' CurrentCell is read without a check, so this handler relies on the grid having a current
        ' cell whenever it gains focus.
        CV = meidat.CurrentCell.Value
        KEY_P_COL = meidat.CurrentCell.ColumnIndex
        KEY_P_ROW = meidat.CurrentCell.RowIndex

        With LBCOL
            .Text = "COL = " & KEY_P_COL
            .Refresh()
        End With

        With LBROW
            .Text = "ROW = " & KEY_P_ROW
            .Refresh()
        End With

        Select Case KEY_P_COL
            Case (1)
                If MonthCalendar.Visible = True Then
                Else
                    List_VB(3)
                End If

            Case (3)
                If GP1.Visible = True Then
                Else
                    ' As in CellEnter, L入出 is recomputed for this row before 款_Aditm, so KeyDown
                    ' later sees the row value taken when focus arrived.
                    L入出 = 入出_CHK(KEY_P_ROW)
                    FR.入出 = L入出
                    Ret = 款_Aditm(FR)
                    List_VB(1)
                End If

            Case (4)
                If GP2.Visible = True Then
                Else
                    L入出 = 入出_CHK(KEY_P_ROW)
                    FR.入出 = L入出
                    FR.H_LEVEL = 0
                    Ret = 款費目_Input(FR, 0)
                    List_VB(2)
                End If

            Case Else
                List_VB(0)
        End Select
    End Sub

End Class
