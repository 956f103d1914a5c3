' Keeps a table of year records, each holding a year number, a start date, an end date and a
' NOW_FLG, using a grid listing and a pop-up edit panel. On Load the form builds the grid columns
' and the tab order. On Shown it opens the database and fills the grid from the 対象年度 table in year
' order, and it closes itself if the open fails. Clicking a row either loads that year into the
' panel or, when the delete checkbox has set ACT_NO to 2, confirms and deletes it. The OK button
' validates the panel with Inp_Chk and passes the values to Data_Act, which updates a stored year
' or inserts a new one, then reloads the grid.
Imports WinJichi.LibMain
Imports WinJichi.FormSrv
Imports WinJichi.LBasClear
Imports WinJichi.LBasInp
Imports WinJichi.LBasIns
Imports WinJichi.LBasCopy
Imports WinJichi.LBasUPD
Imports WinJichi.LBasType

Public Class Formm10

    ''' <summary>
    ''' Current mode shared by the handlers: 0 is new entry, 1 is editing a row loaded from the
    ''' grid, and 2 is delete mode set by Del_Chk. BTN_TXT shows it on the OK button and on LBACT.
    ''' </summary>
    Dim ACT_NO As Integer = 0
    Dim EnKey_Chk As Integer = 0

    Dim startX As Integer = 0
    Dim StartY As Integer = 0

    ''' <summary>
    ''' Maps the mode to a caption and colour: 1 gives 修正 on green, 2 gives 削除 on red, and any other
    ''' value, 0 included, gives 登録 on aqua.
    ''' </summary>
    Private Sub BTN_TXT(ByVal actno As Integer)
        Dim txt As String = ""
        Dim OKColor As Color

        Select Case actno
            Case 1
                txt = "修 正"
                OKColor = Color.MediumSpringGreen
            Case 2
                txt = "削 除"
                OKColor = Color.Red
            Case Else
                OKColor = Color.Aqua
                txt = "登 録"
        End Select
        OKButton.Text = txt
        With LBACT
            .BackColor = OKColor
            .Text = txt
        End With
    End Sub
    ''' <summary>
    ''' Showing the panel also centres it on the form. For example, a 600-high form and a 200-high
    ''' panel give Top = 300 - 100 = 200. BringToFront keeps the grid from covering it.
    ''' </summary>
    Private Sub Panel_VB(ByVal mode As Boolean)
        With PanelFrame
            .Visible = mode
            If mode = True Then
                .Top = (Me.Height / 2) - (.Height / 2)
                .Left = (Me.Width / 2) - (.Width / 2)
                .BringToFront()
            End If
        End With
    End Sub
    ''' <summary>
    ''' Used by OKButton_Click to block a second click while a save runs. The buttons are re-enabled
    ''' afterwards whether the save succeeds or not.
    ''' </summary>
    Private Sub Button_VB(ByVal mode As Boolean)
        OKButton.Enabled = mode
        EndButton.Enabled = mode
    End Sub
    Private Sub Grid_Clear()
        With meidat
            .Columns.Clear()
            .Rows.Clear()
        End With
    End Sub
    ''' <summary>
    ''' The order of the values must match the column order built in Grid_Set: year, start, end,
    ''' NOW_FLG. Dates are written as yyyy/MM/dd text, and the year is formatted with skanma at the
    ''' year box's MaxLength.
    ''' </summary>
    Private Sub Grid_ADD(ByVal DA As LBasType.年度_F)
        With meidat
            .Rows.Add(New Object() { _
               skanma(CStr(DA.年度), TNendo.MaxLength, 0), _
               Format(DA.開始年月日, "yyyy/MM/dd"), _
               Format(DA.終了年月日, "yyyy/MM/dd"), _
               CStr(DA.NOW_FLG)})
        End With
    End Sub

    ''' <summary>
    ''' A click on the header row (RowIndex -1) is ignored. Otherwise the year is read from column 0
    ''' of the current row, and nothing happens unless it parses to a non-zero number.
    ''' </summary>
    Private Sub meidat_CellClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles meidat.CellClick
        Dim DA As LBasType.年度_F
        Dim RowsCount As Integer
        Dim ER As Integer = 0
        Dim EM As String = ""

        If e.RowIndex < 0 Then Exit Sub
        RowsCount = Me.meidat.Rows.GetRowCount(DataGridViewElementStates.Selected)

        LBasClear.年度_Clear(DA)
        With meidat
            If RowsCount > 0 Then
                If Len(Trim(.CurrentRow.Cells(0).Value)) > 0 Then
                    If IsNumeric(.CurrentRow.Cells(0).Value) = True Then
                        DA.年度 = Val(.CurrentRow.Cells(0).Value.ToString)
                    End If
                End If
                If DA.年度 <> 0 Then
                    ' Delete mode asks first, with No as the default button. The row is removed
                    ' from the grid only when 年度_GDEL returns 0. Whatever the answer, the checkbox
                    ' and ACT_NO go back to new-entry mode, so each delete needs the box checked
                    ' again.
                    If ACT_NO = 2 Then
                        If MsgBox("対象年度情報 " & skanma(CStr(DA.年度), TNendo.MaxLength, 0) & vbLf & _
                            "を削除しますか。", MsgBoxStyle.DefaultButton2 Or MsgBoxStyle.Question Or MsgBoxStyle.YesNo, "確認") = MsgBoxResult.Yes Then

                            ER = LBaseDel.年度_GDEL(DA)
                            If ER = 0 Then
                                .Rows.RemoveAt(.CurrentRow.Index)
                            End If
                        Else
                            On Error Resume Next
                            meidat.Focus()
                        End If
                        Del_Chk.Checked = False
                        ACT_NO = 0
                        BTN_TXT(ACT_NO)
                    Else
                        ' Any other mode loads the stored record for that year. Only when the
                        ' lookup returns 0 does the form switch to edit mode, fill the text boxes
                        ' and open the panel. A failed lookup leaves everything as it was.
                        ER = LBasInp.年度_Ginput(DA)
                        If ER = 0 Then
                            ACT_NO = 1
                            BTN_TXT(ACT_NO)
                            年度_Dsp(DA)
                            Panel_VB(True)
                            On Error Resume Next
                            TNendo.Focus()
                        End If
                    End If

                End If
            Else
                MessageBox.Show("情報を選択して下さい。", "メッセージ")
            End If
        End With

    End Sub
    ''' <summary>
    ''' Rebuilds the grid's four columns from scratch. Grid_Clear drops old columns and rows first,
    ''' so calling this again before a reload does not add duplicate columns.
    ''' </summary>
    Private Sub Grid_Set()
        Dim J As Integer
        Dim Hsu As Integer = 0
        Dim cn As Integer = 3

        Grid_Clear()

        Try
            With meidat
                .Font = New Font("ＭＳ ゴシック", 12)
                .SelectionMode = DataGridViewSelectionMode.FullRowSelect
                .AutoGenerateColumns = False
                .AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.None
                .RowHeadersVisible = False

                ' With cn = 3 the array has indices 0 to 3, which is four slots, one for each
                ' column added below.
                Dim TBCol(cn) As DataGridViewTextBoxColumn
                Hsu = 0
                TBCol(Hsu) = New DataGridViewTextBoxColumn
                TBCol(Hsu).DataPropertyName = "年度"
                TBCol(Hsu).HeaderText = "年度"
                TBCol(Hsu).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                TBCol(Hsu).Width = 50
                Hsu = Hsu + 1
                TBCol(Hsu) = New DataGridViewTextBoxColumn
                TBCol(Hsu).DataPropertyName = "開始年月日"
                TBCol(Hsu).HeaderText = "開始年月日"
                TBCol(Hsu).Width = 120
                Hsu = Hsu + 1
                TBCol(Hsu) = New DataGridViewTextBoxColumn
                TBCol(Hsu).DataPropertyName = "終了年月日"
                TBCol(Hsu).HeaderText = "終了年月日"
                TBCol(Hsu).Width = 120
                Hsu = Hsu + 1
                TBCol(Hsu) = New DataGridViewTextBoxColumn
                TBCol(Hsu).DataPropertyName = "NOW_FLG"
                TBCol(Hsu).HeaderText = "NOW_FLG"
                TBCol(Hsu).Width = 50

                For J = 0 To cn
                    .Columns.Add(TBCol(J))
                Next J

            End With

        Catch ex As Exception
            MessageBox.Show(ex.ToString, "Grid_Setで例外発生")

        End Try
    End Sub
    ''' <summary>
    ''' Reloads the grid from every row of 対象年度, sorted by year. It returns 0 when at least one row
    ''' was read, and 1 when the table is empty or the query throws. File_Open and OKButton_Click
    ''' both ignore this result.
    ''' </summary>
    Private Function 年度_Aditm() As Integer
        Dim mdb As FormSrv.MDBDB_F

        Dim DA As LBasType.年度_F
        Dim SQL As String

        Dim TableName As String
        Dim RecordCount As Integer = 0

        Call FormSrv.Access_JetSET(mdb)

        Me.Cursor = System.Windows.Forms.Cursors.WaitCursor

        Grid_Set()
        TableName = "対象年度"

        SQL = " SELECT * "
        SQL = SQL & " FROM " & TableName

        SQL = SQL & " ORDER BY 年度 "

        Dim CNS As System.Data.OleDb.OleDbConnection = Nothing
        Dim DR As System.Data.OleDb.OleDbDataReader = Nothing
        Try
            CNS = New System.Data.OleDb.OleDbConnection(mdb.MDB_DBConection)
            Dim CMD As New System.Data.OleDb.OleDbCommand(SQL, CNS)

            CMD.CommandTimeout = 0
            CNS.Open()

            DR = CMD.ExecuteReader()
            ' RecordCount starts at 1 and is set to 0 inside the loop. It stays 1 only if Read
            ' never returns a row.
            RecordCount = 1
            Do While DR.Read()
                RecordCount = 0
                ' Each reader row is copied into the reused structure DA and appended as one grid
                ' row.
                LBasCopy.年度_Copy(DA, DR)
                Grid_ADD(DA)
            Loop

            DR.Close()
            CNS.Close()
            With CMD
                .Connection = Nothing
                .Transaction = Nothing
            End With

            DA.ER_String = ""

        Catch exp As Exception
            ' On failure, whatever was opened is closed and the exception message is shown. The
            ' rows added before the error stay in the grid.
            If DR IsNot Nothing Then DR.Close()
            If CNS IsNot Nothing Then CNS.Close()
            RecordCount = 1
            DA.ER_String = exp.Message
            MessageBox.Show(DA.ER_String, "メッセージ")

        End Try
        Me.Cursor = System.Windows.Forms.Cursors.Default

        年度_Aditm = RecordCount


    End Function
    ''' <summary>
    ''' Decides between update and insert by looking up the year in DA. A return of 0 from 年度_Ginput
    ''' means the year exists, so it is updated, or deleted when actno is 2. Any other return
    ''' inserts a new record. The result is the status code from the update, delete or insert call.
    ''' </summary>
    Private Function Data_Act(ByRef DA As LBasType.年度_F, ByVal actno As Integer) As Integer
        Dim ER As Integer
        Dim txt As String = ""
        Dim OMG As Integer
        Dim DAW As LBasType.年度_F

        ER = 0
        OMG = 1

        Call LBasClear.年度_Clear(DAW)

        DAW = DA

        ER = LBasInp.年度_Ginput(DAW)

        Dim DAN As LBasType.年度_F
        If actno <> 2 Then
            ' DAN is filled from the text boxes, not from DA, so the panel text must still hold
            ' the checked values when this runs. The stored NOW_FLG is kept, so editing the
            ' current year leaves it current.
            Call 年度_LCopy(DAN)
            DAN.NOW_FLG = DAW.NOW_FLG
        End If

        If ER = 0 Then
            If actno = 2 Then
                ER = LBaseDel.年度_GDEL(DAN)
            Else
                ER = LBasUPD.年度_GUPD(DAN)
            End If


        Else
            ER = LBasIns.年度_GINS(DAN)
        End If

        Data_Act = ER

    End Function
    ''' <summary>
    ''' Checks the three panel fields in order: year, start date, end date. It stops at the first
    ''' failure, shows a message and moves focus to that field. It returns 0 on success and 1 on any
    ''' failure, so the ER = 2 values seen below are collapsed to 1 before the function returns.
    ''' </summary>
    Private Function Inp_Chk(ByRef DA As LBasType.年度_F) As Integer
        Dim ER As Integer = 0
        Dim CNT As Integer

        Call LBasClear.年度_Clear(DA)

        For CNT = 0 To 2
            Select Case CNT
                Case 0
                    With TNendo
                        DA.年度 = 0
                        ' Non-numeric text and 0 are both treated as a missing year.
                        If IsNumeric(.Text) = True Then
                            DA.年度 = Val(.Text)
                        End If

                        If DA.年度 = 0 Then
                            MsgBox("年度未入力です。", MsgBoxStyle.Exclamation, "メッセージ")
                            ER = 1
                            .Focus()
                        End If

                    End With

                Case 1
                    With TStnendo
                        If Len(Trim(.Text)) > 0 Then
                            .Text = strDate(.Text)
                        End If
                        If Len(Trim(.Text)) > 0 Then
                            DA.開始年月日 = Format(CDate(.Text), "yyyy/MM/dd")
                        End If

                        ' The start date must be in 1950 or later and in the same year as the year
                        ' field. For example, year 2024 with start 2024/04/01 passes, but start
                        ' 2023/04/01 gives the mismatch message.
                        If Val(Format(DA.開始年月日, "yyyy")) < 1950 Then
                            ER = 1
                        End If
                        If Val(Format(DA.開始年月日, "yyyy")) <> DA.年度 Then
                            ER = 2
                        End If

                        If ER <> 0 Then
                            If ER = 2 Then
                                MsgBox("対象年度と開始年に相違。" & vbLf & _
                                        "確認して下さい。", MsgBoxStyle.Exclamation, "メッセージ")
                            Else
                                MsgBox("開始年月日を確認して下さい。", MsgBoxStyle.Exclamation, "メッセージ")
                            End If
                            ER = 1
                            .Focus()
                        End If
                    End With

                Case 2
                    With Tednendo
                        If Len(Trim(.Text)) > 0 Then
                            .Text = strDate(.Text)
                        End If
                        If Len(Trim(.Text)) > 0 Then
                            DA.終了年月日 = Format(CDate(.Text), "yyyy/MM/dd")
                        End If

                        If Val(Format(DA.終了年月日, "yyyy")) < 1950 Then
                            ER = 1
                        End If
                        ' The dates are compared as yyyyMMdd numbers, so the end must be strictly
                        ' later than the start. For example, 20250331 > 20240401 passes, while an
                        ' end equal to the start fails.
                        If Val(Format(DA.終了年月日, "yyyyMMdd")) <= Val(Format(DA.開始年月日, "yyyyMMdd")) Then
                            ER = 2
                        End If

                        If ER <> 0 Then
                            If ER = 2 Then
                                MsgBox("開始年月日より終了年月日が同じか小さいです。" & vbLf & _
                                        "確認して下さい。", MsgBoxStyle.Exclamation, "メッセージ")
                            Else
                                MsgBox("終了年月日を確認して下さい。", MsgBoxStyle.Exclamation, "メッセージ")
                            End If
                            ER = 1
                            .Focus()
                        End If
                    End With

            End Select

            If ER <> 0 Then
                Exit For

            End If

        Next CNT

        Inp_Chk = ER

    End Function
    ''' <summary>
    ''' Resets the text boxes and looks up the year in DA. When the lookup returns 0 and Sno is 0,
    ''' it shows DA in the panel. It returns 1 when the lookup fails.
    ''' </summary>
    Private Function 年度_Input(ByRef DA As LBasType.年度_F, ByVal Sno As Integer) As Integer
        Dim DAW As LBasType.年度_F

        Dim ER As Integer = 0

        ER = 1
        Call LBasClear.年度_Clear(DAW)

        DAW = DA
        Text_clear()

        DAW.SELECT_NO = 0
        ER = LBasInp.年度_Ginput(DAW)

        If ER = 0 Then
            If Sno = 0 Then
                Call 年度_Dsp(DA)
            End If
            ER = 0
        End If

        年度_Input = ER

    End Function
    ''' <summary>
    ''' Puts the panel back to blank entry, with the year defaulting to the current year.
    ''' </summary>
    Private Sub Text_clear()

        With TNendo
            .Text = Format(Now, "yyyy")
        End With
        With TStnendo
            .Text = ""
        End With
        With Tednendo
            .Text = ""
        End With


    End Sub
    ''' <summary>
    ''' Sets the tab order year → start → end. The three buttons get indexes after them but are left
    ''' out of Tab navigation, because the key handlers move focus to OKButton themselves.
    ''' </summary>
    Private Sub Text_Act()
        Dim TABINDX As Integer = 0

        With TNendo
            .Text = Format(Now, "yyyy")
            .TabIndex = TABINDX
            .TabStop = True
            TABINDX = TABINDX + 1
        End With
        With TStnendo
            .Text = ""
            .TabIndex = TABINDX
            .TabStop = True
            TABINDX = TABINDX + 1
        End With
        With Tednendo
            .Text = ""
            .TabIndex = TABINDX
            .TabStop = True
            TABINDX = TABINDX + 1
        End With

        With OKButton
            .TabIndex = TABINDX
            .TabStop = False
            TABINDX = TABINDX + 1
        End With

        With EndButton
            .TabIndex = TABINDX
            .TabStop = False
            TABINDX = TABINDX + 1
        End With

        With ManuButton
            .TabIndex = TABINDX
            .TabStop = False
            TABINDX = TABINDX + 1
        End With


    End Sub
    ''' <summary>
    ''' Copies the panel text into DA for saving. A date box whose text is not a valid date leaves
    ''' that field of DA unchanged.
    ''' </summary>
    Private Sub 年度_LCopy(ByRef DA As LBasType.年度_F)
        With TNendo
            DA.年度 = Val(.Text)
        End With
        With TStnendo
            If IsDate(.Text) = True Then
                DA.開始年月日 = Format(CDate(.Text), "yyyy/MM/dd")
            End If
        End With
        With Tednendo
            If IsDate(.Text) = True Then
                DA.終了年月日 = Format(CDate(.Text), "yyyy/MM/dd")
            End If
        End With


    End Sub
    ''' <summary>
    ''' Fills the panel from DA. A year of 0 shows blank, and so does any date whose year is 1950 or
    ''' earlier.
    ''' </summary>
    Private Sub 年度_Dsp(ByVal DA As LBasType.年度_F)
        With TNendo
            If DA.年度 <> 0 Then
                .Text = skanma(CStr(DA.年度), .MaxLength, 0)
            Else
                .Text = ""
            End If
        End With
        With TStnendo
            If Val(Format(DA.開始年月日, "yyyy")) > 1950 Then
                .Text = Format(DA.開始年月日, "yyyy/MM/dd")
            Else
                .Text = ""
            End If
        End With
        With Tednendo
            If Val(Format(DA.終了年月日, "yyyy")) > 1950 Then
                .Text = Format(DA.終了年月日, "yyyy/MM/dd")
            Else
                .Text = ""
            End If
        End With

    End Sub
    ''' <summary>
    ''' Runs the start-up steps in order: open the database, then load the grid. The loop stops
    ''' before loading if the open returns non-zero, and that code is returned.
    ''' </summary>
    Private Function File_Open() As Integer

        Dim cnt As Integer
        Dim TableName As String
        Dim ER As Integer
        Dim RDBF As String = ""

        TableName = ""
        ER = 0

        For cnt = 0 To 1
            Select Case cnt
                Case 0
                    ER = LBASDBDAO00.JichiHDAO03_Open(RDBF, 0)

                Case 1
                    Call 年度_Aditm()
            End Select
            If ER <> 0 Then Exit For

        Next cnt

        File_Open = ER
    End Function
    ''' <summary>
    ''' The database work is done here rather than in Load, so the form is already on screen. This
    ''' handler also clears the wait cursor that Load set, and it closes the form when File_Open
    ''' fails.
    ''' </summary>
    Private Sub Formm10_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown

        Dim ER As Integer

        ER = File_Open()
        Me.Cursor = System.Windows.Forms.Cursors.Default

        If ER = 0 Then
            On Error Resume Next
            TNendo.Focus()
        Else
            Me.Close()
        End If

    End Sub


    ''' <summary>
    ''' Sets up the layout, tab order, new-entry mode and a hidden panel before the form is first
    ''' drawn. Loading data is left to Shown.
    ''' </summary>
    Private Sub Formm10_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Call LibMain.Form_Set(Me, 2.0!)

        Text_Act()
        ACT_NO = 0
        BTN_TXT(ACT_NO)
        Panel_VB(False)
        Button_VB(True)

        Call Grid_Set()

        Me.Cursor = System.Windows.Forms.Cursors.WaitCursor

    End Sub


    Private Sub TNendo_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TNendo.Enter
        With TNendo
            .SelectionStart = 0
            .SelectAll()
        End With
    End Sub

    ''' <summary>
    ''' Enter or Tab in the year box accepts only numeric text. A year above 1950 pre-fills an empty
    ''' start date with 1 April of that year, so 2024 gives 2024/04/01. Focus then moves to the
    ''' start box. Non-numeric text keeps focus in the year box.
    ''' </summary>
    Private Sub TNendo_PreviewKeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.PreviewKeyDownEventArgs) Handles TNendo.PreviewKeyDown
        Dim NCNT As Integer = 0
        Dim DA As LBasType.年度_F

        If (e.KeyData = Keys.Return) Or (e.KeyData = Keys.Tab) Then
            With TNendo
                DA.年度 = 0
                If IsNumeric(.Text) = True Then
                    If Len(Trim(.Text)) > 0 Then
                        DA.年度 = Val(.Text)
                        If DA.年度 > 1950 Then
                            If Len(Trim(TStnendo.Text)) = 0 Then
                                TStnendo.Text = Format(DateSerial(DA.年度, 4, 1), "yyyy/MM/dd")
                            End If
                        End If
                    End If
                    ' Marking the key as input keeps the default Tab handling out, so the explicit
                    ' Focus call decides where focus goes.
                    e.IsInputKey = True
                    TStnendo.Focus()
                Else
                    .Focus()
                End If
            End With
        End If

    End Sub

    Private Sub TStnendo_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TStnendo.Enter
        With TStnendo
            .SelectionStart = 0
            .SelectAll()
        End With
    End Sub

    ''' <summary>
    ''' Enter or Tab first passes the text through strDate. Text that is still not a date is
    ''' replaced with the initial DATI value. When the end box is empty, it is pre-filled by
    ''' LibMain.Hizuke_ParaSet from the start date. Up arrow goes back to the year box.
    ''' </summary>
    Private Sub TStnendo_PreviewKeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.PreviewKeyDownEventArgs) Handles TStnendo.PreviewKeyDown
        Dim DATI As Date
        Dim NCNT As Integer = 0

        If (e.KeyData = Keys.Return) Or (e.KeyData = Keys.Tab) Then
            With TStnendo
                DATI = "00:00:00"
                If Len(Trim(.Text)) > 0 Then
                    .Text = strDate(.Text)
                End If
                If Len(Trim(.Text)) > 0 Then
                    If IsDate(.Text) = True Then
                        DATI = Format(CDate(.Text), "yyyy/MM/dd")
                    End If
                    .Text = DATI
                    If Len(Trim(Tednendo.Text)) = 0 Then
                        Tednendo.Text = LibMain.Hizuke_ParaSet(DATI, 1, 0, -1, 0)
                    End If

                    e.IsInputKey = True
                    Tednendo.Focus()
                Else
                    .Focus()
                End If
            End With
        End If

        If (e.KeyData = Keys.Up) Then
            TNendo.Focus()

        End If

    End Sub

    Private Sub Tednendo_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles Tednendo.Enter
        With Tednendo
            .SelectionStart = 0
            .SelectAll()
        End With
    End Sub

    ''' <summary>
    ''' Works like the start-date handler: it normalises the text, then moves focus to OKButton on
    ''' Enter or Tab. An empty box keeps focus. Up arrow returns to the start box.
    ''' </summary>
    Private Sub Tednendo_PreviewKeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.PreviewKeyDownEventArgs) Handles Tednendo.PreviewKeyDown
        Dim DATI As Date
        Dim NCNT As Integer = 0

        If (e.KeyData = Keys.Return) Or (e.KeyData = Keys.Tab) Then
            With Tednendo
                DATI = "00:00:00"
                If Len(Trim(.Text)) > 0 Then
                    .Text = strDate(.Text)
                End If
                If Len(Trim(.Text)) > 0 Then
                    If IsDate(.Text) = True Then
                        DATI = Format(CDate(.Text), "yyyy/MM/dd")
                    End If
                    .Text = DATI
                    e.IsInputKey = True
                    OKButton.Focus()
                Else
                    .Focus()
                End If
            End With
        End If

        If (e.KeyData = Keys.Up) Then
            TStnendo.Focus()

        End If

    End Sub


    Private Sub EndButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles EndButton.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Validation runs first, and nothing is saved if it fails. ACT_NO is reset to 0 before
    ''' Data_Act, so whether to update or insert is settled by the record lookup, not by how the
    ''' panel was opened. On success the grid is reloaded, the mode is reset and the panel closes.
    ''' On failure the panel stays open for correction.
    ''' </summary>
    Private Sub OKButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OKButton.Click

        Dim DA As LBasType.年度_F
        Dim ER As Integer = 0

        Call LBasClear.年度_Clear(DA)
        If Inp_Chk(DA) <> 0 Then
            Exit Sub
        End If

        Me.Cursor = System.Windows.Forms.Cursors.WaitCursor
        Button_VB(False)

        ACT_NO = 0
        ER = Data_Act(DA, ACT_NO)

        If ER = 0 Then
            Call 年度_Aditm()
            Del_Chk.Checked = False
            ACT_NO = 0
            BTN_TXT(ACT_NO)
            Panel_VB(False)
        End If
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Button_VB(True)


    End Sub


    ''' <summary>
    ''' Closes the panel without saving. ACT_NO is not changed.
    ''' </summary>
    Private Sub ClsButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ClsButton.Click
        Panel_VB(False)
        On Error Resume Next
        meidat.Focus()

    End Sub

    ''' <summary>
    ''' Opens the panel for a new year with default values and delete mode switched off.
    ''' </summary>
    Private Sub NewButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NewButton.Click
        ACT_NO = 0
        Text_clear()
        With Del_Chk
            If .Checked = True Then
                .Checked = False
            End If
        End With
        Panel_VB(True)
        On Error Resume Next
        TNendo.Focus()

        BTN_TXT(ACT_NO)

    End Sub

    ''' <summary>
    ''' A checked box sets ACT_NO to 2, which changes what the next grid click does: it confirms and
    ''' deletes instead of opening the record for editing. Unchecking the box returns to mode 0.
    ''' </summary>
    Private Sub Del_Chk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Del_Chk.Click
        ACT_NO = 0
        With Del_Chk
            If .Checked = True Then
                ACT_NO = 2
            Else
                .Checked = False
            End If
        End With
        BTN_TXT(ACT_NO)

    End Sub

    Private Sub ManuButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ManuButton.Click
        HELP_Read(Me)
    End Sub

End Class
