' Provides the form's pop-up helpers: a draggable frame panel, centered display of the GP1, GP2
' and calendar lists, and two lookup routines for 款 and 項 expense items that can fill the current
' meidat row. Frame_VB and List_VB first hide their controls, then show the one chosen by Sno,
' centered on the form and brought to the front. The mouse handlers share startX and StartY:
' MouseDown stores the grab point, and MouseMove and MouseUp shift the panel by the cursor's
' offset from it. Both Input functions stamp the current 年度 from L年度_S onto the record, return 1
' if 年度 or 款 is zero, and otherwise pass a copy to an LBasInp lookup, copying it back only when
' that returns 0.
Partial Public Class Formm02
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Records the grab point in panel coordinates; MouseMove and MouseUp measure from it, so this
    ''' must run first for a drag to move the panel correctly.
    ''' </summary>
    Private Sub PanelFrame_MouseDown1(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PanelFrame.MouseDown
        If e.Button = Windows.Forms.MouseButtons.Left Then
            Me.Cursor = Cursors.Hand
            startX = e.X
            StartY = e.Y
            Me.Refresh()
        End If
    End Sub

    Private Sub PanelFrame_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PanelFrame.MouseMove
        If e.Button = Windows.Forms.MouseButtons.Left Then
            Me.Cursor = Cursors.Hand
            With DirectCast(sender, Control)
                ' e.X is relative to the panel, so adding e.X - startX keeps the grabbed spot
                ' under the cursor: grabbed at 30 with the cursor now at 40, the panel moves 10
                ' pixels right.
                .Left = .Left + e.X - startX
                .Top = .Top + e.Y - StartY
            End With
            Me.Refresh()
        End If
    End Sub

    Private Sub PanelFrame_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PanelFrame.MouseUp
        If e.Button = Windows.Forms.MouseButtons.Left Then
            ' Restores the cursor that was set to Hand during the drag.
            Me.Cursor = Cursors.Default
            With DirectCast(sender, Control)
                .Left = .Left + e.X - startX
                .Top = .Top + e.Y - StartY
            End With
            Me.Refresh()
        End If
    End Sub

    '================================================================
    '   フレーム表示処理
    '        Sno:  1 = フレーム表示
    '================================================================
    Private Sub Frame_VB(ByVal Sno As Integer)
        ' Hiding first means that any Sno other than 1 leaves the panel hidden.
        PanelFrame.Visible = False

        Select Case Sno
            Case 1
                With PanelFrame
                    .Visible = True
                    ' Centering uses Double arithmetic rounded into Integer: a form height of 600
                    ' and a panel height of 200 give Top = 300 - 100 = 200.
                    .Top = Me.Height / 2 - .Height / 2
                    .Left = Me.Width / 2 - .Width / 2
                    .BringToFront()

                End With

        End Select

    End Sub


#Region "費目 入力関数"
    '================================================================
    ' 機能      : 項費目データ 入力処理
    '
    ' 返り値    :  0 : 正常終了
    '              1 : 入力エラーあり
    '
    '================================================================
    Private Function 項費目_Input(ByRef DA As 費目_F, ByVal Sno As Integer _
                                        ) As Integer
        Dim FKTRK0 As 費目_F, RtCd As Integer
        Dim キー As Integer
        Dim CR As Integer, IFLG As Integer
        Dim iermsg As String

        項費目_Input = 0
        キー = 0
        RtCd = 0

        Call 費目_Clear(FKTRK0)

        ' 年度 always comes from the current year selection L年度_S, overwriting what the caller
        ' passed, before the copy below is taken.
        DA.年度 = L年度_S.年度

        FKTRK0 = DA

        ' Checks run in order and stop at the first failure; case 2 has no check, so only a zero
        ' 年度 or 款 makes the function return 1 without a lookup.
        For CR = 0 To 2

            Select Case CR

                Case 0
                    If DA.年度 = 0 Then
                        RtCd = 1
                        Exit For
                    End If



                Case 1
                    If DA.款 = 0 Then
                        RtCd = 1
                        Exit For
                    End If


                Case 2


            End Select
        Next CR

        If RtCd Then Return RtCd


        ' The lookup works on the copy FKTRK0, so DA changes only when the lookup returns 0.
        RtCd = LBasInp.費目_Ginput(FKTRK0)

        If RtCd = 0 Then

            DA = FKTRK0

            ' Only Sno 0 writes into the grid's current row; other values update DA alone.
            If Sno = 0 Then
                With meidat

                    .CurrentRow.Cells(4).Value = LibMain.skanma(CStr(FKTRK0.項), 3, 0)
                    .CurrentRow.Cells(6).Value = Trim(FKTRK0.項費目名)
                    ' Cell 7 is set to the 項 name, replacing any text already in it.
                    .CurrentRow.Cells(7).Value = Trim(FKTRK0.項費目名)
                End With
            End If


        Else


            ' After a failed lookup, the 項 columns 4, 6 and 7 are blanked so the row does not keep
            ' an earlier item.
            If Sno = 0 Then
                With meidat

                    .CurrentRow.Cells(4).Value = ""
                    .CurrentRow.Cells(6).Value = ""
                    .CurrentRow.Cells(7).Value = ""

                End With
            End If
        End If

        Return RtCd

    End Function

    ''' <summary>
    ''' Follows the same flow as 項費目_Input, but checks only 年度 and 款 and calls the 款 lookup.
    ''' </summary>
    Private Function 款費目_Input(ByRef DA As 費目_F, ByVal Sno As Integer _
                                ) As Integer

        '================================================================
        ' 機能      : 款費目データ 入力処理
        '
        ' 返り値    :  0 : 正常終了
        '              1 : 入力エラーあり
        '
        '================================================================
        Dim FKTRK0 As 費目_F, RtCd As Integer
        Dim キー As Integer
        Dim CR As Integer, IFLG As Integer
        Dim iermsg As String
        Dim meidat_ADITM As Integer


        款費目_Input = 0
        キー = 0
        meidat_ADITM = 0
        RtCd = 0


        Call 費目_Clear(FKTRK0)

        DA.入出 = DA.入出
        DA.年度 = L年度_S.年度

        FKTRK0 = DA

        For CR = 0 To 1

            Select Case CR

                Case 0
                    If DA.年度 = 0 Then
                        RtCd = 1
                        Exit For
                    End If



                Case 1
                    If DA.款 = 0 Then
                        RtCd = 1
                        Exit For
                    End If

            End Select
        Next CR

        ' RtCd is tested as a Boolean, so any nonzero value returns before the lookup.
        If RtCd Then Return RtCd

        RtCd = LBasInp.款費目_Ginput(FKTRK0)


        If RtCd = 0 Then

            DA = FKTRK0

            If Sno = 0 Then

                With meidat

                    ' The 項 columns 4, 6 and 7 are cleared before the 款 code and name are written
                    ' into columns 3 and 5.
                    .CurrentRow.Cells(4).Value = ""
                    .CurrentRow.Cells(6).Value = ""
                    .CurrentRow.Cells(7).Value = ""

                    .CurrentRow.Cells(3).Value = LibMain.skanma(CStr(FKTRK0.款), 3, 0)
                    .CurrentRow.Cells(5).Value = Trim(FKTRK0.款費目名)

                End With

                ' 項_Aditm is called with the found 款 record only after the row has been filled.
                meidat_ADITM = 項_Aditm(FKTRK0)


            End If

            RtCd = 0

        Else
            ' When no record is found, the lookup's own code is returned.
            Return RtCd

        End If

        Return RtCd


    End Function
#End Region

    ''' <summary>
    ''' Shows one of GP1, GP2 or the calendar centered on the form; all three are hidden first, so
    ''' at most one stays visible, and any other Sno leaves all of them hidden.
    ''' </summary>
    Private Sub List_VB(ByVal Sno As Integer)
        GP1.Visible = False

        GP2.Visible = False

        MonthCalendar.Visible = False


        '-----------------------------------------------------------------
        '   Sno:  1 = GP1 一覧表示
        '   Sno:  2 = GP2 一覧表示
        '   Sno:  3 = カレンダー表示
        '-----------------------------------------------------------------
        Select Case Sno
            Case 1
                With GP1
                    .Top = Me.Height / 2 - .Height / 2
                    .Left = Me.Width / 2 - .Width / 2


                    .Visible = True
                    .BringToFront()

                End With

            Case 2
                With GP2
                    .Top = Me.Height / 2 - .Height / 2
                    .Left = Me.Width / 2 - .Width / 2


                    .Visible = True
                    .BringToFront()

                End With

            Case 3
                With MonthCalendar
                    .Top = Me.Height / 2 - .Height / 2
                    .Left = Me.Width / 2 - .Width / 2


                    ' The record is cleared and given the current 年度 before the lookup, so the
                    ' date found belongs to that year.
                    LBasClear.年度日付_Clear(L年度日付_S)

                    L年度日付_S.年度 = L年度_S.年度


                    ' A nonzero result counts as True here, and the year's start date 開始年月日 is
                    ' used instead of the looked-up date.
                    If LBasInp.年度日付_Ginput(L年度日付_S) Then

                        L年度日付_S.年月日 = L年度_S.開始年月日


                    End If

                    ' Start and end are set to the same date, so the calendar opens with that
                    ' single day selected.
                    .SelectionStart = L年度日付_S.年月日
                    .SelectionEnd = L年度日付_S.年月日


                    .Visible = True
                    .BringToFront()

                End With


        End Select

    End Sub

End Class
