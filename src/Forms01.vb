''' <summary>
''' Maintains a master table of Japanese era records (era number, era name, start and end dates, and
''' a Western year) held in a database reached through OleDb. All rows appear in the meidat grid,
''' and one record at a time is edited through four text boxes. The form-level Act_NO records
''' whether the screen is in add mode (0) or update/delete mode (1), and Button_VB turns that value
''' into which of AddButton, UpdButton and DelButton are enabled. A record is chosen by typing its
''' number in Tcode, which Chk_Read checks and Data_Disp looks up, or by clicking a grid row, whose
''' cells are copied back into a record before the same lookup. The Add, Update and Delete buttons
''' validate with Chk_Inp or Chk_Del, then call Data_NEW, Data_UPD or Data_Del, and each of these
''' rebuilds the grid through Grid_Disp on success.
''' </summary>
Public Class Forms01

    '**************************************************
    '*    Forms01    : 和暦マスタ保守
    '**************************************************
    '
    Private Act_NO As Integer = 0          '0:初期 1:変更 2:削除


    ''' <summary>
    ''' Hands the whole form to HelpBas.HELP_Read; what help is shown is decided there.
    ''' </summary>
    Private Sub ManuButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ManuButton.Click
        '**************************************************
        '*    HELP表示
        '**************************************************
        '
        HelpBas.HELP_Read(Me)


    End Sub

    ''' <summary>
    ''' Ret is never changed inside the loop, so the function returns 0 and the Exit For is not
    ''' taken. Only the pass with I = 0 does any work, filling the grid through Grid_Disp, whose own
    ''' result is not kept.
    ''' </summary>
    Private Function File_Open() As Integer
        '**************************************************
        '*    File_Open  : ファイルオープン
        '*      Ret      : 0<=OK 0以外=NG
        '**************************************************
        '
        Dim Ret As Integer = 0
        Dim I As Integer = 0

        For I = 0 To 1
            Select Case I
                Case 0     '和暦マスタ
                    Call Grid_Disp()
            End Select
            If Ret <> 0 Then Exit For
        Next

        File_Open = Ret
        '
    End Function
    ''' <summary>
    ''' Every call first disables all three action buttons and removes them from the tab order, so
    ''' the result depends only on Actno. A value of 0 enables AddButton alone, 1 or 2 enables
    ''' UpdButton and DelButton together, and any other value leaves all three disabled. For
    ''' example, Button_VB(2) gives the same state as Button_VB(1).
    ''' </summary>
    Private Sub Button_VB(ByVal Actno As Integer)
        '**************************************************
        '*    押下ボタン制御
        '*      Actno    :0<=登録  1<=更新 2<=削除
        '**************************************************
        '
        With AddButton
            .Enabled = False
            .TabStop = False
        End With
        With UpdButton
            .Enabled = False
            .TabStop = False
        End With
        With DelButton
            .Enabled = False
            .TabStop = False
        End With
        

        Select Case Actno
            Case 0                    '0<=登録
                With AddButton
                    .Enabled = True
                    .TabStop = True
                End With
            Case 1 To 2               '1<=更新 2<=削除
                With UpdButton
                    .Enabled = True
                    .TabStop = True
                End With
                With DelButton
                    .Enabled = True
                    .TabStop = True
                End With
        End Select
    End Sub

    ''' <summary>
    ''' Looks up the record described by DA through LBasInp.和暦_Ginput and returns its status, where
    ''' 0 means the record was read. On success the fetched values go to the text boxes, and the
    ''' buttons follow the form-level Act_NO rather than the Actno argument, so callers set Act_NO
    ''' first. On failure the screen falls back to add-mode buttons. The not-registered message
    ''' appears only when Actno is non-zero, so a new number typed in Tcode (Actno 0) moves silently
    ''' into add mode, while a failed grid click (Actno 1) reports it.
    ''' </summary>
    Private Function Data_Disp(ByVal DA As LBasType.和暦_F, ByVal Actno As Integer) As Integer
        '**************************************************
        '*     DATA表示
        '*       Actno  :0<=登録  1<=変更 2<=削除
        '*        0<=正常
        '**************************************************
        '
        Dim stRet As Integer = 0
        Dim EB As LBasType.和暦_F = Nothing

        '領域クリア
        LBasClear.和暦_Clear(EB)

        ' EB takes the caller's record here, so the values passed in DA are what 和暦_Ginput
        ' receives, and EB then holds whatever it reads back.
        EB = DA
        '本体読込み
        stRet = LBasInp.和暦_Ginput(EB)
        If stRet = 0 Then
            Call Text_Disp(EB)
            Call Button_VB(Act_NO)

        Else
            If Actno <> 0 Then
                MessageBox.Show("未登録です。", "メッセージ")
            End If
            Call Button_VB(0)
        End If
        '
        Data_Disp = stRet

    End Function
    ''' <summary>
    ''' Blanks the four editable boxes only; TSei keeps its last value until Text_Disp or Text_ACT
    ''' rewrites it.
    ''' </summary>
    Private Sub Text_Clear()
        '**************************************************
        '*     画面項目クリア
        '**************************************************
        '
        With Tcode
            .Text = ""
        End With
        With TWago
            .Text = ""
        End With
        With TStart
            .Text = ""
        End With
        With TEnd
            .Text = ""
        End With

    End Sub
    ''' <summary>
    ''' Clears every field and numbers TabIndex from 1 upward in screen order: Tcode 1, TWago 2,
    ''' TStart 3, TEnd 4 and TSei 5, then AddButton 6 through ManuButton 11. TSei is read-only and
    ''' skipped by Tab; the year it shows is derived from the start date in Chk_Inp and Text_Copy.
    ''' UpdButton and DelButton start disabled, which matches add mode, and AddButton's Enabled
    ''' state is left as it is.
    ''' </summary>
    Private Sub Text_ACT()
        '**************************************************
        '*     ボタンＴａｂｓｔｏｐ更新
        '**************************************************
        '
        Dim ix As Integer = 1
        With Tcode
            .Text = ""
            .TabStop = True
            .TabIndex = ix : ix = ix + 1
        End With
        With TWago
            .Text = ""
            .TabStop = True
            .TabIndex = ix : ix = ix + 1
        End With
        With TStart
            .Text = ""
            .TabStop = True
            .TabIndex = ix : ix = ix + 1
        End With
        With TEnd
            .Text = ""
            .TabStop = True
            .TabIndex = ix : ix = ix + 1
        End With
        With TSei
            .Text = ""
            .TabStop = False
            .ReadOnly = True
            .TabIndex = ix : ix = ix + 1
        End With
        With AddButton
            .TabIndex = ix : ix = ix + 1
            .TabStop = True
        End With
        With UpdButton
            .TabIndex = ix : ix = ix + 1
            .Enabled = False
            .TabStop = False
        End With
        With DelButton
            .TabIndex = ix : ix = ix + 1
            .Enabled = False
            .TabStop = False
        End With
        With ClsButton
            .TabIndex = ix : ix = ix + 1
            .TabStop = False
        End With
        With hpbutton
            .TabStop = False
            .TabIndex = ix : ix = ix + 1
        End With
        With ManuButton
            .TabIndex = ix
            .TabStop = False
            ix = ix + 1
        End With
    End Sub
    ''' <summary>
    ''' Copies a record into the boxes. Numbers are formatted by skanma at each box's MaxLength, the
    ''' era name is trimmed, and dates use the yyyy/MM/dd form.
    ''' </summary>
    Private Sub Text_Disp(ByVal DA As LBasType.和暦_F)
        '**************************************************
        '*    DB-->TextBOX
        '**************************************************
        '
        With Tcode
            .Text = skanma(DA.年号NO, .MaxLength, 0)
        End With
        With TWago
            .Text = Trim(DA.和暦名)
        End With
        With TStart
            ' Dates with a year of 1800 or less, such as the year-1 empty value, are not shown.
            ' The box is then left empty.
            If Val(Format(DA.開始西暦, "yyyy")) > 1800 Then
                .Text = Format(DA.開始西暦, "yyyy/MM/dd")
            Else
                .Text = ""
            End If
        End With
        With TEnd
            If Val(Format(DA.終了西暦, "yyyy")) > 1800 Then
                .Text = Format(DA.終了西暦, "yyyy/MM/dd")
            Else
                .Text = ""
            End If
        End With

        With TSei
            .Text = skanma(DA.西暦, .MaxLength, 0)
        End With
    End Sub
    ''' <summary>
    ''' Rebuilds DA from the screen after clearing it, so any field not set below keeps the value
    ''' 和暦_Clear gives it. Non-numeric Tcode or TSei text leaves that field as cleared, and an
    ''' unparsable date becomes the year-1 value in endDate. When the start date parses, the year
    ''' taken from TSei is overwritten by 開始西暦_Ret of that date, so the stored year follows the
    ''' start date.
    ''' </summary>
    Private Sub Text_Copy(ByRef DA As LBasType.和暦_F)
        '**************************************************
        '*    TextBOX-->DATA
        '**************************************************
        '
        Dim endDate As Date

        ' A time-only string converts to a Date on day 1 of year 1. The year tests in Text_Disp
        ' and Chk_Inp treat that value as no date, because its year is below 1800.
        endDate = CDate("00:00:00")

        LBasClear.和暦_Clear(DA)

        With Tcode
            If IsNumeric(.Text) Then
                DA.年号NO = kanmanukiI(.Text)
            End If
        End With
        With TWago
            DA.和暦名 = Trim(.Text)
        End With

        With TSei
            If IsNumeric(.Text) Then
                DA.西暦 = kanmanukiI(.Text)
            End If
        End With
        'TStart
        With TStart
            DA.開始西暦 = endDate
            If IsDate(.Text) = True Then
                DA.開始西暦 = .Text
                DA.西暦 = 開始西暦_Ret(DA.開始西暦)
            End If
        End With
        'TEnd
        With TEnd
            DA.終了西暦 = endDate
            If IsDate(.Text) = True Then
                DA.終了西暦 = .Text
            End If
        End With
        ' Formatting Now to whole seconds and parsing it back drops the fractional part, so the
        ' stored update time has one-second precision.
        DA.最終更新日付 = CDate(Format(Now, "yyyy/MM/dd HH:mm:ss"))

    End Sub

    ''' <summary>
    ''' Adds DA only when no stored record is found for it. The lookup runs on the copy EB before
    ''' Text_Copy refreshes DA from the boxes, so EB holds the existing record and DA holds the new
    ''' input. If a record exists, the function shows a message and returns 1; the message is a
    ''' special one when the stored start date equals the new end date, and the already-registered
    ''' one otherwise. After 和暦_GINS returns 0, the grid is reloaded and success is reported.
    ''' </summary>
    Private Function Data_NEW(ByVal DA As LBasType.和暦_F) As Integer
        '**************************************************
        '*    DATA追加
        '**************************************************
        '
        Dim stRet As Integer = 0
        Dim Msg As String = ""

        Dim EB As LBasType.和暦_F = Nothing

        '領域クリア
        LBasClear.和暦_Clear(EB)

        EB = DA
        '本体読込み
        stRet = LBasInp.和暦_Ginput(EB)

        '本体複写
        Call Text_Copy(DA)

        If stRet = 0 Then
            ' Compares the stored start date with the end date just copied from TEnd. For example,
            ' a stored start of 2019/05/01 and a typed end of 2019/05/01 gives the same-end-date
            ' message instead of the generic one.
            If EB.開始西暦 = DA.終了西暦 Then
                Msg = "終了日が同じです。" & vbLf & "先に以前の終了日を変更して下さい。"
            End If
            If Len(Trim(Msg)) > 0 Then
                MessageBox.Show(Msg, "メッセージ")
            Else
                MessageBox.Show("登録済みです。", "メッセージ")
            End If
            ' Forces a failure status so that the insert, the grid reload and the success message
            ' below are all skipped.
            stRet = 1
        Else
            '本体追加
            stRet = LBasIns.和暦_GINS(DA)
        End If
        If stRet = 0 Then
            '表示
            Call Grid_Disp()
        End If

        If stRet = 0 Then
            MessageBox.Show("追加しました。", "メッセージ")
        End If
        Data_NEW = stRet
    End Function
    ''' <summary>
    ''' Updates only an existing record: the lookup on EB must return 0, after which Text_Copy
    ''' rebuilds DA from the boxes and 和暦_GUPD writes it. A missing record shows the not-registered
    ''' message and returns the lookup's status. The grid is reloaded and success reported only when
    ''' the update returns 0.
    ''' </summary>
    Private Function Data_UPD(ByVal DA As LBasType.和暦_F) As Integer
        '**************************************************
        '*    DATA変更
        '**************************************************
        '
        Dim stRet As Integer = 0
        Dim Msg As String = ""

        Dim EB As LBasType.和暦_F = Nothing

        '領域クリア
        LBasClear.和暦_Clear(EB)

        EB = DA
        '本体読込み
        stRet = LBasInp.和暦_Ginput(EB)

        '本体複写
        Call Text_Copy(DA)

        If stRet = 0 Then
            '本体変更
            stRet = LBasUPD.和暦_GUPD(DA)

        Else
            MessageBox.Show("未登録です。", "メッセージ")
        End If
        If stRet = 0 Then
            '表示
            Call Grid_Disp()
        End If

        If stRet = 0 Then
            MessageBox.Show("変更しました。", "メッセージ")
        End If
        Data_UPD = stRet
    End Function
    ''' <summary>
    ''' Deletes through LBaseDel.和暦_GDEL without reading the record first, so DA carries only what
    ''' Chk_Del filled in (the era number from Tcode, on top of a cleared record). On status 0 the
    ''' grid is reloaded and success is reported; any other status returns with no message here.
    ''' </summary>
    Private Function Data_Del(ByVal DA As LBasType.和暦_F) As Integer
        '**************************************************
        '*    DATA削除
        '**************************************************
        '
        Dim stRet As Integer = 0
        Dim Msg As String = ""

        Dim EB As LBasType.和暦_F = Nothing

        '領域クリア
        LBasClear.和暦_Clear(EB)

        EB = DA
        '本体削除
        stRet = LBaseDel.和暦_GDEL(EB)
        If stRet = 0 Then
            '表示
            Call Grid_Disp()

            MessageBox.Show("削除しました。", "メッセージ")
        End If
        Data_Del = stRet
    End Function
    ''' <summary>
    ''' Runs a single-pass check on Tcode alone. Empty text passes with 年号NO left at 0. Non-numeric
    ''' text shows a message, focuses Tcode and returns 1. Numeric text is converted by kanmanukiI
    ''' into DA, which is ByRef, so the caller receives it.
    ''' </summary>
    Private Function Chk_Del(ByRef DA As LBasType.和暦_F) As Integer
        '**************************************************
        '*    ChK_DEL  :項目の入力チェック 削除
        '*      0 <= 正常
        '**************************************************
        '
        Dim E_Code As Integer = 0
        Dim EndSw As Integer = 0
        '
        For EndSw = 0 To 0
            Select Case EndSw
                Case 0                 '年号NO
                    DA.年号NO = 0
                    With Tcode
                        If Len(Trim(.Text)) > 0 Then
                            If IsNumeric(.Text) Then
                                DA.年号NO = kanmanukiI(.Text)
                            Else
                                E_Code = 1
                            End If
                        End If
                        If E_Code <> 0 Then
                            MessageBox.Show("年号NOを確認して下さい。", "メッセージ")
                            E_Code = 1
                            .Focus()
                        End If
                    End With
            End Select
            If E_Code <> 0 Then
                Exit For
            End If
        Next EndSw
        '
        Chk_Del = E_Code

    End Function
    ''' <summary>
    ''' Checks the era number, start date and end date in that order, and stops at the first failure
    ''' with a message and focus on that box; pass 3 of the loop matches no case. Each field is
    ''' reset before parsing, so a missing or unparsable date keeps the year-1 value in ist and
    ''' fails the below-1800 test. A valid start date also sets DA.西暦 to its year; for example,
    ''' 2019/05/01 gives 2019. The end date must also not pass the 2079 limit.
    ''' </summary>
    Private Function Chk_Inp(ByRef DA As LBasType.和暦_F) As Integer
        '**************************************************
        '*    ChK_INP  :項目の入力チェック
        '*      0 <= 正常
        '**************************************************
        '
        Dim E_Code As Integer = 0
        Dim EndSw As Integer = 0
        Dim ist As Date

        ist = CDate("00:00:00")
        '
        For EndSw = 0 To 3
            Select Case EndSw
                Case 0                 '年号NO
                    DA.年号NO = 0
                    With Tcode
                        If Len(Trim(.Text)) > 0 Then
                            If IsNumeric(.Text) Then
                                DA.年号NO = kanmanukiI(.Text)
                            Else
                                E_Code = 1
                            End If
                        End If
                        If E_Code <> 0 Then
                            MessageBox.Show("年号NOを確認して下さい。", "メッセージ")
                            E_Code = 1
                            .Focus()
                        End If
                    End With

                Case 1                 '開始西暦
                    DA.開始西暦 = ist
                    With TStart
                        If Len(Trim(.Text)) > 0 Then
                            If IsDate(.Text) Then
                                DA.開始西暦 = .Text
                            End If
                        End If
                        ' Only the year is compared, so any start date from year 1800 onward
                        ' passes; the start date has no upper bound.
                        If Val(Format(DA.開始西暦, "yyyy")) < 1800 Then
                            MessageBox.Show("開始西暦を確認して下さい。", "メッセージ")
                            E_Code = 1
                            .Focus()
                        Else
                            DA.西暦 = Val(Format(DA.開始西暦, "yyyy"))
                        End If

                    End With
                Case 2                 '終理西暦
                    DA.終了西暦 = ist
                    With TEnd
                        If Len(Trim(.Text)) > 0 Then
                            If IsDate(.Text) Then
                                DA.終了西暦 = .Text
                            End If
                        End If
                        If Val(Format(DA.終了西暦, "yyyy")) < 1800 Then
                            MessageBox.Show("終了西暦を確認して下さい。", "メッセージ")
                            E_Code = 1
                            .Focus()
                        ElseIf Val(Format(DA.終了西暦, "yyyy")) > 2079 Then
                            MessageBox.Show("終了西暦を確認して下さい。" & vbLf & "最大日付は、2079年06月06日です。", "メッセージ")
                            E_Code = 1
                            .Focus()
                        End If
                    End With
            End Select
            If E_Code <> 0 Then
                Exit For
            End If
        Next EndSw
        '
        Chk_Inp = E_Code
    End Function

    ''' <summary>
    ''' Performs the same check as Chk_Del: empty Tcode passes with 年号NO at 0, numeric text fills DA
    ''' through kanmanukiI, and other text returns 1 after a message and focus. Tcode_PreviewKeyDown
    ''' calls it after rewriting Tcode through skanma.
    ''' </summary>
    Private Function Chk_Read(ByRef DA As LBasType.和暦_F) As Integer
        '**************************************************
        '*    ChK_Read  :項目の入力チェック 読込
        '*      0 <= 正常
        '**************************************************
        '
        Dim E_Code As Integer = 0
        Dim EndSw As Integer = 0
        '
        For EndSw = 0 To 0
            Select Case EndSw
                Case 0                 '年号NO
                    DA.年号NO = 0
                    With Tcode
                        If Len(Trim(.Text)) > 0 Then
                            If IsNumeric(.Text) Then
                                DA.年号NO = kanmanukiI(.Text)
                            Else
                                E_Code = 1
                            End If
                        End If
                        If E_Code <> 0 Then
                            MessageBox.Show("年号NOを確認して下さい。", "メッセージ")
                            E_Code = 1
                            .Focus()
                        End If
                    End With
            End Select
            If E_Code <> 0 Then
                Exit For
            End If
        Next EndSw
        '
        Chk_Read = E_Code

    End Function

    ''' <summary>
    ''' Reloads the whole grid. Grid_Set rebuilds the columns, then every row of 和暦マスタ is read in
    ''' 年号NO order, converted into DA by LBasCopy.和暦_Copy and appended by Grid_ADD. The result is 0
    ''' when at least one row was read, 1 when the query returned no rows, and -1 when an exception
    ''' occurred. Errors whose message contains the Japanese not-found text or "Could not find file"
    ''' are not shown and leave an empty grid; other errors are displayed.
    ''' </summary>
    Private Function Grid_Disp() As Integer

        '**************************************************
        '*    一覧表示
        '**************************************************
        '
        Dim DA As LBasType.和暦_F = Nothing
        Dim DB As FormSrv.MDBDB_F = Nothing
        '
        Dim Ret As Integer = 0
        Dim EndSw As Integer = 0

        Dim MCmd As System.Data.OleDb.OleDbCommand
        Dim MC As System.Data.OleDb.OleDbConnection
        Dim md01_reader As System.Data.OleDb.OleDbDataReader
        Dim Strsql As String = ""

        EndSw = 0

        ' DB is filled here before its MDB_DBConection is used to open the connection below.
        Call FormSrv.Access_JetSET(DB)
        EndSw = 1

        '項目設定
        Call Grid_Set()
        '領域クリア
        LBasClear.和暦_Clear(DA)
        '先頭キー設定
        DA.O_YMD = "#"
        '
        Strsql = "SELECT * FROM 和暦マスタ"
        Strsql = Strsql & " ORDER BY 年号NO"

        Try
            MC = New System.Data.OleDb.OleDbConnection(DB.MDB_DBConection)
            MCmd = New System.Data.OleDb.OleDbCommand(Strsql, MC)
            ' A CommandTimeout of 0 makes the command wait without any time limit.
            MCmd.CommandTimeout = 0                   'TimeOut値 SET

            MC.Open()
            md01_reader = MCmd.ExecuteReader()
            '===== READ
            EndSw = 1
            Do Until md01_reader.Read = False
                EndSw = 0
                ' DA is reused for every row, so each field that 和暦_Copy does not overwrite
                ' carries over from the previous row. Grid_ADD receives it by value.
                Call LBasCopy.和暦_Copy(DA, md01_reader)

                Call Grid_ADD(DA)

            Loop
            'Close
            md01_reader.Close()
            MC.Close()
            With MCmd
                .Connection = Nothing   '接続とTRAN
                .Transaction = Nothing  'の開放
            End With
            DA.ER_String = ""
        Catch ex As Exception
            EndSw = -1
            DA.ER_String = ex.Message
            If InStr(DA.ER_String, "見つかりません") <> 0 Or _
               InStr(DA.ER_String, "Could not find file") <> 0 Then
            Else
                MessageBox.Show(DA.ER_String, "メッセージ")
            End If
            ' The exception can occur before the reader or even the connection exists, so each one
            ' is closed only when it is not Nothing.
            If md01_reader IsNot Nothing Then md01_reader.Close()
            If MC IsNot Nothing Then MC.Close()
        End Try

        Grid_Disp = EndSw
        '
    End Function

    ''' <summary>
    ''' Clears the grid's columns only. Grid_Set calls it first, so repeated reloads do not add a
    ''' second set of five columns.
    ''' </summary>
    Private Sub Grid_Clear()
        '**************************************************
        '*    一覧行クリア
        '**************************************************
        '
        With meidat
            .Columns.Clear()
        End With

    End Sub
    ''' <summary>
    ''' Builds a two-column demonstration grid with fixed sample text and replaces the columns
    ''' Grid_Set made. The first row is filled in column 0 while only one column exists; then the
    ''' second column is added, and the second row gets text in column 1.
    ''' </summary>
    Private Sub Grid_Samp()
        '**************************************************
        '*    一覧項目
        '**************************************************
        '
        Grid_Clear()
        '列の追加
        meidat.AllowUserToAddRows = False
        meidat.Columns.Add("clmName1", "1カラム")
        '行の追加
        meidat.Rows.Add()
        'データの入力
        Dim clmIndex As Integer = meidat.RowCount - 1
        meidat.Rows(clmIndex).Cells(0).Value = "1行1カラム"
        '列の追加
        meidat.Columns.Add("clmName2", "2カラム")

        '行の追加
        meidat.Rows.Add()
        'データの入力
        clmIndex = meidat.RowCount - 1
        meidat.Rows(clmIndex).Cells(1).Value = "2行2カラム"

    End Sub
    ''' <summary>
    ''' Overwrites the cells of row sRow with a record, in the same column order and formats as
    ''' Grid_ADD. sRow must be an existing row index of meidat.
    ''' </summary>
    Private Sub Grid_Writ(ByVal DA As LBasType.和暦_F, ByVal sRow As Integer)
        '**************************************************
        '*    一覧行とび出し
        '**************************************************
        '
        Dim clmIndex As Integer

        With meidat
            clmIndex = sRow
            .Rows(clmIndex).Cells(0).Value = skanma(DA.年号NO, 2, 0)
            .Rows(clmIndex).Cells(1).Value = Trim(DA.和暦名)
            .Rows(clmIndex).Cells(2).Value = Format(DA.開始西暦, "yyyy/MM/dd")
            .Rows(clmIndex).Cells(3).Value = Format(DA.終了西暦, "yyyy/MM/dd")
            .Rows(clmIndex).Cells(4).Value = skanma(DA.西暦, 4, 0)

        End With
    End Sub
    ''' <summary>
    ''' Appends one row whose five values follow the column order that Grid_Set creates: era number,
    ''' era name, start date, end date and year. Dates are always formatted, so a year-1 date
    ''' appears as 0001/01/01 here, while Text_Disp shows it as empty.
    ''' </summary>
    Private Sub Grid_ADD(ByVal DA As LBasType.和暦_F)
        '**************************************************
        '*    一覧行追加
        '**************************************************
        '
        With meidat
            'データの入力
            .Rows.Add(skanma(DA.年号NO, 2, 0), Trim(DA.和暦名), Format(DA.開始西暦, "yyyy/MM/dd"),
                       Format(DA.終了西暦, "yyyy/MM/dd"), skanma(DA.西暦, 4, 0))
        End With

    End Sub
    ''' <summary>
    ''' Sets the grid's appearance and adds five text columns built in an array of MaxLen + 1
    ''' elements, since Cell(4) has indices 0 to 4. The order in which they are added fixes the cell
    ''' indices used by Grid_ADD, Grid_Writ and meidat_Click, so a new column must be placed the
    ''' same way in all four. Any exception is shown in a message box, and the grid keeps the
    ''' columns added before it.
    ''' </summary>
    Private Sub Grid_Set()
        '**************************************************
        '*    一覧表示項目
        '**************************************************
        '
        Dim Nx As Integer
        Dim MaxLen As Integer
        Dim IBuff As Integer

        MaxLen = 4                   'Ubound(DA,1)
        '初期クリア
        Grid_Clear()

        Try
            With meidat
                .Font = New System.Drawing.Font("ＭＳ ゴシック", 10)
                .SelectionMode = DataGridViewSelectionMode.FullRowSelect 'カラムをクリックすると全列を選択
                '行追加禁止
                .AllowUserToAddRows = False
                ' Columns are defined by hand below, and rows are added directly by Grid_ADD
                ' rather than through data binding.
                .AutoGenerateColumns = False
                .AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.None
                .ColumnHeadersHeightSizeMode = DataGridViewColumnHeadersHeightSizeMode.EnableResizing
                .RowHeadersVisible = False

                'フィールドサイズ定義
                Dim Cell(MaxLen) As DataGridViewTextBoxColumn
                '項目定義
                Nx = 0
                With Cell(Nx)
                    Cell(Nx) = New DataGridViewTextBoxColumn
                    Cell(Nx).DataPropertyName = "年号NO"
                    Cell(Nx).HeaderText = "年号NO"
                    Cell(Nx).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                    Cell(Nx).Width = 22
                End With
                Nx = Nx + 1
                With Cell(Nx)
                    Cell(Nx) = New DataGridViewTextBoxColumn
                    Cell(Nx).DataPropertyName = "和暦名"
                    Cell(Nx).HeaderText = "和暦名"
                    Cell(Nx).Width = 88
                End With
                Nx = Nx + 1
                With Cell(Nx)
                    Cell(Nx) = New DataGridViewTextBoxColumn
                    Cell(Nx).DataPropertyName = "開始西暦"
                    Cell(Nx).HeaderText = "開始西暦"
                    Cell(Nx).Width = 110
                End With
                Nx = Nx + 1
                With Cell(Nx)
                    Cell(Nx) = New DataGridViewTextBoxColumn
                    Cell(Nx).DataPropertyName = "終了西暦"
                    Cell(Nx).HeaderText = "終了西暦"
                    Cell(Nx).Width = 110
                End With
                Nx = Nx + 1
                With Cell(Nx)
                    Cell(Nx) = New DataGridViewTextBoxColumn
                    Cell(Nx).DataPropertyName = "西暦"
                    Cell(Nx).HeaderText = "西暦"
                    Cell(Nx).Width = 44
                End With
                '
                For IBuff = 0 To MaxLen
                    meidat.Columns.Add(Cell(IBuff))
                Next
            End With
        Catch ex As Exception
            MessageBox.Show(ex.ToString, "Grid_sETで例外発生")
        End Try
    End Sub

    ''' <summary>
    ''' Restores the normal cursor once the form is first displayed; Forms01_Load set the wait
    ''' cursor before loading the grid.
    ''' </summary>
    Private Sub Forms01_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Shown
        '**************************************************
        '*    Form表示終了
        '**************************************************
        '
        Me.Cursor = Cursors.Default

    End Sub

    ''' <summary>
    ''' Startup runs in this order: Form_Set prepares the form, the mode is set to add, the grid is
    ''' filled through File_Open while the wait cursor shows, and Text_ACT then clears the fields
    ''' and sets the tab order.
    ''' </summary>
    Private Sub Forms01_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        '**************************************************
        '*    初期処理
        '**************************************************
        '
        Dim EndSw = 0
        Dim ErrSw As Integer = 0

        Call Form_Set(Me, 2)

        Act_NO = 0                      '0:初期 1:変更 2:削除

        Me.Cursor = Cursors.WaitCursor  'カーソルを砂時計にする

        '一覧クリア
        meidat.Rows.Clear()

        '
        EndSw = File_Open()

        '
        Call Text_ACT()
    End Sub

    ''' <summary>
    ''' Closes the form without saving, so edits not yet sent with Add or Update are lost.
    ''' </summary>
    Private Sub EndButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles EndButton.Click
        '**************************************************
        '*    DISPOSE
        '**************************************************
        '
        Me.Close()
    End Sub

    ''' <summary>
    ''' Selecting the whole text on entry lets a new value replace the old one as soon as typing
    ''' starts.
    ''' </summary>
    Private Sub Tcode_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles Tcode.Enter
        '**************************************************
        '*    ENTER CODE
        '**************************************************
        '
        With Tcode
            .SelectionStart = 0
            .SelectAll()
        End With

    End Sub

    ''' <summary>
    ''' Enter or Tab on Tcode decides the mode. Act_NO is reset to 0, and numeric text is normalised
    ''' through kanmanukiI and skanma, checked by Chk_Read into EB and looked up by Data_Disp; a
    ''' found record is shown and Act_NO becomes 1. Because Data_Disp receives Actno 0, an unknown
    ''' number shows no message. Empty or non-numeric text also stays in add mode. The Up key keeps
    ''' focus in Tcode.
    ''' </summary>
    Private Sub Tcode_PreviewKeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.PreviewKeyDownEventArgs) Handles Tcode.PreviewKeyDown
        Dim EB As LBasType.和暦_F = Nothing
        Dim ITEM1 As Single = 0
        Dim Stat As Integer = 0

        If e.KeyData = Keys.Enter Or e.KeyData = Keys.Tab Then
            Act_NO = 0
            With Tcode
                If Len(Trim(.Text)) > 0 Then
                    If IsNumeric(.Text) Then
                        ITEM1 = kanmanukiI(.Text)
                        .Text = skanma(ITEM1, .MaxLength, 0)
                        If Chk_Read(EB) = 0 Then
                            Stat = Data_Disp(EB, Act_NO)
                            If Stat = 0 Then Act_NO = 1
                        End If
                    End If

                Else
                End If
            End With
            ' Marking the key as an input key stops the default Tab or Enter handling, so the
            ' explicit focus move to TWago below decides where the cursor goes.
            e.IsInputKey = True                 'trueならEnterキーを入力として処理する
            ' Called again here because Data_Disp applied Act_NO while it was still 0. After a
            ' successful lookup, this call switches the buttons to update and delete.
            Call Button_VB(Act_NO)
            TWago.Focus()
        End If
        If e.KeyData = Keys.Up Then
            Tcode.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Same select-all on entry as Tcode_Enter.
    ''' </summary>
    Private Sub TWago_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TWago.Enter
        '**************************************************
        '*    ENTER 和暦
        '**************************************************
        '
        With TWago
            .SelectionStart = 0
            .SelectAll()
        End With
    End Sub

    ''' <summary>
    ''' On Enter or Tab, the trimmed name is passed through Moji_Wari with the box's MaxLength and
    ''' written back. Focus moves on to TStart only when a name remains; an empty name keeps focus
    ''' in TWago. The Up key returns to Tcode.
    ''' </summary>
    Private Sub TWago_PreviewKeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.PreviewKeyDownEventArgs) Handles TWago.PreviewKeyDown
        '**************************************************
        '*    和暦名
        '**************************************************
        '
        Dim ITEM1 As Single = 0        'タグ

        If e.KeyData = Keys.Enter Or e.KeyData = Keys.Tab Then
            With TWago
                ITEM1 = 0
                If Len(Trim(.Text)) > 0 Then
                    .Text = Moji_Wari(Trim(.Text), 1, .MaxLength, ITEM1)
                End If
                e.IsInputKey = True                 'trueならEnterキーを入力として処理する
                If Len(Trim(.Text)) > 0 Then
                    TStart.Focus()
                Else
                    .Focus()
                End If
            End With
        End If
        If e.KeyData = Keys.Up Then
            Tcode.Focus()
        End If

    End Sub

    ''' <summary>
    ''' Same select-all on entry as Tcode_Enter.
    ''' </summary>
    Private Sub TStart_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TStart.Enter
        '**************************************************
        '*    ENTER 開始西暦
        '**************************************************
        '
        With TStart
            .SelectionStart = 0
            .SelectAll()
        End With
    End Sub

    ''' <summary>
    ''' On Enter or Tab, non-empty text is rewritten by strDate. Focus then moves to TEnd, or stays
    ''' here when the box is empty. The Up key returns to TWago.
    ''' </summary>
    Private Sub TStart_PreviewKeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.PreviewKeyDownEventArgs) Handles TStart.PreviewKeyDown
        '**************************************************
        '*    開始西暦
        '**************************************************
        '
        If e.KeyData = Keys.Enter Or e.KeyData = Keys.Tab Then
            With TStart
                If Len(Trim(.Text)) > 0 Then
                    .Text = strDate(.Text)
                End If
                e.IsInputKey = True                 'trueならEnterキーを入力として処理する
                If Len(Trim(.Text)) > 0 Then
                    TEnd.Focus()
                Else
                    .Focus()
                End If
            End With
        End If
        If e.KeyData = Keys.Up Then
            TWago.Focus()
        End If

    End Sub

    ''' <summary>
    ''' Same select-all on entry as Tcode_Enter.
    ''' </summary>
    Private Sub TEnd_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TEnd.Enter
        '**************************************************
        '*    ENTER 終了西暦
        '**************************************************
        '
        With TEnd
            .SelectionStart = 0
            .SelectAll()
        End With
    End Sub

    ''' <summary>
    ''' As with TStart, Enter or Tab rewrites the text through strDate, and an empty box keeps
    ''' focus. A parsable date whose year is above 2079 raises a warning. Focus then goes to
    ''' AddButton in add mode (Act_NO 0) and to UpdButton for any other mode. The Up key returns to
    ''' TStart.
    ''' </summary>
    Private Sub TEnd_PreviewKeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.PreviewKeyDownEventArgs) Handles TEnd.PreviewKeyDown
        '**************************************************
        '*    終了西暦
        '**************************************************
        '
        If e.KeyData = Keys.Enter Or e.KeyData = Keys.Tab Then
            With TEnd
                If Len(Trim(.Text)) > 0 Then
                    .Text = strDate(.Text)
                End If
                If Len(Trim(.Text)) > 0 Then
                    If IsDate(.Text) Then
                        If Val(Format(.Text, "yyyy")) > 2079 Then
                            MsgBox("対象終了日を確認して下さい。" & vbLf & "最大日付は、2079年です。", vbExclamation, "メッセージ")      '警告メッセージ
                            .Focus()
                        End If
                    End If
                    e.IsInputKey = True                 'trueならEnterキーを入力として処理する
                    Select Case Act_NO
                        Case 0                  '0<=登録
                            AddButton.Focus()
                        Case Else               '1<=更新 2<=削除
                            UpdButton.Focus()
                    End Select
                Else
                    .Focus()
                End If
            End With
        End If
        If e.KeyData = Keys.Up Then
            TStart.Focus()
        End If

    End Sub

    ''' <summary>
    ''' Resets the screen for the next entry: the four editable boxes are cleared, the mode returns
    ''' to add, and only AddButton is enabled. Focus goes to TStart, and On Error Resume Next keeps
    ''' a failed focus call from raising.
    ''' </summary>
    Private Sub ClsButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ClsButton.Click
        '**************************************************
        '*    次レコードへ
        '**************************************************
        '
        Call Text_Clear()
        Act_NO = 0
        Call Button_VB(0)

        On Error Resume Next
        TStart.Focus()
    End Sub

    ''' <summary>
    ''' Adds a record: Chk_Inp validates the boxes into DA, and Data_NEW inserts it. A failure just
    ''' ends the handler, and validation and duplicate failures have already shown a message. On
    ''' success, focus returns to Tcode, while the boxes and buttons keep their current state.
    ''' </summary>
    Private Sub AddButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AddButton.Click
        '**************************************************
        '*    処理区分追加
        '**************************************************
        '
        Dim DA As LBasType.和暦_F = Nothing
        Dim Stat As Integer = 0
        '領域クリア
        LBasClear.和暦_Clear(DA)

        '入力チェック
        Stat = Chk_Inp(DA)
        If Stat <> 0 Then Exit Sub

        Stat = Data_NEW(DA)
        If Stat <> 0 Then
        Else
            'カーソル位置
            On Error Resume Next
            Tcode.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Validates with Chk_Inp and writes through Data_UPD. After a successful update the buttons
    ''' return to add mode and focus moves to Tcode; a failure leaves buttons and focus as they are.
    ''' </summary>
    Private Sub UpdButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles UpdButton.Click
        '**************************************************
        '*    処理区分変更
        '**************************************************
        '
        Dim DA As LBasType.和暦_F = Nothing
        Dim Stat As Integer = 0

        '領域クリア
        LBasClear.和暦_Clear(DA)

        '入力チェック
        Stat = Chk_Inp(DA)
        If Stat <> 0 Then Exit Sub

        Stat = Data_UPD(DA)
        If Stat <> 0 Then
        Else
            Call Button_VB(0)
            'カーソル位置
            On Error Resume Next
            Tcode.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Validates only the era number with Chk_Del, then asks for confirmation with No as the
    ''' default button, so pressing Enter at the prompt cancels. Only a Yes answer calls Data_Del,
    ''' and success resets the buttons to add mode and focuses Tcode.
    ''' </summary>
    Private Sub DelButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DelButton.Click
        '**************************************************
        '*    処理区分削除
        '**************************************************
        '
        Dim DA As LBasType.和暦_F = Nothing
        Dim Stat As Integer = 0

        '領域クリア
        LBasClear.和暦_Clear(DA)

        '入力チェック
        Stat = Chk_Del(DA)
        If Stat <> 0 Then Exit Sub

        '確認
        If MsgBox("削除しますか。", MsgBoxStyle.YesNo + MsgBoxStyle.Question + MsgBoxStyle.DefaultButton2, "確認") = MsgBoxResult.Yes Then

            Stat = Data_Del(DA)
            If Stat <> 0 Then
            Else
                Call Button_VB(0)
                'カーソル位置
                On Error Resume Next
                Tcode.Focus()
            End If
        Else

        End If
    End Sub

    ''' <summary>
    ''' Loads the clicked grid row into the edit boxes. With at least one row selected, the current
    ''' row's five cells are converted back into DA, each only when it is non-empty and of the right
    ''' type. Data_Disp is then called with Act_NO set to 1, so a found record enables UpdButton and
    ''' DelButton. A failed lookup shows the not-registered message and returns to add mode. With
    ''' nothing selected, add mode is set and a message asks for a selection.
    ''' </summary>
    Private Sub meidat_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles meidat.Click
        '**************************************************
        '*    明細クリック
        '**************************************************
        '
        Dim DA As LBasType.和暦_F = Nothing
        Dim Stat As Integer = 0
        Dim IX As Integer = 0
        Dim SelCnt As Integer = 0

        Stat = 0
        IX = 0
        SelCnt = meidat.Rows.GetRowCount(DataGridViewElementStates.Selected)
        With meidat
            If SelCnt > 0 Then
                '
                If IsNumeric(.CurrentRow.Cells(0).Value) Then
                    DA.年号NO = kanmanukiL(.CurrentRow.Cells(0).Value)
                End If
                If Len(Trim(.CurrentRow.Cells(1).Value)) > 0 Then
                    DA.和暦名 = Trim(Me.meidat.CurrentRow.Cells(1).Value.ToString)
                End If
                If Len(Trim(.CurrentRow.Cells(2).Value)) > 0 Then
                    If IsDate(.CurrentRow.Cells(2).Value) Then
                        DA.開始西暦 = CDate(Me.meidat.CurrentRow.Cells(2).Value.ToString)
                        ' Reformatting to yyyy/MM/dd and converting back keeps only the date part;
                        ' for example, 2019/05/01 stays 2019/05/01 at midnight.
                        DA.開始西暦 = Format(DA.開始西暦, "yyyy/MM/dd")
                    End If
                End If
                If Len(Trim(.CurrentRow.Cells(3).Value)) > 0 Then
                    If IsDate(.CurrentRow.Cells(3).Value) Then
                        DA.終了西暦 = CDate(Me.meidat.CurrentRow.Cells(3).Value.ToString)
                        DA.終了西暦 = Format(DA.終了西暦, "yyyy/MM/dd")
                    End If
                End If
                If Len(Trim(.CurrentRow.Cells(4).Value)) > 0 Then
                    If IsNumeric(.CurrentRow.Cells(4).Value) Then
                        DA.西暦 = kanmanukiI(Me.meidat.CurrentRow.Cells(4).Value.ToString)
                    End If
                End If
                '
                Act_NO = 1
                Stat = Data_Disp(DA, Act_NO)
                If Stat <> 0 Then
                    Act_NO = 0
                    Call Button_VB(Act_NO)
                End If

            Else
                Act_NO = 0                      '0:初期 1:変更 2:削除
                MessageBox.Show("情報を選択して下さい。", "メッセージ")

            End If
        End With

    End Sub

End Class
