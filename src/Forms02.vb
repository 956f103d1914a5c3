' A form for editing one name record, always addressed by registration number 1 and shown in the
' TrName text box. On first Shown, File_Open calls the open routine and then loads and displays
' the record; if the open routine fails, the form closes. A left mouse press on OKButton checks
' the text with Inp_Chk, then Data_Act deletes, updates or inserts, depending on ACT_NO and on
' whether the lookup finds the record. Del_Chk switches ACT_NO between 0 and 2, and BTN_TXT shows
' the chosen action on the button and label. Integer fields are compared with Nothing, which for
' Integer means 0.
Option Strict Off
Option Explicit On

Imports System.Data.OleDb

Public Class Forms02
    ''' <summary>
    ''' Set to 1 by the first Shown so startup runs once; Load resets it to 0.
    ''' </summary>
    Dim Active_chk As Integer = 0
    ''' <summary>
    ''' Current action: 0 is update or insert, 2 is delete; BTN_TXT also accepts 1.
    ''' </summary>
    Dim ACT_NO As Integer = 0
    ''' <summary>
    ''' Set to 1 when Enter or Tab already reformatted TrName, so that LostFocus does not do it
    ''' again; TrName_Enter resets it.
    ''' </summary>
    Dim EnKey_Chk As Integer = 0
    ''' <summary>
    ''' Six elements (indexes 0 to 5), all zeroed in Load.
    ''' </summary>
    Dim setting(5) As Integer
    Dim startX As Integer = 0
    Dim StartY As Integer = 0

    Private Sub ManuButton_Click( _
    ByVal sender As System.Object, _
    ByVal e As System.EventArgs) Handles ManuButton.Click
        HelpBas.HELP_Read(Me)
    End Sub

    ''' <summary>
    ''' Enables or disables both buttons together; OKButton_MouseDown turns them off while Data_Act
    ''' runs so the action cannot be started again.
    ''' </summary>
    Private Sub Button_VB(ByVal mode As Boolean)
        OKButton.Enabled = mode
        EndButton.Enabled = mode
    End Sub

    ''' <summary>
    ''' Maps an action to a caption and colour: 2 gives "削 除" on red, 1 gives "更 新" on green, and
    ''' any other value (such as 0) gives "更 新" on aqua.
    ''' </summary>
    Private Sub BTN_TXT(ByVal actno As Integer)
        Dim btxt As String = ""
        Dim bcolor As Color

        Select Case actno
            Case 1  '   更新
                btxt = "更 新"
                bcolor = Color.MediumSpringGreen
            Case 2  '   削除
                btxt = "削 除"
                bcolor = Color.Red
            Case Else
                bcolor = Color.Aqua
                btxt = "更 新"
        End Select
        With OKButton
            .Text = btxt
        End With
        With LBACT
            .BackColor = bcolor
            .Text = btxt
        End With
    End Sub

    ''' <summary>
    ''' Selects record 1 from table 自治会名称, copies the first row into DA and displays it; returns 0
    ''' when a row is found, 1 when none is found, and -1 on an exception.
    ''' </summary>
    Private Function 名称_Input _
    (ByRef DA As LBasType.名称_F) As Integer
        Dim DC As LBasType.名称_F

        Dim WHERE_W As String
        Dim COMM As OleDbCommand
        Dim CONN As OleDbConnection
        Dim dbREC As OleDbDataReader
        Dim SQLSTRING As String

        Dim ERR_Sw As Integer = 0
        Dim DB As FormSrv.MDBDB_F
        Call FormSrv.Access_JetSET(DB)

        ERR_Sw = 1

        Call LBasClear.名称_Clear(DC)

        DC = DA
        ' A nonzero ACT_NO clears the screen before the lookup.
        If ACT_NO <> Nothing Then
            Call Text_Clear()
        End If

        DC.登録番号 = 1

        WHERE_W = "自治会名称"

        SQLSTRING = " SELECT * "
        SQLSTRING = SQLSTRING & " FROM " & WHERE_W
        SQLSTRING = SQLSTRING & " WHERE 登録番号 = " & DC.登録番号

        Try
            CONN = New OleDbConnection(DB.MDB_DBConection)
            COMM = New OleDbCommand(SQLSTRING, CONN)
            ' A timeout of 0 lets the command wait with no limit.
            COMM.CommandTimeout = 0

            CONN.Open()

            dbREC = COMM.ExecuteReader

            If dbREC.Read Then
                ERR_Sw = 0
                Call LBasCopy.名称_Copy(DA, dbREC)
                Call Data_Disp(DA)
            Else
            End If

            dbREC.Close()
            CONN.Close()

            With COMM
                .Connection = Nothing
                .Transaction = Nothing
            End With

            DC.ER_String = ""
        Catch ex As Exception
            ERR_Sw = -1
            DC.ER_String = ex.Message

            ' Errors whose text contains "見つかりません" or "Could not find file" are not shown, but the
            ' function still returns -1.
            If (InStr(DC.ER_String, "見つかりません") <> 0) _
            Or (InStr(DC.ER_String, "Could not find file") <> 0) Then
            Else
                Call MessageBox.Show(DC.ER_String & vbLf & _
                " テーブル '" & WHERE_W & " エラー", "エラー" _
                , MessageBoxButtons.OK, MessageBoxIcon.Error)
            End If
            ' The Try has no Finally, so the reader and connection are closed here when an error
            ' is caught.
            If dbREC IsNot Nothing Then dbREC.Close()
            If CONN IsNot Nothing Then CONN.Close()
        End Try
        名称_Input = ERR_Sw
    End Function

    Private Sub Data_Disp(ByVal DA As LBasType.名称_F)
        With TrName
            .Text = Trim(DA.自治会名)
        End With
    End Sub

    ''' <summary>
    ''' Builds a record from the screen: cleared, key fixed at 1, name trimmed.
    ''' </summary>
    Private Sub Data_Copy( _
    ByRef DA As LBasType.名称_F)
        Call LBasClear.名称_Clear(DA)
        DA.登録番号 = 1
        With TrName
            DA.自治会名 = Trim(.Text)
        End With
    End Sub

    Private Sub Text_Clear()
        With TrName
            .Text = ""
        End With
    End Sub

    ''' <summary>
    ''' Sets the tab order TrName 0, OKButton 1, EndButton 2, Del_Chk 3, ManuButton 4; of these,
    ''' only TrName is a tab stop. Also empties the text and unchecks delete.
    ''' </summary>
    Private Sub Text_Act()
        Dim i As Integer = 0
        With TrName
            .Text = ""
            .TabIndex = i
            .TabStop = True
            i = i + 1
        End With
        With OKButton
            .TabIndex = i
            .TabStop = False
            i = i + 1
        End With
        With EndButton
            .TabIndex = i
            .TabStop = False
            i = i + 1
        End With
        With Del_Chk
            .Checked = False
            .TabIndex = i
            .TabStop = False
            i = i + 1
        End With
        With ManuButton
            .TabIndex = i
            .TabStop = False
            i = i + 1
        End With
    End Sub

    ''' <summary>
    ''' Looks up record 1 into DC. If the lookup returns 0, a delete calls 名称_GDEL(DC) and, on
    ''' success, clears the screen and unchecks delete; any other action calls 名称_GUPD with the
    ''' screen data. If the lookup returns nonzero, a non-delete action inserts; for example, actno
    ''' 0 with lookup result 1 calls 名称_GINS(DB). A delete with a nonzero lookup returns that lookup
    ''' result unchanged.
    ''' </summary>
    Private Function Data_Act _
    (ByRef DA As LBasType.名称_F, ByVal actno As Integer) As Integer

        Dim DC As LBasType.名称_F
        Dim DB As LBasType.名称_F

        Dim ERR_Sw As Integer
        Dim WK_B As String = ""

        ERR_Sw = 0
        ERR_Sw = 1

        Call LBasClear.名称_Clear(DC)

        DC = DA
        DC.登録番号 = 1

        ERR_Sw = LBasInp.名称_Ginput(DC)

        ' DB is built from the screen only for update or insert; delete uses DC.
        If actno <> 2 Then
            Call Data_Copy(DB)
        End If

        If ERR_Sw = 0 Then
            If actno = 2 Then
                ERR_Sw = LBaseDel.名称_GDEL(DC)
                If ERR_Sw = 0 Then
                    Call Text_Clear()
                    With Del_Chk
                        .Checked = False
                    End With
                End If
            Else
                ERR_Sw = LBasUPD.名称_GUPD(DB)
            End If
        ElseIf actno <> 2 Then
            ERR_Sw = LBasIns.名称_GINS(DB)
        End If

        Data_Act = ERR_Sw
    End Function

    ''' <summary>
    ''' Of the loop steps 0 to 4, only 0 and 1 do any work. The name is passed through Moji_Wari
    ''' with the box's MaxLength and then tested again, so the value stored in DA is the processed
    ''' one.
    ''' </summary>
    Private Function Inp_Chk _
    (ByRef DA As LBasType.名称_F) As Integer
        Dim i As Integer
        Dim ERR_Sw As Integer = 0
        Call LBasClear.名称_Clear(DA)
        For i = 0 To 4
            Select Case i
                Case 0
                    DA.登録番号 = 1
                Case 1
                    With TrName
                        If Len(Trim(.Text)) > 0 Then
                            .Text = LibMain.Moji_Wari(Trim(.Text), 1, _
                            .MaxLength, 0)
                        End If
                        If Len(Trim(.Text)) = 0 Then
                            ' A blank name shows a message, puts focus back in the box and returns
                            ' 1, which stops the loop.
                            MsgBox("自治会名を確認して下さい。", _
                            MsgBoxStyle.Exclamation, _
                            "メッセージ")
                            ERR_Sw = 1
                            .Focus()
                        End If
                        If ERR_Sw = 0 Then
                            DA.自治会名 = Trim(.Text)
                        End If
                    End With
            End Select
            If ERR_Sw <> 0 Then Exit For
        Next
        Inp_Chk = ERR_Sw
    End Function

    ''' <summary>
    ''' Step 0 calls the open routine with an empty path and 0; a nonzero result ends the loop and
    ''' is returned. Step 1 looks up record 1 and shows it only when the lookup returns 0, and its
    ''' result does not change the return value. Step 2 does nothing, and the loop ends once i
    ''' exceeds 2.
    ''' </summary>
    Private Function File_Open() As Integer

        Dim i As Integer

        Dim WK_J As LBasType.名称_F
        Dim WK_B As String = ""
        Dim WK_PATH As String = ""
        Dim ERR_Sw As Integer = 0

        '---------------------------------------------------------------------
        i = 0
        Do
            Select Case i
                Case 0
                    ERR_Sw = LBASDBDAO00.JichiHDAO05_Open(WK_PATH, 0)
                Case 1
                    WK_J.登録番号 = 1
                    If LBasInp.名称_Ginput(WK_J) = Nothing Then
                        Call Data_Disp(WK_J)
                    End If
            End Select
            If ERR_Sw <> Nothing Then Exit Do
            i = i + 1
            If i > 2 Then Exit Do
        Loop
        '-------------------------------------------
        File_Open = ERR_Sw

    End Function

    ''' <summary>
    ''' Runs the startup once. It restores the default cursor that Load set to the wait cursor, and
    ''' closes the form when File_Open fails. Focus errors are ignored, and TrName receives focus
    ''' last.
    ''' </summary>
    Private Sub Forms02_Shown( _
    ByVal sender As Object, _
    ByVal e As System.EventArgs) Handles Me.Shown
        Dim ERR_Sw As Integer = 0
        If Active_chk = Nothing Then
            Active_chk = 1

            ERR_Sw = File_Open()

            Me.Cursor = Cursors.Default

            If ERR_Sw = Nothing Then
                On Error Resume Next
                OKButton.Focus()
                TrName.Focus()
            Else
                Me.Close()
            End If
            Active_chk = 1
        End If
    End Sub

    ''' <summary>
    ''' Resets the state, calls LibMain.Form_Set(Me, 2), applies the tab order, enables the buttons,
    ''' shows the aqua update label for ACT_NO 0, and shows the wait cursor until Shown finishes.
    ''' </summary>
    Private Sub Forms02_Load( _
    ByVal sender As System.Object, _
    ByVal e As System.EventArgs) Handles MyBase.Load
        Dim i As Integer = 0
        For i = 0 To 5
            setting(i) = 0
        Next
        Active_chk = 0
        ACT_NO = 0

        Call LibMain.Form_Set(Me, 2)

        Call Text_Act()
        Call Button_VB(True)

        Call BTN_TXT(ACT_NO)
        Me.Cursor = Cursors.WaitCursor
    End Sub

    ''' <summary>
    ''' Turning off CausesValidation before the click keeps the focused control's validation from
    ''' running when End is pressed.
    ''' </summary>
    Private Sub EndButton_MouseDown( _
    ByVal sender As Object, _
    ByVal e As System.Windows.Forms.MouseEventArgs) _
    Handles EndButton.MouseDown
        With EndButton
            .CausesValidation = False
        End With
    End Sub

    Private Sub EndButton_Click( _
    ByVal sender As Object, _
    ByVal e As System.EventArgs) _
    Handles EndButton.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' The work runs on a left mouse press, not on Click. If Inp_Chk fails, the handler leaves
    ''' before the buttons are disabled.
    ''' </summary>
    Private Sub OKButton_MouseDown( _
    ByVal sender As Object, _
    ByVal e As System.Windows.Forms.MouseEventArgs) _
    Handles OKButton.MouseDown
        Dim DA As LBasType.名称_F
        Dim ERR_Sw As Integer = 0
        Dim ACT_Name As String = "更新"

        If e.Button <> MouseButtons.Left Then
            Exit Sub
        End If

        Call LBasClear.名称_Clear(DA)
        If Inp_Chk(DA) <> Nothing Then
            Exit Sub
        End If

        Me.Cursor = Cursors.WaitCursor

        Call Button_VB(False)
        ERR_Sw = Data_Act(DA, ACT_NO)
        Me.Cursor = Cursors.Default

        Call Button_VB(True)

        ' On success, ACT_NO returns to 0 so the next press updates; on failure it is kept.
        ' BTN_TXT then updates the display.
        If ERR_Sw = Nothing Then
            If ACT_NO = 2 Then
                ACT_Name = "削除"
            End If
            MsgBox("[" & ACT_Name & "]しました。", _
            MsgBoxStyle.Exclamation, _
            "メッセージW")
            ACT_NO = Nothing
        End If
        Call BTN_TXT(ACT_NO)
    End Sub

    ''' <summary>
    ''' Checked sets ACT_NO to 2, unchecked sets it to 0.
    ''' </summary>
    Private Sub Del_Chk_Click( _
    ByVal sender As System.Object, _
    ByVal e As System.EventArgs) Handles Del_Chk.Click
        ACT_NO = 0
        With Del_Chk
            If .Checked = True Then
                ACT_NO = 2
            Else
                .Checked = False
            End If
        End With
        Call BTN_TXT(ACT_NO)
    End Sub

    ''' <summary>
    ''' Selects the whole text on entry and clears the Enter/Tab flag.
    ''' </summary>
    Private Sub TrName_Enter( _
    ByVal sender As Object, ByVal e As System.EventArgs) _
    Handles TrName.Enter
        With TrName
            .SelectionStart = 0
            .SelectAll()
        End With
        EnKey_Chk = 0
    End Sub

    ''' <summary>
    ''' KeyData must equal plain Enter or Tab, so Shift+Tab, whose KeyData is Tab combined with
    ''' Shift, does not match. On a match the text is processed, the key is treated as input, and
    ''' focus moves to OKButton.
    ''' </summary>
    Private Sub TrName_PreviewKeyDown( _
    ByVal sender As Object, _
    ByVal e As System.Windows.Forms.PreviewKeyDownEventArgs) _
    Handles TrName.PreviewKeyDown
        Dim ERR_Sw As Integer = 0
        EnKey_Chk = Nothing
        If e.KeyData = Keys.Enter Or e.KeyData = Keys.Tab Then
            EnKey_Chk = 1
            With TrName
                If Len(Trim(.Text)) > 0 Then
                    .Text = LibMain.Moji_Wari(Trim(.Text), 1, .MaxLength, 0)
                End If
                e.IsInputKey = True
                OKButton.Focus()
            End With
        End If
    End Sub

    ''' <summary>
    ''' Processes the text on leaving the box unless Enter or Tab already did.
    ''' </summary>
    Private Sub TrName_LostFocus( _
    ByVal sender As Object, ByVal e As System.EventArgs) _
    Handles TrName.LostFocus
        Dim ERR_Sw As Integer = 0
        If EnKey_Chk <> Nothing Then Exit Sub
        With TrName
            If Len(Trim(.Text)) > 0 Then
                .Text = LibMain.Moji_Wari(Trim(.Text), 1, .MaxLength, 0)
            End If
        End With
    End Sub

End Class
