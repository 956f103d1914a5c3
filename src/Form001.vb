''' <summary>
''' Edits one year's carry-over record: prior-year carry, income, spending and the computed
''' next-year carry. On Shown, File_Open opens the databases, reads the current year into L年度_S and
''' shows that year's record. Entering a year in TNendo loads that year and makes it current. Enter
''' or Tab in an amount box runs Keisan, which recomputes next-year carry. OKButton saves the screen
''' through 決算額_ACT, and KetButton fills income and spending from sums over 費目マスタ through 決算額_ADD;
''' both key on L年度_S.年度, which every read and write depends on.
''' </summary>
Public Class Form001
    ''' <summary>
    ''' Holds the current year. File_Open and the TNendo handler set it, and its 年度 is the key for
    ''' saving, for summing and for the messages shown.
    ''' </summary>
    Private L年度_S As LBasType.年度_F

    ''' <summary>
    ''' Copies only the boxes holding numeric text. A non-numeric box leaves that field as the
    ''' caller had it, which in 決算額_ACT is the value 繰越_Clear gave. 翌年繰越額 is read back from TJiKuri,
    ''' which Keisan fills.
    ''' </summary>
    Private Sub Data_Copy(ByRef DA As LBasType.繰越_F)
        With TZenKuri
            If IsNumeric(.Text) = True Then
                DA.前年繰越額 = kanmanukiL(.Text)
            Else
            End If
        End With
        With TInGak
            If IsNumeric(.Text) = True Then
                DA.収入額 = kanmanukiL(.Text)
            Else
            End If
        End With
        With TOutGak
            If IsNumeric(.Text) = True Then
                DA.支出額 = kanmanukiL(.Text)
            Else
            End If
        End With
        With TJiKuri
            If IsNumeric(.Text) = True Then
                DA.翌年繰越額 = kanmanukiL(.Text)
            Else
            End If
        End With
    End Sub

    ''' <summary>
    ''' Reads any existing row into DA only to learn whether one exists; the values it reads are not
    ''' written. UD is built from the screen alone, and the result of the update or insert is
    ''' returned.
    ''' </summary>
    Private Function 決算額_ACT() As Integer

        Dim UD As LBasType.繰越_F
        Dim DA As LBasType.繰越_F
        Dim MD As Integer = 0

        LBasClear.繰越_Clear(DA)
        DA.年度 = L年度_S.年度
        LBasClear.繰越_Clear(UD)
        UD.年度 = DA.年度
        ' A 0 here chooses update; any other result chooses insert.
        MD = LBasInp.繰越_Ginput(DA)
        Data_Copy(UD)           '画面データーＣＯＰＹ
        If MD = 0 Then          'ＵＰＤＡＴＥ可
            MD = LBasUPD.繰越_GUPD(UD)     'UD->D
        Else                    'ＩＮＳＥＲＴ可
            MD = LBasIns.繰越_GINS(UD)     'UD->D
        End If

        決算額_ACT = MD
    End Function

    ''' <summary>
    ''' Sums 決算額 in 費目マスタ for the current year, restricted to rows with 前年繰越費目 = 0. The first pass
    ''' (IO 0) gives income and the second (IO 1) gives spending. Returns 0 on success, 1 when no
    ''' row comes back and -1 on an exception.
    ''' </summary>
    Private Function 決算額_ADD() As Integer

        Const TABLE2_Name = "費目マスタ"

        Dim UD As LBasType.繰越_F
        Dim DA As LBasType.費目_F
        Dim Sql As String
        Dim SqlSelect As String
        Dim DBDB_Inf As FormSrv.MDBDB_F
        Dim Connection As OleDb.OleDbConnection
        Dim SqlCommand As OleDb.OleDbCommand
        Dim DR As OleDb.OleDbDataReader
        Dim ER_String As String = ""
        Dim MD As Integer
        Dim IO As Integer

        ' Fills DBDB_Inf, whose MDB_DBConection is used as the connection string below.
        FormSrv.Access_JetSET(DBDB_Inf)
        MD = 0
        LBasClear.費目_Clear(DA)
        DA.年度 = L年度_S.年度
        LBasClear.繰越_Clear(UD)
        '集計処理
        For IO = 0 To 1
            DA.入出 = IO
            ' For 年度 5 and IO 1 the two parts join to: SELECT SUM(決算額) as 決算 FROM 費目マスタ WHERE 年度 =
            ' 5 AND 入出 =1 AND 前年繰越費目 =0.
            SqlSelect = "SELECT " & _
                        " SUM(決算額) as 決算"
            Sql = " FROM " & TABLE2_Name & _
            " WHERE 年度 = " & DA.年度 & _
            " AND 入出 =" & DA.入出 & _
            " AND 前年繰越費目 =" & 0
            Try
                Connection = New OleDb.OleDbConnection(DBDB_Inf.MDB_DBConection)
                SqlCommand = New OleDb.OleDbCommand(SqlSelect & Sql, Connection)
                SqlCommand.CommandTimeout = 0
                Connection.Open()
                DR = SqlCommand.ExecuteReader()
                ' An aggregate without GROUP BY normally yields one row, so when nothing matches
                ' the sum arrives as DBNull and the amount keeps the value 繰越_Clear gave it.
                If DR.Read() = True Then        'データ有無
                    MD = 0      'データあり
                    Select Case IO
                        Case 0  '収入時
                            If IsDBNull(DR("決算")) = True Then
                            Else
                                UD.収入額 = DR("決算")
                            End If
                        Case 1
                            If IsDBNull(DR("決算")) = True Then
                            Else
                                UD.支出額 = DR("決算")
                            End If
                        Case Else
                    End Select
                Else                        'データ無
                    MD = 1      'データ無
                End If
                DR.Close()
                Connection.Close()
                SqlCommand.Connection = Nothing
                SqlCommand.Transaction = Nothing
                DBDB_Inf.ER_String = ""
            Catch ex As Exception
                ' Messages for not-found file errors are suppressed; all other errors are shown.
                ' In both cases MD -1 ends the loop below.
                MD = -1
                DBDB_Inf.ER_String = ex.Message
                If InStr(DBDB_Inf.ER_String, "見つかりません") <> 0 Or _
                   InStr(DBDB_Inf.ER_String, "Could not find file") <> 0 Then
                Else
                    MessageBox.Show(DBDB_Inf.ER_String & vbLf & " テーブル '" & TABLE2_Name & " エラー", "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
                End If
                If DR IsNot Nothing Then DR.Close()
                If Connection IsNot Nothing Then Connection.Close()
            End Try

            ' A failure on the income pass skips the spending pass.
            If MD <> 0 Then Exit For
        Next

        ' The screen changes only when both passes succeed; Keisan then recomputes next-year carry
        ' from the new amounts.
        If MD = 0 Then
            With TInGak
                .Text = kanma(UD.収入額, .MaxLength, 0)
            End With
            With TOutGak
                .Text = kanma(UD.支出額, .MaxLength, 0)
            End With
            Keisan()
        End If

        決算額_ADD = MD
    End Function

    ''' <summary>
    ''' Computes next-year carry as prior + income − spending from the boxes, counting a non-numeric
    ''' box as its cleared value. For example, 1,000 + 5,000 − 4,500 gives 1,500, which is then
    ''' formatted with kanma to TJiKuri's MaxLength.
    ''' </summary>
    Private Sub Keisan()
        Dim DA As LBasType.繰越_F

        LBasClear.繰越_Clear(DA)
        With TZenKuri
            If IsNumeric(.Text) = True Then
                DA.前年繰越額 = kanmanukiL(.Text)
            Else
            End If
        End With
        With TInGak
            If IsNumeric(.Text) = True Then
                DA.収入額 = kanmanukiL(.Text)
            Else
            End If
        End With
        With TOutGak
            If IsNumeric(.Text) = True Then
                DA.支出額 = kanmanukiL(.Text)
            Else
            End If
        End With
        DA.翌年繰越額 = DA.前年繰越額 + DA.収入額 - DA.支出額
        With TJiKuri
            .Text = kanma(DA.翌年繰越額, .MaxLength, 0)
        End With
    End Sub

    ''' <summary>
    ''' Runs six steps in a fixed order and stops at the first nonzero result. A nonzero return
    ''' makes Form001_Shown close the form.
    ''' </summary>
    Private Function File_Open() As Integer

        Dim Path_name As String = ""
        Dim Mode_Flg As String = ""
        Dim File_Name As String = ""
        Dim DA As LBasType.繰越_F
        Dim MD As Integer = 0
        Dim IO As Integer = 0

        For IO = 0 To 5

            Select Case IO
                Case 0 '年度マスタREAD
                    LBasClear.年度_Clear(L年度_S)
                    'データベースオープン処理
                    MD = LBASDBDAO00.JichiHDAO03_Open(Path_name, 0) ''A00
                Case 1
                    ' Reads the year record with SELECT_NO 1 and NOW_FLG 1 into L年度_S; a failure
                    ' shows the message and ends startup.
                    L年度_S.SELECT_NO = 1
                    L年度_S.NOW_FLG = 1
                    MD = LBasInp.年度_Ginput(L年度_S)
                    If MD <> 0 Then
                        MsgBox("対象年度を設定して下さい。", MsgBoxStyle.Exclamation, "メッセージ")
                    End If
                Case 2
                    年度_Dsp(L年度_S)
                Case 3
                    MD = LBASDBDAO00.JichiHDAO04_Open(File_Name, 0) ''B00
                Case 4
                    LBasClear.繰越_Clear(DA)
                    DA.年度 = L年度_S.年度
                    MD = LBasInp.繰越_Ginput(DA)
                    ' The read result is discarded, so a year with no carry-over row still opens
                    ' and shows whatever Text_DSP receives.
                    MD = 0
                Case 5
                    Text_DSP(DA)
                Case Else
            End Select

            If MD <> 0 Then Exit For
        Next

        File_Open = MD
    End Function

    ''' <summary>
    ''' Writes all four amounts to their boxes, each formatted with kanma to the box's MaxLength.
    ''' </summary>
    Private Sub Text_DSP(ByVal DA As LBasType.繰越_F)
        Dim Index As Integer = 0

        With TZenKuri
            .Text = kanma(DA.前年繰越額, .MaxLength, 0)
        End With
        With TInGak
            .Text = kanma(DA.収入額, .MaxLength, 0)
        End With
        With TOutGak
            .Text = kanma(DA.支出額, .MaxLength, 0)
        End With
        With TJiKuri
            .Text = kanma(DA.翌年繰越額, .MaxLength, 0)
        End With
    End Sub

    ''' <summary>
    ''' Clears the boxes and numbers the tab order from 0 in the listed order. Only TNendo and the
    ''' three amount boxes are tab stops; TJiKuri and THani are read-only because code fills them.
    ''' </summary>
    Private Sub Text_Act()
        Dim INDEX As Integer = 0
        With TNendo '年度
            .Text = ""
            .TabIndex = INDEX
            .TabStop = True
            INDEX = INDEX + 1
        End With
        With TZenKuri '前年繰越額
            .Text = ""
            .TabIndex = INDEX
            .TabStop = True
            INDEX = INDEX + 1
        End With
        With TInGak '収入額
            .Text = ""
            .TabIndex = INDEX
            .TabStop = True
            INDEX = INDEX + 1
        End With
        With TOutGak '支出額
            .Text = ""
            .TabIndex = INDEX
            .TabStop = True
            INDEX = INDEX + 1
        End With
        With TJiKuri '次年度繰越額
            .Text = ""
            .TabIndex = INDEX
            .TabStop = False
            .ReadOnly = True
            INDEX = INDEX + 1
        End With
        With OKButton  '登録
            .TabIndex = INDEX
            .TabStop = False
            INDEX = INDEX + 1
        End With
        With EndButton  '戻る
            .TabIndex = INDEX
            .TabStop = False
            INDEX = INDEX + 1
        End With
        With ManuButton  'HELP
            .TabIndex = INDEX
            .TabStop = False
            INDEX = INDEX + 1
        End With
        With THani             '有効範囲
            .Text = ""
            .TabIndex = INDEX
            .TabStop = False
            .ReadOnly = True
            INDEX = INDEX + 1
        End With
    End Sub

    ''' <summary>
    ''' Used to disable OK and End while database work runs; KetButton and ManuButton stay enabled.
    ''' </summary>
    Private Sub Button_VB(ByVal mode As Boolean)
        OKButton.Enabled = mode
        EndButton.Enabled = mode
    End Sub

    ''' <summary>
    ''' Shows the year and its start–end date range, each date as yyyy/MM/dd.
    ''' </summary>
    Private Sub 年度_Dsp(ByVal DA As LBasType.年度_F)

        With TNendo  '年度
            .Text = skanma(DA.年度, .MaxLength, 0)
        End With
        With THani             '有効範囲
            .Text = Format(DA.開始年月日, "yyyy/MM/dd") & " ～ " & Format(DA.終了年月日, "yyyy/MM/dd")
        End With

    End Sub

    ''' <summary>
    ''' 終了ボタンをクリック
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub EndButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles EndButton.Click
        ' Closes the form without saving.
        Me.Close()
    End Sub

    Private Sub Form001_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Form_Set(Me, 2)
        Text_Act()
        Button_VB(True)
        ' The wait cursor stays on until Form001_Shown finishes File_Open.
        Me.Cursor = Cursors.WaitCursor
    End Sub

    Private Sub Form001_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Shown
        ' Loading runs in Shown, after the form is visible. A failed load closes the form.
        Dim MD As Integer = File_Open()
        Me.Cursor = Cursors.Default
        If MD = 0 Then
            ' Focus errors are ignored. TNendo is focused last, so it ends up holding focus.
            On Error Resume Next
            TInGak.Focus()
            TNendo.Focus()
        Else
            Me.Close()
        End If

    End Sub

    ''' <summary>
    ''' Selects all the text on entry, so typing replaces the old amount.
    ''' </summary>
    Private Sub TZenKuri_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TZenKuri.Enter
        With TZenKuri
            .SelectionStart = 0
            .SelectAll()
        End With
    End Sub

    Private Sub TZenKuri_PreviewKeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.PreviewKeyDownEventArgs) Handles TZenKuri.PreviewKeyDown
        Dim DA As LBasType.繰越_F


        Dim IO As Integer = 0

        ' Enter or Tab normalises the prior amount (non-numeric becomes 0), reformats it and
        ' recomputes. Marking the key as input stops default navigation, so focus moves to TInGak
        ' explicitly.
        If e.KeyData = Keys.Enter Or e.KeyData = Keys.Tab Then
            With TZenKuri
                DA.前年繰越額 = 0
                If IsNumeric(.Text) = True Then
                    DA.前年繰越額 = kanmanukiL(.Text)
                Else
                End If
                .Text = kanma(DA.前年繰越額, .MaxLength, 0)
            End With
            Keisan()
            e.IsInputKey = True
            TInGak.Focus()
        End If
    End Sub

    Private Sub TInGak_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TInGak.GotFocus
        With TInGak
            .SelectionStart = 0
            .SelectAll()
        End With
    End Sub

    Private Sub TInGak_PreviewKeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.PreviewKeyDownEventArgs) Handles TInGak.PreviewKeyDown
        Dim DA As LBasType.繰越_F

        Dim IO As Integer = 0

        If e.KeyData = Keys.Enter Or e.KeyData = Keys.Tab Then
            With TInGak
                DA.収入額 = 0
                If IsNumeric(.Text) = True Then
                    DA.収入額 = kanmanukiL(.Text)
                Else
                End If
                .Text = kanma(DA.収入額, .MaxLength, 0)
            End With
            Keisan()
            e.IsInputKey = True
            TOutGak.Focus()
        End If
        ' Up arrow moves back to the previous amount box.
        If e.KeyData = Keys.Up Then
            TZenKuri.Focus()
        End If
    End Sub

    Private Sub TOutGak_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TOutGak.GotFocus
        With TOutGak
            .SelectionStart = 0
            .SelectAll()
        End With
    End Sub

    Private Sub TOutGak_PreviewKeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.PreviewKeyDownEventArgs) Handles TOutGak.PreviewKeyDown
        Dim DA As LBasType.繰越_F

        Dim IO As Integer = 0

        If e.KeyData = Keys.Enter Or e.KeyData = Keys.Tab Then
            With TOutGak
                DA.支出額 = 0
                If IsNumeric(.Text) = True Then
                    DA.支出額 = kanmanukiL(.Text)
                Else
                End If
                .Text = kanma(DA.支出額, .MaxLength, 0)
            End With
            Keisan()
            e.IsInputKey = True
            ' After spending is entered, focus goes to the OK button.
            OKButton.Focus()
        End If
        If e.KeyData = Keys.Up Then
            TInGak.Focus()
        End If
    End Sub

    Private Sub KetButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles KetButton.Click
        Dim MD As Integer = 0
        Dim MD_Flg As Integer = 0

        ' Asks for confirmation first; a success message follows only when 決算額_ADD returns 0,
        ' because failures are reported inside that function.
        MD_Flg = MessageBox.Show(L年度_S.年度 & "年度の決算額を" & vbLf & "集計抽出しますか？", "確認", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1)

        If MD_Flg = DialogResult.Yes Then       '決算額抽出
            Me.Cursor = Cursors.WaitCursor

            Button_VB(False)
            MD = 決算額_ADD()
            If MD = 0 Then
                MsgBox(L年度_S.年度 & "年度" & vbLf & "決算額(収入・支出)を集計抽出しました。", MsgBoxStyle.Exclamation, "メッセージ")
            End If
            Me.Cursor = Cursors.Default
            Button_VB(True)
        End If
    End Sub

    ''' <summary>
    ''' Saves the screen for L年度_S.年度 and confirms only on a 0 result.
    ''' </summary>
    Private Sub OKButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OKButton.Click
        Dim MD As Integer = 0

        Me.Cursor = Cursors.WaitCursor

        Button_VB(False)
        MD = 決算額_ACT()
        If MD = 0 Then
            MsgBox(L年度_S.年度 & "年度" & vbLf & "の入力情報を更新しました。", MsgBoxStyle.Exclamation, "メッセージ")
        End If
        Me.Cursor = Cursors.Default
        Button_VB(True)
    End Sub

    Private Sub ManuButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ManuButton.Click
        HELP_Read(Me)
    End Sub

    Private Sub TNendo_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TNendo.GotFocus
        With TNendo
            .SelectionStart = 0
            .SelectAll()
        End With
    End Sub

    ''' <summary>
    ''' 年度がEnterされた時の処理
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub TNendo_PreviewKeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.PreviewKeyDownEventArgs) Handles TNendo.PreviewKeyDown
        Dim MD As Integer = 0
        Dim DA As LBasType.繰越_F
        Dim DA_年度 As LBasType.年度_F
        Dim IO As Integer

        ' Enter or Tab runs five steps in order and stops at the first nonzero MD.
        If e.KeyData = Keys.Enter Or e.KeyData = Keys.Tab Then

            With TNendo
                For IO = 0 To 4
                    Select Case IO
                        Case 0                          '年度
                            LBasClear.繰越_Clear(DA)
                            DA.年度 = 0
                            If IsNumeric(.Text) = True Then
                                DA.年度 = CInt(kanmanukiL(.Text))
                            Else
                            End If
                            ' MD starts at 1, so a zero or non-numeric year shows the message and
                            ' ends the loop.
                            MD = 1
                            If DA.年度 <> 0 Then
                                .Text = skanma(DA.年度, .MaxLength, 0)
                                DA_年度.年度 = DA.年度
                                MD = LBasInp.繰越_Ginput(DA)
                                Text_DSP(DA)
                                ' L年度_S, whose 年度 OKButton and KetButton use, changes here when a
                                ' carry-over row exists for the entered year, and in step 4 once the
                                ' year is made current.
                                If MD = 0 Then
                                    '現在の年度情報を更新
                                    L年度_S = DA_年度
                                End If
                                ' A missing carry-over row is not treated as an error; the boxes
                                ' show what Text_DSP received.
                                MD = 0
                            Else
                                MsgBox("年度の入力を確認して下さい。", MsgBoxStyle.Exclamation, "メッセージ")
                            End If
                        Case 1
                            ' Reads the entered year's record. On failure the message shows, the
                            ' range is still displayed, and the loop then stops.
                            LBasClear.年度_Clear(DA_年度)
                            DA_年度.年度 = DA.年度
                            MD = LBasInp.年度_Ginput(DA_年度)
                            If MD <> 0 Then
                                MsgBox("対象年度が未設定です。", MsgBoxStyle.Exclamation, "メッセージ")
                            End If
                            年度_Dsp(DA_年度)
                        Case 2
                            ' Writes the year record twice, first with SELECT_NO 2 and then with
                            ' SELECT_NO 1. Each write must return 0 before the next step runs.
                            DA_年度.SELECT_NO = 2
                            MD = LBasUPD.年度_GUPD(DA_年度)
                        Case 3
                            DA_年度.SELECT_NO = 1
                            MD = LBasUPD.年度_GUPD(DA_年度)
                        Case 4
                            ' Makes the entered year current, so later saves and sums use it.
                            L年度_S = DA_年度
                            年度_Dsp(DA_年度)
                        Case Else
                    End Select

                    If MD <> 0 Then Exit For
                Next
            End With
            e.IsInputKey = True
            ' On success, the later focus call leaves TZenKuri focused; on failure, focus stays on
            ' the year box.
            If MD = 0 Then
                OKButton.Focus()
                TZenKuri.Focus()
            Else
                TNendo.Focus()
            End If
        End If
    End Sub

End Class
