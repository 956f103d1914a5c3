' Maintains records of the 費目マスタ table for the year held in L年度_S and the OGATA_INOUT side, each
' record keyed by 款 and 項. On show, File_Open loads the year, opens the data files and fills the
' grid meidat. Clicking a grid row either loads that record into the floating PanelFrame for
' editing or, when Del_Chk has set ACT_NO to 2, deletes it after confirmation. Inside the panel,
' Enter or Tab walks Tcode, TName, Tcode2 and TName2; these lookups fill the Kan_List and Kou_List
' pickers and propose next codes. OKButton validates the fields and hands them to Data_Act to
' insert, update or delete. ACT_NO is the mode shared by most handlers, and it is reset to 0 after
' each completed write or delete.
Option Compare Text
Public Class Formm01

    ''' <summary>
    ''' Created in Text_Act and carries the F1 hint shown on TName2.
    ''' </summary>
    Private ToolTip1 As ToolTip

    ''' <summary>
    ''' Filled by File_Open through LBasInp.年度_Ginput. Its 年度 is copied into every record key and
    ''' query this form builds, and 年度_Dsp shows its dates.
    ''' </summary>
    Dim L年度_S As LBasType.年度_F                  '年度情報

    ''' <summary>
    ''' Set to 0 in Load and to 1 at the end of the first Shown event, so File_Open and the first
    ''' code proposal run only once even if Shown is raised again.
    ''' </summary>
    Dim Active_chk As Integer = 0
    ''' <summary>
    ''' Current mode: 0 registers, 1 modifies and 2 deletes, matching the captions BTN_TXT shows.
    ''' Del_Chk sets 2, a found grid row sets 1, and successful writes, deletes and Lice_Chk reset
    ''' it to 0. 項費目_Input and 款費目_Input also read it to decide whether to clear fields and whether
    ''' a found record counts as an error.
    ''' </summary>
    Dim ACT_NO As Integer = 0
    ''' <summary>
    ''' Set to 1 by the key handlers when they process Enter or Tab, and back to 0 when a field is
    ''' entered.
    ''' </summary>
    Dim EnKey_Chk As Integer = 0
    ''' <summary>
    ''' Eleven slots (0 to 10), all cleared in Load. Slot 0 gates Kan_List_Click and slot 1 gates
    ''' Kou_List_Click; each is set on Enter or MouseDown and cleared on LostFocus or after the
    ''' click is handled.
    ''' </summary>
    Dim Setting(10) As Integer
    ''' <summary>
    ''' Mouse position inside PanelFrame where a left-button drag began; the move handlers shift the
    ''' panel by the distance from this point.
    ''' </summary>
    Dim startX As Integer = 0
    Dim StartY As Integer = 0

    ''' <summary>
    ''' Sno 0 or 1 chooses which of the two code pickers is visible and on top, and hides the other.
    ''' Sno 2 and 3 pop up the sample-name panels beside the field they fill and leave the pickers
    ''' as they were. Both sample panels are hidden first on every call, so any other Sno value only
    ''' closes them.
    ''' </summary>
    Private Sub List_VB(ByVal Sno As Integer)
        BKanPanel.Visible = False
        BKouPanel.Visible = False
        Select Case Sno
            Case 0
                With Kan_List
                    .Visible = True
                    .BringToFront()
                End With
                With Kou_List
                    .Visible = False
                End With
            Case 1
                With Kan_List
                    .Visible = False
                End With
                With Kou_List
                    .Visible = True
                    .BringToFront()
                End With
            Case 2
                With BKanPanel
                    ' Anchors the panel at the lower right corner of Tcode; for example Tcode at
                    ' Top 40, Height 20, Left 100, Width 50 puts the panel at Top 60, Left 150.
                    .Top = Tcode.Top + Tcode.Height
                    .Left = Tcode.Left + Tcode.Width
                    .Visible = True
                    .BringToFront()
                End With
            Case 3
                With BKouPanel
                    .Top = Tcode2.Top + Tcode2.Height
                    .Left = Tcode2.Left + Tcode2.Width
                    .Visible = True
                    .BringToFront()
                End With
        End Select
    End Sub

    ''' <summary>
    ''' Shows the year number formatted to TNendo's MaxLength, and the start and end dates of the
    ''' year as a yyyy/MM/dd pair in THani.
    ''' </summary>
    Private Sub 年度_Dsp(ByVal DA As LBasType.年度_F)
        With TNendo
            .Text = skanma(DA.年度, .MaxLength, 0)
        End With
        With THani
            .Text = Format(DA.開始年月日, "yyyy/MM/dd") & " ～ " & Format(DA.終了年月日, "yyyy/MM/dd")
        End With
    End Sub

    ''' <summary>
    ''' Resets session state at startup, after a delete and after each OK press. It clears
    ''' OGATA_OVER and ACT_NO and enables NewButton with the registration color. The return value is
    ''' fixed at 0.
    ''' </summary>
    Private Function Lice_Chk() As Integer
        Dim Key_Data As String
        Dim Key_Val As String
        Dim Max_NO As Long
        Dim intRtn As Integer

        Key_Data = "費目マスタ"
        Key_Val = ""
        Max_NO = 0
        intRtn = 0
        Max_NO = JichiD000_Max(Key_Data)

        OGATA_OVER = 0

        ACT_NO = 0
        With NewButton
            .Enabled = True
            .BackColor = Color.Aqua
        End With
        Return intRtn
    End Function

    Private Sub ManuButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ManuButton.Click
        Call HELP_Read(Me)
    End Sub

    ''' <summary>
    ''' Sets the OKButton caption and the LBACT label from the mode. 1 gives 修 正 in green, 2 gives 削
    ''' 除 in red, and 0 or any other value gives 登 録 in aqua.
    ''' </summary>
    Private Sub BTN_TXT(ByVal actno As Integer)
        Dim Fname As String
        Dim BackColor As Color

        Fname = ""
        Select Case actno
            Case 1   '修正
                Fname = "修 正"
                BackColor = Color.MediumSpringGreen
            Case 2   '削除
                Fname = "削 除"
                BackColor = Color.Red
            Case Else   '登録
                BackColor = Color.Aqua
                Fname = "登 録"
        End Select
        OKButton.Text = Fname
        With LBACT
            .BackColor = BackColor
            .Text = Fname
        End With
    End Sub

    ''' <summary>
    ''' True shows PanelFrame centred in the form and brings it forward; False only hides it.
    ''' Callers pass 0 and 1, which convert to False and True.
    ''' </summary>
    Private Sub Panel_VB(ByVal mode As Boolean)
        With PanelFrame
            .Visible = mode
            If mode = True Then
                ' The halves are Double values, rounded when assigned. A form 600 high with a
                ' panel 200 high gives Top = 300 - 100 = 200.
                .Top = (Me.Height / 2) - (PanelFrame.Height / 2)
                .Left = (Me.Width / 2) - (PanelFrame.Width / 2)
                .BringToFront()
            End If
        End With
    End Sub

    ''' <summary>
    ''' The OK handlers pass False around a write and True afterward, so OK, Cls and End cannot be
    ''' pressed while the write is in progress.
    ''' </summary>
    Private Sub Button_VB(ByVal mode As Boolean)
        With OKButton
            .Enabled = mode
        End With
        With ClsButton
            .Enabled = mode
        End With
        With EndButton
            .Enabled = mode
        End With
    End Sub

    ''' <summary>
    ''' Looks up the full record at 項 level for the key in DA. It forces 入出 and 年度 from form state,
    ''' then checks that 年度 and 款 are non-zero and returns 1 before any lookup if either is zero. It
    ''' then asks LBasInp.費目_Ginput for the record. In registration mode (ACT_NO 0) a found record
    ''' is an error and gives 99 after a message. In other modes the found record is copied back
    ''' into DA and, when Sno is 0, shown in the fields.
    ''' </summary>
    Private Function 項費目_Input(ByRef DA As LBasType.費目_F, ByVal Sno As Integer) As Integer
        Dim Wk_Data As LBasType.費目_F
        Dim actno As Integer
        Dim i As Integer
        Dim intRtn As Integer

        actno = 0
        intRtn = 0
        Call LBasClear.費目_Clear(Wk_Data)
        DA.入出 = OGATA_INOUT
        DA.年度 = L年度_S.年度
        Wk_Data = DA
        ' Outside registration mode the 項 fields are blanked first, so values from the previous
        ' record do not remain on screen.
        If ACT_NO <> 0 Then
            Call Text_項Clear()
        End If
        ' The loop stops at the first failing check. Index 2 has no case and adds nothing.
        For i = 0 To 2
            Select Case i
                Case 0
                    If DA.年度 = 0 Then
                        intRtn = 1
                    End If
                Case 1
                    If DA.款 = 0 Then
                        intRtn = 1
                    End If
            End Select
            If intRtn <> 0 Then
                Exit For
            End If
        Next
        If intRtn <> 0 Then
            Return intRtn
        End If
        ' A return of 0 is treated as "found", as the two messages below show.
        intRtn = LBasInp.費目_Ginput(Wk_Data)
        If intRtn = 0 Then
            If ACT_NO = 0 Then
                MsgBox("登録NO登録済みです。", MsgBoxStyle.Exclamation, "メッセージ")
                intRtn = 99
            Else
                DA = Wk_Data
                If Sno = 0 Then
                    Call Data_項Disp(Wk_Data)
                End If
            End If
        Else
            ' A miss in edit mode shows the not-registered message. In every mode the result then
            ' becomes 0, so callers continue as they would for a new code.
            If ACT_NO <> 0 Then
                MsgBox("登録NO未登録です。", MsgBoxStyle.Exclamation, "メッセージ")
                intRtn = 999
            End If
            If ACT_NO = 0 Then
                intRtn = 0
            End If
            intRtn = 0
        End If
        Return intRtn
    End Function
    ''' <summary>
    ''' Runs the same checks as 項費目_Input, but at 款 level through LBasInp.款費目_Ginput. A found record
    ''' fills DA; for Sno 0 it also shows the 款 number and name and loads that 款's 項 entries into
    ''' Kou_List. A miss is not an error. Returns 1 only when 年度 or 款 is zero, otherwise 0, and on
    ''' that path Kou_List is shown at the end.
    ''' </summary>
    Private Function 款費目_Input(ByRef DA As LBasType.費目_F, ByVal Sno As Integer) As Integer
        Dim Wk_Data As LBasType.費目_F
        Dim actno As Integer
        Dim i As Integer
        Dim intRtn As Integer

        actno = 0
        intRtn = 0
        Call LBasClear.費目_Clear(Wk_Data)
        DA.入出 = OGATA_INOUT
        DA.年度 = L年度_S.年度
        Wk_Data = DA
        ' Outside registration mode both field groups are cleared, because a different 款 also
        ' makes the old 項 fields stale.
        If ACT_NO <> 0 Then
            Call Text_款Clear()
            Call Text_項Clear()
        End If
        For i = 0 To 1
            Select Case i
                Case 0
                    If DA.年度 = 0 Then
                        intRtn = 1
                    End If
                Case 1
                    If DA.款 = 0 Then
                        intRtn = 1
                    End If
            End Select
            If intRtn <> 0 Then
                Exit For
            End If
        Next
        If intRtn <> 0 Then
            Return intRtn
        End If
        intRtn = LBasInp.款費目_Ginput(Wk_Data)
        If intRtn = 0 Then
            DA = Wk_Data
            If Sno = 0 Then
                Call Data_款Disp(Wk_Data)
                actno = 項_Aditm(Wk_Data)
            End If
            intRtn = 0
        Else
            intRtn = 0
        End If

        Call List_VB(1)
        Return intRtn

    End Function
    ''' <summary>
    ''' Loads every panel field from a record. The two check boxes get the same text and color as
    ''' their click handlers give, so a loaded value looks the same as a manual toggle.
    ''' </summary>
    Private Sub Data_項Disp(ByVal DA As LBasType.費目_F)
        With Tcode
            .Text = skanma(DA.款, .MaxLength, 0)
        End With
        With TName
            .Text = Trim(DA.款費目名)
        End With
        With Tcode2
            .Text = skanma(DA.項, .MaxLength, 0)
        End With
        With TName2
            .Text = Trim(DA.項費目名)
        End With
        With Out_Chk
            ' Only the value 1 counts as checked; 0 or any other value shows as unchecked.
            .Checked = IIf(DA.出力 = 1, True, False)
            If .Checked = False Then
                .Text = "無"
                .BackColor = Color.White
            Else
                .Text = "有"
                .BackColor = Color.LawnGreen
            End If
        End With
        With Kuri_Chk
            .Checked = IIf(DA.前年繰越費目 = 1, True, False)
            If .Checked = False Then
                .Text = "NO"
                .BackColor = Color.White
            Else
                .Text = "YES"
                .BackColor = Color.Turquoise
            End If
        End With
        With TYosan
            .Text = kanma(DA.予算額, .MaxLength, 0)
        End With
        With TKessan
            .Text = kanma(DA.決算額, .MaxLength, 0)
        End With
    End Sub
    ''' <summary>
    ''' Shows only the 款 number and name and leaves the 項 fields untouched.
    ''' </summary>
    Private Sub Data_款Disp(ByVal DA As LBasType.費目_F)

        With Tcode
            .Text = skanma(DA.款, .MaxLength, 0)
        End With
        With TName
            .Text = Trim(DA.款費目名)
        End With

    End Sub

    ''' <summary>
    ''' Builds a record from the panel fields for Data_Act. After the clear, 入出 and 年度 come from
    ''' form state. Numeric fields that are blank or not numeric keep the values 費目_Clear left.
    ''' Names pass through Moji_Wari with each box's MaxLength.
    ''' </summary>
    Private Sub Data_Copy(ByRef DA As LBasType.費目_F)
        Dim intRtn As Integer

        Call LBasClear.費目_Clear(DA)
        DA.入出 = OGATA_INOUT
        DA.年度 = L年度_S.年度
        With Tcode
            If IsNumeric(.Text) Then
                DA.款 = kanmanukiI(.Text)
            End If
        End With
        With TName
            intRtn = 0
            DA.款費目名 = Moji_Wari(Trim(.Text), 1, .MaxLength, intRtn)
        End With
        With Tcode2
            If IsNumeric(.Text) Then
                DA.項 = kanmanukiI(.Text)
            End If
        End With
        With TName2
            intRtn = 0
            DA.項費目名 = Moji_Wari(Trim(.Text), 1, .MaxLength, intRtn)
        End With
        With Out_Chk
            DA.出力 = 0
            If .Checked = True Then
                DA.出力 = 1
            End If

        End With
        ' Besides reading the flag, this refreshes Kuri_Chk's caption and color to match its
        ' checked state.
        With Kuri_Chk
            DA.前年繰越費目 = 0
            If .Checked = True Then
                DA.前年繰越費目 = 1
            End If
            If .Checked = False Then
                .Text = "NO"
                .BackColor = Color.White
            Else
                .Text = "YES"
                .BackColor = Color.Turquoise
            End If
        End With
        With TYosan
            If IsNumeric(.Text) Then
                DA.予算額 = kanmanukiL(.Text)
            End If
        End With
        With TKessan
            If IsNumeric(.Text) Then
                DA.決算額 = kanmanukiL(.Text)
            End If
        End With
    End Sub

    ''' <summary>
    ''' Calls JichiH001_MaxNo with DA and Pra, then formats DA.款 when H_LEVEL is 0 or DA.項 when it
    ''' is 1, to the width of Tcode or Tcode2. Any other level returns an empty string. Callers test
    ''' for that empty string to decide whether focus goes to the name field or to the code field.
    ''' </summary>
    Private Function Next_Code(ByRef DA As LBasType.費目_F, ByVal Pra As Integer) As String
        Dim DBDB_F As MDBDB_F
        Dim Err_State As Integer = 0
        Dim RtnStr As String

        RtnStr = ""

        Call Access_JetSET(DBDB_F)
        Err_State = JichiH001_MaxNo(DA, Pra)
        Select Case DA.H_LEVEL
            Case 0
                RtnStr = skanma(DA.款, Tcode.MaxLength, 0)
            Case 1
                RtnStr = skanma(DA.項, Tcode2.MaxLength, 0)
        End Select

        Return RtnStr

    End Function

    ''' <summary>
    ''' Resets the 項 side of the panel to a new-entry state: code, name and amounts blank, Out_Chk
    ''' checked as 有, and Kuri_Chk unchecked as NO.
    ''' </summary>
    Private Sub Text_項Clear()
        With Tcode2
            .Text = ""
        End With
        With TName2
            .Text = ""
        End With
        With Out_Chk
            .Checked = True
            If .Checked = False Then
                .Text = "無"
                .BackColor = Color.White
            Else
                .Text = "有"
                .BackColor = Color.LawnGreen
            End If
        End With
        With Kuri_Chk
            .Text = "NO"
            .Checked = False
            If .Checked = False Then
                .Text = "NO"
                .BackColor = Color.White
            Else
                .Text = "YES"
                .BackColor = Color.Turquoise
            End If
        End With
        With TYosan
            .Text = ""
        End With
        With TKessan
            .Text = ""
        End With
    End Sub
    ''' <summary>
    ''' Blanks only the 款 number and name.
    ''' </summary>
    Private Sub Text_款Clear()
        With Tcode
            .Text = ""
        End With
        With TName
            .Text = ""
        End With
    End Sub

    ''' <summary>
    ''' Prepares the panel once, from Load. It blanks the fields, shows the side in INOUT_Chk, and
    ''' numbers TabIndex from 0 in the order the controls appear here. Only Tcode, TName, Tcode2,
    ''' TName2, Out_Chk and Kuri_Chk are tab stops, so Tab walks those six in order. The other
    ''' controls are reached by mouse or through the key handlers' explicit Focus calls.
    ''' </summary>
    Private Sub Text_Act()
        Dim i As Integer = 0
        ToolTip1 = New ToolTip()
        With INOUT_Chk
            .ForeColor = Color.White
            ' OGATA_INOUT 0 shows 収 入 and any other value shows 支 出. The box is disabled, so the
            ' side cannot be changed on this form.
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
            .TabIndex = i
            .TabStop = False
            .Enabled = False
            i = i + 1
        End With
        With Tcode
            .Text = ""
            .TabIndex = i
            .TabStop = True
            i = i + 1
        End With
        With TName
            .Text = ""
            .TabIndex = i
            .TabStop = True
            i = i + 1
        End With
        With Tcode2
            .Text = ""
            .TabIndex = i
            .TabStop = True
            i = i + 1
        End With
        With TName2
            .Text = ""
            .TabIndex = i
            .TabStop = True
            i = i + 1
        End With
        ' The F1 behaviour itself lives in TName2_PreviewKeyDown.
        Me.ToolTip1.SetToolTip(Me.TName2, "[F1]キーにて費目名称を説明名称にコピーします。")
        With Out_Chk
            .Checked = True
            If .Checked = False Then
                .Text = "無"
                .BackColor = Color.White
            Else
                .Text = "有"
                .BackColor = Color.LawnGreen
            End If
            .TabIndex = i
            .TabStop = True
            i = i + 1
        End With
        With Kuri_Chk
            .Text = "NO"
            .Checked = False
            .BackColor = Color.White
            .TabIndex = i
            .TabStop = True
            i = i + 1
            ' When OGATA_INOUT is 1 the carry-over flag cannot be set, and Out_Chk_Click then
            ' moves focus straight to OKButton instead of Kuri_Chk.
            If OGATA_INOUT = 1 Then
                .Enabled = False
            End If
        End With
        With TYosan
            .Text = ""
            .TabIndex = i
            .TabStop = False
            i = i + 1
        End With
        With TKessan
            .Text = ""
            .TabIndex = i
            .TabStop = False
            ' TKessan is display only: Data_項Disp fills it from records and Data_Copy reads it
            ' back.
            .ReadOnly = True
            i = i + 1
        End With
        With BKanPanel
            .TabIndex = i
            .TabStop = False
            i = i + 1
        End With
        With BKan_List
            .TabIndex = i
            .TabStop = False
            i = i + 1
        End With
        With KaClsButton
            .TabIndex = i
            .TabStop = False
            i = i + 1
        End With
        With BKouPanel
            .TabIndex = i
            .TabStop = False
            i = i + 1
        End With
        With BKou_List
            .TabIndex = i
            .TabStop = False
            i = i + 1
        End With
        With KoClsButton
            .TabIndex = i
            .TabStop = False
            i = i + 1
        End With
        With KanButton
            .TabIndex = i
            .TabStop = False
            i = i + 1
        End With
        With KouButton
            .TabIndex = i
            .TabStop = False
            i = i + 1
        End With
        With OKButton
            .TabIndex = i
            .TabStop = False
            i = i + 1
        End With
        With ClsButton
            .TabIndex = i
            .TabStop = False
            i = i + 1
        End With
        With EndButton
            .TabIndex = i
            .TabStop = False
            i = i + 1
        End With

        With ManuButton
            .TabIndex = i
            .TabStop = False
            i = i + 1
        End With
        With TNendo
            .Text = ""
            .TabIndex = i
            .TabStop = False
            .ReadOnly = True
            i = i + 1
        End With

        With THani
            .Text = ""
            .TabIndex = i
            .TabStop = False
            .ReadOnly = True
            i = i + 1
        End With
    End Sub
    ''' <summary>
    ''' Chooses insert, update or delete by looking up the key in DA. When LBasInp.費目_Ginput finds
    ''' it (returns 0), actno 2 deletes using the looked-up record, and any other mode updates with
    ''' the record Data_Copy rebuilt from the panel. When the key is not found, the panel record is
    ''' inserted. Returns the data layer's result, where 0 means success to the OK handlers.
    ''' </summary>
    Private Function Data_Act(ByRef DA As LBasType.費目_F, ByVal actno As Integer) As Integer
        Dim Wk_Data As LBasType.費目_F
        Dim Read_Data As LBasType.費目_F
        Dim Key_Data As String
        Dim intRtn As Integer
        Dim Ans As Integer

        Key_Data = ""
        intRtn = 0
        Ans = 1
        Call LBasClear.費目_Clear(Wk_Data)
        Wk_Data = DA
        intRtn = LBasInp.費目_Ginput(Wk_Data)
        Read_Data = Nothing

        If actno <> 2 Then
            Call Data_Copy(Read_Data)
            ' The carry-over clear runs before the update or insert; reversing the order would
            ' apply it after this record is written. Only the write's result is returned.
            If Read_Data.前年繰越費目 <> 0 Then
                Call LBasUPD.費目繰越CLEAR_GUPD(Read_Data)
            End If
        End If

        If intRtn = 0 Then
            If actno = 2 Then
                intRtn = LBaseDel.費目_GDEL(Wk_Data)
            Else
                intRtn = LBasUPD.費目_GUPD(Read_Data)
            End If
        Else
            intRtn = LBasIns.費目_GINS(Read_Data)
        End If

        Return intRtn

    End Function
    ''' <summary>
    ''' Validates the panel fields in order and stops at the first failure, showing its message,
    ''' focusing its control and returning 1. On success DA holds the full key and both names.
    ''' cInMAx is the last step to run; the OK handlers pass 4, so all five steps run. For example,
    ''' a valid Tcode with a blank TName passes step 1, fails step 2 with the name message, and
    ''' Tcode2 is never examined.
    ''' </summary>
    Private Function Inp_Chk(ByRef DA As LBasType.費目_F, ByVal cInMAx As Integer) As Integer
        Dim intRtn As Integer = 0
        Dim i As Integer
        Dim Kanswk As Integer

        Call LBasClear.費目_Clear(DA)
        For i = 0 To cInMAx
            Select Case i
                Case 0
                    DA.入出 = OGATA_INOUT
                    DA.年度 = L年度_S.年度
                Case 1
                    With Tcode
                        If Len(Trim(.Text)) > 0 Then
                            If IsNumeric(.Text) Then
                                DA.款 = kanmanukiI(.Text)
                            End If
                        End If
                        If DA.款 = 0 Then
                            MsgBox("費目NO未入力です。", MsgBoxStyle.Exclamation, "メッセージ")
                            intRtn = 1
                            .Focus()
                        End If
                    End With
                Case 2
                    With TName
                        Kanswk = 0
                        If Len(Trim(.Text)) > 0 Then
                            ' The Moji_Wari result is written back into the box, so the saved name
                            ' matches what the user sees.
                            .Text = Moji_Wari(Trim(.Text), 1, .MaxLength, Kanswk)
                        End If
                        If Len(Trim(.Text)) = 0 Then
                            MsgBox("費目名を確認して下さい。", MsgBoxStyle.Exclamation, "メッセージ")
                            intRtn = 1
                            .Focus()
                        End If
                        If intRtn = 0 Then
                            DA.款費目名 = Trim(.Text)
                        End If
                    End With
                Case 3
                    With Tcode2
                        If Len(Trim(.Text)) > 0 Then
                            If IsNumeric(.Text) Then
                                DA.項 = kanmanukiI(.Text)
                            End If
                        End If
                        If DA.項 = 0 Then
                            MsgBox("説明NO未入力です。", MsgBoxStyle.Exclamation, "メッセージ")
                            intRtn = 1
                            .Focus()
                        End If
                    End With
                Case 4
                    With TName2
                        Kanswk = 0
                        If Len(Trim(.Text)) > 0 Then
                            .Text = Moji_Wari(Trim(.Text), 1, .MaxLength, Kanswk)
                        End If
                        If Len(Trim(.Text)) = 0 Then
                            MsgBox("説明名称を確認して下さい。", MsgBoxStyle.Exclamation, "メッセージ")
                            intRtn = 1
                            .Focus()
                        End If
                        If intRtn = 0 Then
                            DA.項費目名 = Trim(.Text)
                        End If
                    End With

            End Select
            If intRtn <> 0 Then
                Exit For
            End If
        Next
        Return intRtn
    End Function
    ''' <summary>
    ''' Removes both the columns and the rows, so Grid_Set must run before any rows are added again.
    ''' </summary>
    Private Sub Grid_Clear(ByVal H_LEVEL As Integer)
        With meidat
            .Columns.Clear()
            .Rows.Clear()
        End With
    End Sub

    ''' <summary>
    ''' Appends one grid row; the eight values must stay in the same order as the columns Grid_Set
    ''' creates. 出力 1 shows 有 and 前年繰越費目 1 shows OK; any other value shows 無 or NO. Codes and
    ''' amounts are formatted to the widths of the matching text boxes.
    ''' </summary>
    Private Sub Grid_ADD(ByVal DA As LBasType.費目_F)

        Dim OutName As String = ""
        Dim KuriName As String = ""
        OutName = "無"
        If DA.出力 = 1 Then
            OutName = "有"
        End If
        KuriName = "NO"
        If DA.前年繰越費目 = 1 Then
            KuriName = "OK"
        End If
        With meidat
            .Rows.Add(New Object() { _
                    skanma(DA.款, Tcode.MaxLength, 0), _
                    Trim(DA.款費目名), _
                    skanma(DA.項, Tcode2.MaxLength, 0), _
                    Trim(DA.項費目名), _
                    OutName, _
                    KuriName, _
                    kanma(DA.予算額, TYosan.MaxLength, 0), _
                    kanma(DA.決算額, TKessan.MaxLength, 0) _
                })
        End With

    End Sub
    ''' <summary>
    ''' Rebuilds the grid's columns from scratch on each call, after clearing rows, so a reload
    ''' never stacks duplicate columns.
    ''' </summary>
    Private Sub Grid_Set()
        Dim i As Integer
        Dim kCount As Integer = 0
        Dim intMax As Integer = 7

        Call Grid_Clear(1)   ' グリッドクリア
        Try
            With meidat
                .Font = New Font("ＭＳ ゴシック", 10)
                .SelectionMode = DataGridViewSelectionMode.FullRowSelect
                .RowHeadersVisible = False   ' 行ヘッダは非表示にする（左端の部分のこと）
                .AutoGenerateColumns = False ' 自動的に列を作らないようにする（後で明示的に作る）
                .AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.None ' 列幅を自動設定する既定の機能を無効にする

                ' intMax 7 gives an array of eight slots (0 to 7), one per column. kCount is not
                ' advanced after the last column because slot 7 is the final one.
                Dim column(intMax) As DataGridViewTextBoxColumn
                kCount = 0

                column(kCount) = New DataGridViewTextBoxColumn()
                column(kCount).DataPropertyName = "費目"
                column(kCount).HeaderText = "費目"
                column(kCount).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                column(kCount).Width = 40
                kCount = kCount + 1


                column(kCount) = New DataGridViewTextBoxColumn()
                column(kCount).DataPropertyName = "費目名称"
                column(kCount).HeaderText = "費目名称"
                column(kCount).Width = 200
                kCount = kCount + 1

                column(kCount) = New DataGridViewTextBoxColumn()
                column(kCount).DataPropertyName = "説明"
                column(kCount).HeaderText = "説明"
                column(kCount).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                column(kCount).Width = 40
                kCount = kCount + 1

                column(kCount) = New DataGridViewTextBoxColumn()
                column(kCount).DataPropertyName = "説明名称"
                column(kCount).HeaderText = "説明名称"
                column(kCount).Width = 200
                kCount = kCount + 1

                column(kCount) = New DataGridViewTextBoxColumn()
                column(kCount).DataPropertyName = "出力有無"
                column(kCount).HeaderText = "出力有無"
                column(kCount).Width = 100
                kCount = kCount + 1

                column(kCount) = New DataGridViewTextBoxColumn()
                column(kCount).DataPropertyName = "繰越費目有無"
                column(kCount).HeaderText = "繰越費目有無"
                column(kCount).Width = 100
                kCount = kCount + 1

                column(kCount) = New DataGridViewTextBoxColumn()
                column(kCount).DataPropertyName = "予算額"
                column(kCount).HeaderText = "予算額"
                column(kCount).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                column(kCount).Width = 110
                kCount = kCount + 1

                column(kCount) = New DataGridViewTextBoxColumn()
                column(kCount).DataPropertyName = "決算額"
                column(kCount).HeaderText = "決算額"
                column(kCount).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                column(kCount).Width = 110

                ' Adds all eight slots. Adding a column means raising intMax, filling the new slot
                ' and adding a matching value in Grid_ADD.
                For i = 0 To intMax
                    .Columns.Add(column(i)) ' 列を追加する
                Next i
            End With
        Catch ex As Exception
            MessageBox.Show(ex.ToString(), "Grid_Setで例外発生")

        End Try
    End Sub

    ''' <summary>
    ''' Reloads meidat with every record of the current year and side, ordered by 款 then 項. Returns
    ''' 0 when at least one row was read, and 1 when none were or the query failed; a failure also
    ''' shows the error text.
    ''' </summary>
    Private Function 費目_Aditm(ByVal DA As LBasType.費目_F) As Integer
        Dim DBDB_F As MDBDB_F
        Dim W_DA As LBasType.費目_F
        Dim Read_Data As String
        Dim Kan_Data As Integer = 0        ' 判定
        Dim Err_number As Integer
        Dim OleDbCmd As System.Data.OleDb.OleDbCommand
        Dim OleDbCn As System.Data.OleDb.OleDbConnection
        Dim OleDbDR As System.Data.OleDb.OleDbDataReader
        Dim SQLstr As String

        Err_number = 0

        Call Access_JetSET(DBDB_F)
        Me.Cursor = Cursors.WaitCursor  ' カーソルを「待機中」にする
        Call Grid_Set()                ' グリッドセット ＆ クリア
        Read_Data = "費目マスタ"

        SQLstr = " SELECT * "
        SQLstr = SQLstr & " FROM " & Read_Data
        SQLstr = SQLstr & " WHERE 年度 = " & DA.年度
        SQLstr = SQLstr & " AND 入出 =" & DA.入出
        SQLstr = SQLstr & " ORDER BY 款,項"
        Try
            '******データセット接続*******************
            OleDbCn = New System.Data.OleDb.OleDbConnection(DBDB_F.MDB_DBConection)
            OleDbCmd = New System.Data.OleDb.OleDbCommand(SQLstr, OleDbCn)
            OleDbCmd.CommandTimeout = 0
            OleDbCn.Open()
            OleDbDR = OleDbCmd.ExecuteReader()
            ' The flag starts at 1 and each row read sets it to 0, so it ends at 1 only when the
            ' reader returned nothing.
            Kan_Data = 1
            Do Until OleDbDR.Read = False
                Kan_Data = 0
                Err_number = 0
                ' 費目_Copy fills W_DA from the current reader row before the row is appended to the
                ' grid.
                Call LBasCopy.費目_Copy(W_DA, OleDbDR)
                Call Grid_ADD(W_DA)
            Loop
            OleDbDR.Close()
            '**************************
            OleDbCn.Close()
            '******データセット解放*******************
            With OleDbCmd
                .Connection = Nothing
                .Transaction = Nothing
            End With
            '*****************************************
            W_DA.ER_String = ""
        Catch ex As Exception
            Kan_Data = 1
            W_DA.ER_String = ex.Message
            MessageBox.Show(W_DA.ER_String, "メッセージ")
            ' Closes whatever was opened before the failure, so the connection is not left open.
            If OleDbDR IsNot Nothing Then OleDbDR.Close()
            If OleDbCn IsNot Nothing Then OleDbCn.Close()
        End Try
        Me.Cursor = Cursors.Default  ' カーソルを元に戻す
        Return Kan_Data

    End Function
    ''' <summary>
    ''' Fills Kan_List with each distinct 款 and its name for the current year and side, excluding 款
    ''' 0. Entries have the form "code:name", which Kan_List_Click splits on the colon. Returns 0
    ''' when at least one entry was added, otherwise 1.
    ''' </summary>
    Private Function 款_Aditm(ByVal DA As LBasType.費目_F) As Integer
        Dim DBDB_F As MDBDB_F
        Dim W_DA As LBasType.費目_F
        Dim Read_Data As String
        Dim Kan_Data As Integer = 0        ' 判定
        Dim OleDbCmd As System.Data.OleDb.OleDbCommand
        Dim OleDbCn As System.Data.OleDb.OleDbConnection
        Dim OleDbDR As System.Data.OleDb.OleDbDataReader
        Dim SQLstr As String

        Call Access_JetSET(DBDB_F)
        Me.Cursor = Cursors.WaitCursor  ' カーソルを「待機中」にする
        With Kan_List
            .Items.Clear()
        End With
        Read_Data = "費目マスタ"

        SQLstr = " SELECT DISTINCT "
        SQLstr = SQLstr & " 款 AS 款NO"
        SQLstr = SQLstr & ",款費目名 AS 費目名"
        SQLstr = SQLstr & " FROM " & Read_Data
        SQLstr = SQLstr & " WHERE 年度 = " & DA.年度
        SQLstr = SQLstr & " AND 入出 =" & DA.入出
        SQLstr = SQLstr & " AND 款 <>" & 0
        SQLstr = SQLstr & " ORDER BY 款"
        Try
            '******データセット接続*******************
            OleDbCn = New System.Data.OleDb.OleDbConnection(DBDB_F.MDB_DBConection)
            OleDbCmd = New System.Data.OleDb.OleDbCommand(SQLstr, OleDbCn)
            OleDbCmd.CommandTimeout = 0
            OleDbCn.Open()
            OleDbDR = OleDbCmd.ExecuteReader()
            Kan_Data = 1
            Do Until OleDbDR.Read = False
                Kan_Data = 0
                ' The record is cleared for each row, so a null column gives a blank value rather
                ' than the previous row's.
                Call 費目_Clear(W_DA)
                If IsDBNull(OleDbDR("款NO")) = False Then
                    W_DA.款 = OleDbDR("款NO")
                End If
                If IsDBNull(OleDbDR("費目名")) = False Then
                    W_DA.款費目名 = OleDbDR("費目名")
                End If
                With Kan_List
                    .Items.Add(skanma(W_DA.款, Tcode.MaxLength, 0) & ":" & W_DA.款費目名)
                End With
            Loop
            OleDbDR.Close()
            '**************************
            OleDbCn.Close()
            '******データセット解放*******************
            With OleDbCmd
                .Connection = Nothing
                .Transaction = Nothing
            End With
            '*****************************************
            With Kan_List
                If .Items.Count > 0 Then
                    ' Leaves the first entry selected after the reload.
                    .SelectedIndex = -1
                    .SelectedIndex = 0
                End If
            End With
            W_DA.ER_String = ""
        Catch ex As Exception
            Kan_Data = 1
            W_DA.ER_String = ex.Message
            MessageBox.Show(W_DA.ER_String, "メッセージ")
            If OleDbDR IsNot Nothing Then OleDbDR.Close()
            If OleDbCn IsNot Nothing Then OleDbCn.Close()
        End Try
        Me.Cursor = Cursors.Default  ' カーソルを元に戻す
        Return Kan_Data

    End Function

    ''' <summary>
    ''' Fills Kou_List with the 項 entries of DA.款 for the current year and side, excluding 項 0, in 項
    ''' order. Entries have the form "code:name". Returns 0 when at least one entry was added,
    ''' otherwise 1.
    ''' </summary>
    Private Function 項_Aditm(ByVal DA As LBasType.費目_F) As Integer
        Dim DBDB_F As MDBDB_F
        Dim W_DA As LBasType.費目_F
        Dim Read_Data As String
        Dim Kan_Data As Integer = 0        ' 判定
        Dim OleDbCmd As System.Data.OleDb.OleDbCommand
        Dim OleDbCn As System.Data.OleDb.OleDbConnection
        Dim OleDbDR As System.Data.OleDb.OleDbDataReader
        Dim SQLstr As String

        Call Access_JetSET(DBDB_F)
        Me.Cursor = Cursors.WaitCursor  ' カーソルを「待機中」にする
        With Kou_List
            .Items.Clear()
        End With
        Read_Data = "費目マスタ"

        SQLstr = " SELECT * "
        SQLstr = SQLstr & " FROM " & Read_Data
        SQLstr = SQLstr & " WHERE 年度 = " & DA.年度
        SQLstr = SQLstr & " AND 入出 =" & DA.入出
        SQLstr = SQLstr & " AND 款 =" & DA.款
        SQLstr = SQLstr & " AND 項 <>" & 0
        SQLstr = SQLstr & " ORDER BY 款,項"
        Try
            '******データセット接続*******************
            OleDbCn = New System.Data.OleDb.OleDbConnection(DBDB_F.MDB_DBConection)
            OleDbCmd = New System.Data.OleDb.OleDbCommand(SQLstr, OleDbCn)
            OleDbCmd.CommandTimeout = 0
            OleDbCn.Open()
            OleDbDR = OleDbCmd.ExecuteReader()
            Kan_Data = 1
            Do Until OleDbDR.Read = False
                Kan_Data = 0
                Call 費目_Copy(W_DA, OleDbDR)
                With Kou_List
                    ' Kou_List_Click reads the number back with Val from the part before the
                    ' colon.
                    .Items.Add(skanma(W_DA.項, Tcode.MaxLength, 0) & ":" & W_DA.項費目名)
                End With
            Loop
            OleDbDR.Close()
            '**************************
            OleDbCn.Close()
            '******データセット解放*******************
            With OleDbCmd
                .Connection = Nothing
                .Transaction = Nothing
            End With
            '*****************************************
            With Kou_List
                If .Items.Count > 0 Then
                    .SelectedIndex = -1
                    .SelectedIndex = 0
                End If
            End With
            W_DA.ER_String = ""
        Catch ex As Exception
            Kan_Data = 1
            W_DA.ER_String = ex.Message
            MessageBox.Show(W_DA.ER_String, "メッセージ")
            If OleDbDR IsNot Nothing Then OleDbDR.Close()
            If OleDbCn IsNot Nothing Then OleDbCn.Close()
        End Try
        Me.Cursor = Cursors.Default  ' カーソルを元に戻す
        Return Kan_Data
    End Function
    ''' <summary>
    ''' Runs four startup steps in order and stops at the first non-zero result. The steps are: open
    ''' the year database, load the current year into L年度_S, show it, then open the master database,
    ''' reset state with Lice_Chk and fill the grid. A non-zero return makes Formm01_Shown close the
    ''' form.
    ''' </summary>
    Private Function File_Open() As Integer

        Dim DA_Data As LBasType.費目_F
        Dim DB_Name As String
        Dim table_name As String
        Dim Err_number As Integer
        Dim i As Integer

        DB_Name = ""
        table_name = ""
        Err_number = 0
        For i = 0 To 3
            Select Case i
                Case 0
                    Call LBasClear.年度_Clear(L年度_S)
                    Err_number = LBASDBDAO00.JichiHDAO03_Open(DB_Name, 0)
                Case 1
                    L年度_S.SELECT_NO = 1
                    L年度_S.NOW_FLG = 1
                    ' SELECT_NO and NOW_FLG are set before the call. A failure shows a message
                    ' asking the user to set the target year and ends startup.
                    Err_number = LBasInp.年度_Ginput(L年度_S)
                    If Err_number <> 0 Then
                        MsgBox("対象年度を設定して下さい。", MsgBoxStyle.Exclamation, "メッセージ")
                    End If
                Case 2
                    Call 年度_Dsp(L年度_S)
                Case 3
                    Err_number = LBASDBDAO00.JichiHDAO01_Open(DB_Name, 0)
                    Call Lice_Chk()
                    DA_Data.入出 = OGATA_INOUT
                    DA_Data.年度 = L年度_S.年度
                    ' The grid is filled only when the database opened; Lice_Chk runs either way.
                    If Err_number = 0 Then
                        Call 費目_Aditm(DA_Data)
                    End If
            End Select
            If Err_number <> 0 Then
                Exit For
            End If
        Next
        Return Err_number

    End Function
    ''' <summary>
    ''' Finishes startup once the form is visible. A startup failure closes the form. Otherwise
    ''' Tcode receives the next 款 code proposed at level 0, and focus goes to the grid.
    ''' </summary>
    Private Sub Formm01_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        If Active_chk <> 0 Then
            Exit Sub
        End If
        Dim Wk_Data As LBasType.費目_F
        Dim Err_No As Integer = 0
        Err_No = File_Open()
        ' Undoes the wait cursor that Formm01_Load set.
        Me.Cursor = Cursors.Default  ' カーソルを元に戻す
        If Err_No <> 0 Then
            Call Me.Close()
        Else
            Call LBasClear.費目_Clear(Wk_Data)
            Wk_Data.入出 = OGATA_INOUT
            Wk_Data.年度 = L年度_S.年度
            Wk_Data.H_LEVEL = 0
            If Wk_Data.款 = 0 Then
                Wk_Data.款 = 1
            End If
            Tcode.Text = Next_Code(Wk_Data, 1)
            ' Focus errors are ignored from here to the end of the handler, so a failed Focus call
            ' cannot stop Active_chk from being set.
            On Error Resume Next
            meidat.Focus()
        End If
        Active_chk = 1
    End Sub

    ''' <summary>
    ''' Sets up the form's fixed state in this order: flags cleared, registration caption, form
    ''' settings through LibMain.Form_Set, panel hidden, field layout and tab order, buttons
    ''' enabled, grid columns, Kan_List shown, and sample 款 names loaded into BKan_List for the
    ''' current side. Data loading waits for the Shown event.
    ''' </summary>
    Private Sub Formm01_Load(ByVal sender As System.Object, _
        ByVal e As System.EventArgs) Handles MyBase.Load

        Dim z As Integer = 0

        For z = 0 To 10
            Setting(z) = 0
        Next
        Active_chk = 0
        ACT_NO = 0
        Call BTN_TXT(ACT_NO)    '追加
        Call LibMain.Form_Set(Me, 2)
        Call Panel_VB(0)
        Call Text_Act()
        Call Button_VB(1)
        Call Grid_Set()
        Call List_VB(0)      ' 追加
        Call LBasClear.款費目Sample(BKan_List, OGATA_INOUT)
        ' The wait cursor stays until Formm01_Shown has run File_Open.
        Me.Cursor = Cursors.WaitCursor  ' カーソルを「待機中」にする
    End Sub

    Private Sub EndButton_Click(ByVal sender As System.Object, _
        ByVal e As System.EventArgs) Handles EndButton.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Ignores header clicks (RowIndex below 0). Cells 0 to 3 of the current row give 款, its name,
    ''' 項 and its name, and the level is set to 1 when a year is loaded. In delete mode (ACT_NO 2)
    ''' the user confirms, the record is removed from the data and from the grid, and the mode
    ''' returns to registration whether or not the user confirmed. In other modes the full record is
    ''' looked up and shown in edit mode (ACT_NO 1) when found, and the panel opens with focus on
    ''' Tcode2.
    ''' </summary>
    Private Sub meidat_CellClick(ByVal sender As System.Object, _
        ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles meidat.CellClick
        Dim Wk_Data As LBasType.費目_F
        Dim DA_Data As LBasType.費目_F
        Dim cnt As Integer
        Dim Err_number As Integer = 0
        Dim Pra As String
        Dim Err_State As String

        Pra = ""
        Err_State = ""

        If e.RowIndex < 0 Then Exit Sub
        ' When no row is selected, the handler shows a prompt and stops.
        cnt = meidat.Rows.GetRowCount(DataGridViewElementStates.Selected)
        Call LBasClear.費目_Clear(Wk_Data)
        Wk_Data.入出 = OGATA_INOUT
        Wk_Data.年度 = L年度_S.年度
        With meidat
            If cnt > 0 Then
                '項目-----------------------------------------------------------
                If Len(Trim(.CurrentRow.Cells(0).Value)) > 0 Then
                    If IsNumeric(.CurrentRow.Cells(0).Value) Then
                        Wk_Data.款 = Val(.CurrentRow.Cells(0).Value.ToString)
                    End If
                    If Len(Trim(.CurrentRow.Cells(1).Value)) > 0 Then
                        Wk_Data.款名称 = Trim(.CurrentRow.Cells(1).Value.ToString)
                    End If

                    If IsNumeric(.CurrentRow.Cells(2).Value) Then
                        Wk_Data.項 = Val(.CurrentRow.Cells(2).Value.ToString)
                    End If
                    If Len(Trim(.CurrentRow.Cells(3).Value)) > 0 Then
                        Wk_Data.項名称 = Trim(.CurrentRow.Cells(3).Value.ToString)
                    End If
                End If
                ' -1 marks "no level" and stays only when 年度 is 0; in that case the click does
                ' nothing further.
                Wk_Data.H_LEVEL = -1
                If Wk_Data.年度 <> 0 Then
                    Wk_Data.H_LEVEL = 1
                    If ACT_NO = 2 Then
                        Select Case Wk_Data.H_LEVEL
                            Case 0
                                Pra = "費目名情報 " & skanma(Wk_Data.款, Tcode.MaxLength, 0) & Trim(Wk_Data.款名称)
                            Case 1
                                ' The level was just set to 1, so this 項 branch is the one used.
                                ' In the prompt, both the 款 and 項 codes are formatted to Tcode's
                                ' width.
                                Pra = "費目名情報 " & skanma(Wk_Data.款, Tcode.MaxLength, 0) & skanma(Wk_Data.項, Tcode.MaxLength, 0) & Trim(Wk_Data.項名称)
                        End Select

                        If MsgBox(Pra & vbLf & "を削除しますか。", MsgBoxStyle.YesNo Or MsgBoxStyle.DefaultButton2 Or MsgBoxStyle.Question, "確認") = MsgBoxResult.Yes Then
                            Err_number = LBaseDel.費目_GDEL(Wk_Data)  ''' 実行 '''
                            If Err_number = 0 Then
                                ' The row is removed only after the data layer reports 0, which
                                ' keeps the grid in step with the table without a full reload.
                                .Rows.RemoveAt(.CurrentRow.Index)
                                Call Lice_Chk()
                            End If
                        Else
                            On Error Resume Next
                            meidat.Focus()
                        End If
                        With Del_Chk
                            .Checked = False
                        End With
                        ACT_NO = 0
                        Call BTN_TXT(ACT_NO)
                    Else
                        ' The 項 fields are blanked before the lookup, so a missing record opens
                        ' the panel empty instead of showing the previous record.
                        Call Text_項Clear()
                        DA_Data = Wk_Data
                        Err_number = LBasInp.費目_Ginput(DA_Data)
                        If Err_number = 0 Then
                            ACT_NO = 1
                            Call BTN_TXT(ACT_NO)
                            Call Data_項Disp(DA_Data)
                        End If
                        Call Panel_VB(1)
                        On Error Resume Next
                        Tcode2.Focus()
                    End If
                End If
            Else
                MessageBox.Show("情報を選択して下さい。", "メッセージ")
                Exit Sub
            End If
        End With

    End Sub

    ''' <summary>
    ''' Hides the panel without saving and returns focus to the grid; ACT_NO is left as it was.
    ''' </summary>
    Private Sub ClsButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ClsButton.Click
        Call Panel_VB(0)
        On Error Resume Next
        meidat.Focus()
    End Sub

    ''' <summary>
    ''' A left-button press validates all five fields, disables the buttons and writes in the
    ''' current mode. After a successful write it blanks the 項 fields, reloads the grid and returns
    ''' to registration mode. It then proposes the next 項 code under the same 款 and shows that 款's
    ''' Kou_List, so the next 項 can be entered at once. Lice_Chk, the cursor reset and re-enabling
    ''' the buttons run whether or not the write succeeded.
    ''' </summary>
    Private Sub OKButton_MouseDown(ByVal sender As System.Object, _
    ByVal e As System.Windows.Forms.MouseEventArgs) Handles OKButton.MouseDown
        Dim Wk_Data As LBasType.費目_F
        Dim Err_number As Integer = 0

        If e.Button <> MouseButtons.Left Then
            Exit Sub
        End If
        Call LBasClear.費目_Clear(Wk_Data)
        If Inp_Chk(Wk_Data, 4) <> 0 Then
            Exit Sub
        End If
        Me.Cursor = Cursors.WaitCursor  ' カーソルを「待機中」にする
        Call Button_VB(0)
        ' Wk_Data keeps the 款 that Inp_Chk read, and the steps below reuse it to choose the next 項
        ' code.
        Err_number = Data_Act(Wk_Data, ACT_NO)   ' Insert
        If Err_number = 0 Then

            Call Text_項Clear()
            Wk_Data.入出 = OGATA_INOUT
            Wk_Data.年度 = L年度_S.年度
            Wk_Data.H_LEVEL = 0
            If Wk_Data.款 = 0 Then
                Wk_Data.款 = 1
            End If
            Wk_Data.入出 = OGATA_INOUT
            Wk_Data.年度 = L年度_S.年度
            Call 費目_Aditm(Wk_Data)
            With Del_Chk
                .Checked = False
            End With
            ACT_NO = 0
            Call BTN_TXT(ACT_NO)
            Wk_Data.入出 = OGATA_INOUT
            Wk_Data.年度 = L年度_S.年度
            Wk_Data.H_LEVEL = 1
            Tcode2.Text = Next_Code(Wk_Data, 1)
            Err_number = 項_Aditm(Wk_Data)
            List_VB(1)
            On Error Resume Next
            If Len(Trim(Tcode2.Text)) > 0 Then
                TName2.Focus()
            Else
                Tcode2.Focus()
            End If
        End If
        Call Lice_Chk()
        Me.Cursor = Cursors.Default  ' カーソルを元に戻す
        Call Button_VB(1)

    End Sub

    ''' <summary>
    ''' Enter on OKButton does the same work as the left-button handler above.
    ''' </summary>
    Private Sub OKButton_PreviewKeyDown(ByVal sender As System.Object, _
    ByVal e As System.Windows.Forms.PreviewKeyDownEventArgs) Handles OKButton.PreviewKeyDown
        Dim Wk_Data As LBasType.費目_F
        Dim Err_number As Integer = 0

        If e.KeyData = Keys.Enter Then
            Call LBasClear.費目_Clear(Wk_Data)
            If Inp_Chk(Wk_Data, 4) <> 0 Then
                Exit Sub
            End If
            Me.Cursor = Cursors.WaitCursor  ' カーソルを「待機中」にする
            Call Button_VB(0)
            Err_number = Data_Act(Wk_Data, ACT_NO)   ' Insert
            If Err_number = 0 Then
                Call Text_項Clear()
                Wk_Data.入出 = OGATA_INOUT
                Wk_Data.年度 = L年度_S.年度
                Wk_Data.H_LEVEL = 0
                If Wk_Data.款 = 0 Then
                    Wk_Data.款 = 1
                End If
                Wk_Data.入出 = OGATA_INOUT
                Wk_Data.年度 = L年度_S.年度
                Call 費目_Aditm(Wk_Data)
                With Del_Chk
                    .Checked = False
                End With
                ACT_NO = 0
                Call BTN_TXT(ACT_NO)
                Wk_Data.入出 = OGATA_INOUT
                Wk_Data.年度 = L年度_S.年度
                Wk_Data.H_LEVEL = 1
                Tcode2.Text = Next_Code(Wk_Data, 1)
                Err_number = 項_Aditm(Wk_Data)

                List_VB(1)
                On Error Resume Next
                If Len(Trim(Tcode2.Text)) > 0 Then
                    TName2.Focus()
                Else
                    Tcode2.Focus()
                End If
            End If
            Call Lice_Chk()
            Me.Cursor = Cursors.Default  ' カーソルを元に戻す
            Call Button_VB(1)

        End If

    End Sub

    ''' <summary>
    ''' Checking the box switches to delete mode (2), so the next grid row click deletes. Unchecking
    ''' returns to registration mode (0).
    ''' </summary>
    Private Sub Del_Chk_Click(ByVal sender As System.Object, _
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
    ''' Starts a new 款 entry. It sets registration mode, blanks both field groups, puts the next 款
    ''' code in Tcode, refreshes and shows Kan_List, clears the delete box, and opens the panel with
    ''' focus on Tcode.
    ''' </summary>
    Private Sub NewButton_Click(ByVal sender As System.Object, _
    ByVal e As System.EventArgs) Handles NewButton.Click
        Dim Wk_Data As LBasType.費目_F
        Dim i As Integer

        ACT_NO = 0
        Call Text_款Clear()
        Call Text_項Clear()
        Wk_Data.入出 = OGATA_INOUT
        Wk_Data.年度 = L年度_S.年度
        Wk_Data.H_LEVEL = 0
        Tcode.Text = Next_Code(Wk_Data, 1)
        i = 款_Aditm(Wk_Data)
        List_VB(0)
        With Del_Chk
            If .Checked = True Then
                .Checked = False
            End If
        End With
        Call Panel_VB(1)
        On Error Resume Next
        Tcode.Focus()
        Call BTN_TXT(ACT_NO)
    End Sub

    ''' <summary>
    ''' Selects the whole code on entry so typing replaces it.
    ''' </summary>
    Private Sub Tcode_Enter(ByVal sender As System.Object, _
    ByVal e As System.EventArgs) Handles Tcode.Enter
        With Tcode
            .SelectionStart = 0
            .SelectAll()
        End With
        EnKey_Chk = 0
    End Sub
    ''' <summary>
    ''' Any mouse press in Tcode clears both field groups and reloads Kan_List for the current year
    ''' and side. The list is shown only when it has entries.
    ''' </summary>
    Private Sub Tcode_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Tcode.MouseDown
        Dim Wk_Data As LBasType.費目_F
        Dim iRet As Integer = 0
        Call Text_款Clear()
        Call Text_項Clear()
        Wk_Data.入出 = OGATA_INOUT
        Wk_Data.年度 = L年度_S.年度
        Wk_Data.H_LEVEL = 0
        iRet = 款_Aditm(Wk_Data)
        If iRet = 0 Then
            Call List_VB(0)
        End If

    End Sub
    ''' <summary>
    ''' Enter or Tab in Tcode looks up the typed 款. A blank or 0 value leaves i at 1 and keeps focus
    ''' here. When 款費目_Input returns 0, the code is reformatted and focus moves to TName. Marking
    ''' the key as an input key stops the default Tab navigation from taking a second step.
    ''' </summary>
    Private Sub Tcode_PreviewKeyDown(ByVal sender As System.Object, _
    ByVal e As System.Windows.Forms.PreviewKeyDownEventArgs) Handles Tcode.PreviewKeyDown
        Dim DA As LBasType.費目_F
        Dim intRtn As Integer = 0
        Dim i As Integer
        EnKey_Chk = 0
        If e.KeyData = Keys.Enter Or e.KeyData = Keys.Tab Then
            With Tcode
                EnKey_Chk = 1
                DA.款 = 0
                i = 1
                If Len(Trim(.Text)) > 0 Then
                    DA.款 = kanmanukiL(.Text)
                End If
                If DA.款 <> 0 Then
                    DA.H_LEVEL = 0
                    i = 款費目_Input(DA, 0)
                End If
                If i = 0 Then
                    .Text = skanma(DA.款, .MaxLength, 0)
                    e.IsInputKey = True
                    TName.Focus()
                ElseIf i = 999 Then
                    Call Panel_VB(0)
                Else
                    .Focus()
                End If
            End With
        End If
    End Sub
    Private Sub TName_Enter(ByVal sender As System.Object, _
    ByVal e As System.EventArgs) Handles TName.Enter
        With TName
            .SelectionStart = 0
            .SelectAll()
        End With
        EnKey_Chk = 0
    End Sub
    ''' <summary>
    ''' Enter or Tab in TName requires a non-blank name, which passes through Moji_Wari. In
    ''' registration mode the next 項 code for the typed 款 is proposed in Tcode2. Focus then goes to
    ''' TName2 when a code came back, or to Tcode2 when it came back empty. In other modes focus
    ''' goes to Tcode2. Up returns to Tcode.
    ''' </summary>
    Private Sub TName_PreviewKeyDown(ByVal sender As System.Object, _
    ByVal e As System.Windows.Forms.PreviewKeyDownEventArgs) Handles TName.PreviewKeyDown
        Dim DA As LBasType.費目_F
        Dim Kanswk As Integer = 0

        EnKey_Chk = 0
        If e.KeyData = Keys.Enter Or e.KeyData = Keys.Tab Then
            With Tcode
                DA.款 = 0
                If IsNumeric(.Text) Then
                    DA.款 = kanmanukiL(.Text)
                End If
            End With
            With TName
                EnKey_Chk = 1
                If Len(Trim(.Text)) > 0 Then
                    .Text = Moji_Wari(Trim(.Text), 1, .MaxLength, Kanswk)
                    e.IsInputKey = True
                    If ACT_NO = 0 Then
                        DA.入出 = OGATA_INOUT
                        DA.年度 = L年度_S.年度
                        DA.H_LEVEL = 1
                        Tcode2.Text = Next_Code(DA, 1)
                        If Len(Trim(Tcode2.Text)) > 0 Then
                            TName2.Focus()
                        Else
                            Tcode2.Focus()
                        End If

                    Else
                        Tcode2.Focus()
                    End If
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
    ''' When Tcode2 is entered while Kou_List is hidden, this loads and shows the 項 entries of the 款
    ''' in Tcode, so the picker is ready. A blank or non-numeric Tcode skips this.
    ''' </summary>
    Private Sub Tcode2_Enter(ByVal sender As System.Object, _
    ByVal e As System.EventArgs) Handles Tcode2.Enter
        Dim DA As LBasType.費目_F
        Dim actno As Integer = 0

        DA.入出 = OGATA_INOUT
        DA.年度 = L年度_S.年度
        With Tcode2
            .SelectionStart = 0
            .SelectAll()
        End With
        If Kou_List.Visible = False Then
            DA.入出 = OGATA_INOUT
            DA.年度 = L年度_S.年度
            With Tcode
                DA.款 = 0
                If IsNumeric(.Text) Then
                    DA.款 = kanmanukiI(.Text)
                End If
            End With
            If DA.款 <> 0 Then
                actno = 項_Aditm(DA)
                Call List_VB(1)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Unlike the Enter handler, a mouse press reloads and shows the picker even when it is already
    ''' visible.
    ''' </summary>
    Private Sub Tcode2_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Tcode2.MouseDown
        Dim DA As LBasType.費目_F
        Dim actno As Integer = 0
        DA.入出 = OGATA_INOUT
        DA.年度 = L年度_S.年度
        With Tcode
            DA.款 = 0
            If IsNumeric(.Text) Then
                DA.款 = kanmanukiI(.Text)
            End If
        End With
        If DA.款 <> 0 Then
            actno = 項_Aditm(DA)
            Call List_VB(1)
        End If
    End Sub

    ''' <summary>
    ''' Enter or Tab in Tcode2 looks up the record from the 款 in Tcode and the typed 項. A blank or 0
    ''' 項 clears the box and keeps focus here. A 0 result reformats the code and moves to TName2.
    ''' Other results, such as 99 for a code that already exists in registration mode, clear the box
    ''' and keep focus. Up returns to TName.
    ''' </summary>
    Private Sub Tcode2_PreviewKeyDown(ByVal sender As System.Object, _
    ByVal e As System.Windows.Forms.PreviewKeyDownEventArgs) Handles Tcode2.PreviewKeyDown
        Dim DA As LBasType.費目_F
        Dim i As Integer = 0
        EnKey_Chk = 0
        If e.KeyData = Keys.Enter Or e.KeyData = Keys.Tab Then
            With Tcode
                DA.款 = 0
                If IsNumeric(.Text) Then
                    DA.款 = kanmanukiL(.Text)
                End If
            End With
            With Tcode2
                EnKey_Chk = 1
                DA.項 = 0
                If IsNumeric(.Text) Then
                    DA.項 = kanmanukiL(.Text)
                End If
                If DA.項 = 0 Then
                    .Text = ""
                    .Focus()
                Else
                    DA.H_LEVEL = 1
                    i = 項費目_Input(DA, 0)
                    If i = 0 Then
                        .Text = skanma(DA.項, .MaxLength, 0)
                        e.IsInputKey = True
                        TName2.Focus()
                    ElseIf i = 999 Then
                        Call Panel_VB(0)
                    Else
                        .Text = ""
                        .Focus()
                    End If
                End If
            End With
        End If
        If e.KeyData = Keys.Up Then
            TName.Focus()
        End If
    End Sub

    Private Sub TName2_Enter(ByVal sender As System.Object, _
    ByVal e As System.EventArgs) Handles TName2.Enter
        With TName2
            .SelectionStart = 0
            .SelectAll()
        End With
        EnKey_Chk = 0
    End Sub
    ''' <summary>
    ''' F1 copies the 款 name from TName into TName2, matching the hint set in Text_Act. Enter or Tab
    ''' with a non-blank name applies Moji_Wari and moves to OKButton; a blank name keeps focus
    ''' here. Up returns to Tcode2.
    ''' </summary>
    Private Sub TName2_PreviewKeyDown(ByVal sender As System.Object, _
ByVal e As System.Windows.Forms.PreviewKeyDownEventArgs) Handles TName2.PreviewKeyDown
        Dim Kanswk As Integer = 0

        EnKey_Chk = 0
        If e.KeyData = Keys.F1 Then
            With TName2
                .Text = Trim(TName.Text)
            End With
        End If
        If e.KeyData = Keys.Enter Or e.KeyData = Keys.Tab Then
            With TName2
                EnKey_Chk = 1
                If Len(Trim(.Text)) > 0 Then
                    .Text = Moji_Wari(Trim(.Text), 1, .MaxLength, Kanswk)
                    e.IsInputKey = True
                    OKButton.Focus()
                Else
                    .Focus()
                End If
            End With
        End If
        If e.KeyData = Keys.Up Then
            Tcode2.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Updates the caption and color to the new state. Focus then skips Kuri_Chk when OGATA_INOUT
    ''' is 1, because Text_Act disabled it for that side.
    ''' </summary>
    Private Sub Out_Chk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Out_Chk.Click
        With Out_Chk
            If .Checked = False Then
                .Text = "無"
                .BackColor = Color.White
            Else
                .Text = "有"
                .BackColor = Color.LawnGreen
            End If
        End With
        ' Focus errors are ignored for the rest of the handler.
        On Error Resume Next
        If OGATA_INOUT = 1 Then
            OKButton.Focus()
        Else
            Kuri_Chk.Focus()
        End If
    End Sub

    Private Sub Kuri_Chk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Kuri_Chk.Click
        With Kuri_Chk
            If .Checked = False Then
                .Text = "NO"
                .BackColor = Color.White
            Else
                .Text = "YES"
                .BackColor = Color.Turquoise
            End If
        End With
        On Error Resume Next
        OKButton.Focus()
    End Sub

    ''' <summary>
    ''' Records where inside the panel the left button went down; the move and up handlers use this
    ''' point to drag PanelFrame.
    ''' </summary>
    Private Sub PanelFrame_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PanelFrame.MouseDown
        If e.Button = MouseButtons.Left Then
            Me.Cursor = Cursors.Hand
            startX = e.X
            StartY = e.Y
            Me.Refresh()
        End If
    End Sub

    ''' <summary>
    ''' e.X and e.Y are relative to the panel, which moves with the mouse, so the grab point stays
    ''' under the cursor. For example, grabbed at X 10, a move to X 15 shifts Left by 5, after which
    ''' the same point reads 10 again.
    ''' </summary>
    Private Sub PanelFrame_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PanelFrame.MouseMove
        Dim c As Control
        If e.Button = MouseButtons.Left Then
            Me.Cursor = Cursors.Hand
            c = CType(sender, Control)
            c.Left = c.Left + (e.X - startX)
            c.Top = c.Top + (e.Y - StartY)
            Me.Refresh()
        End If
    End Sub

    ''' <summary>
    ''' Applies the final offset and restores the default cursor.
    ''' </summary>
    Private Sub PanelFrame_MouseUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PanelFrame.MouseUp
        Dim c As Control
        If e.Button = MouseButtons.Left Then
            Me.Cursor = Cursors.Default
            c = CType(sender, Control)
            c.Left = c.Left + (e.X - startX)
            c.Top = c.Top + (e.Y - StartY)
            Me.Refresh()
        End If
    End Sub

    ''' <summary>
    ''' Acts only when Setting(0) shows the user entered or pressed the list, so other Click raises
    ''' do nothing. It clears the fields, takes the 款 before the colon in the selected item and
    ''' looks it up. On success it proposes the next 項 code and moves focus to TName2 or Tcode2,
    ''' depending on whether a code came back. On failure it returns to Tcode.
    ''' </summary>
    Private Sub Kan_List_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Kan_List.Click
        Dim Pos As Integer = 0
        Dim DA As LBasType.費目_F
        Dim intRtn As Integer = 0
        Dim i As Integer = 1

        If Setting(0) = 0 Then
            Exit Sub
        End If
        i = 1
        Call LBasClear.費目_Clear(DA)
        Call Text_款Clear()
        Call Text_項Clear()
        DA.入出 = OGATA_INOUT
        DA.年度 = L年度_S.年度
        Dim str() As String
        With Kan_List
            ' An item without a colon gives a one-element array, so str(0) is the whole text and
            ' Val reads any leading number from it.
            str = Split(.SelectedItem, ":")
        End With
        Pos = UBound(str)
        If Pos >= 0 Then
            DA.款 = Val(str(0))
        End If
        If DA.款 <> 0 Then
            ' ACT_NO is 1 only during the lookup, so that 款費目_Input clears both field groups
            ' before filling them. It is set back to 0 right after, so the registration branch
            ' below is the one taken.
            ACT_NO = 1
            DA.H_LEVEL = 0
            i = 款費目_Input(DA, 0)
            ACT_NO = 0
            On Error Resume Next
            If i = 0 Then
                If ACT_NO = 0 Then
                    DA.入出 = OGATA_INOUT
                    DA.年度 = L年度_S.年度
                    DA.H_LEVEL = 1
                    Tcode2.Text = Next_Code(DA, 1)
                    If Len(Trim(Tcode2.Text)) > 0 Then
                        TName2.Focus()
                    Else
                        Tcode2.Focus()
                    End If
                Else
                    Tcode2.Focus()
                End If
            Else
                Tcode.Focus()
            End If
        End If
        ' Clearing the flag means the next click needs a fresh Enter or MouseDown.
        Setting(0) = 0
    End Sub

    ''' <summary>
    ''' Arms Kan_List_Click for the next click.
    ''' </summary>
    Private Sub Kan_List_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles Kan_List.Enter
        Setting(0) = 1
    End Sub

    Private Sub Kan_List_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Kan_List.MouseDown
        Setting(0) = 1
    End Sub

    Private Sub Kan_List_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles Kan_List.LostFocus
        Setting(0) = 0
    End Sub


    ''' <summary>
    ''' Guarded by Setting(1), the same way as Kan_List_Click. It takes 款 from Tcode and 項 from the
    ''' selected item, then looks up the record. On 0 it switches back to Kan_List and moves to
    ''' TName2; otherwise it returns to Tcode2. A 0 項 sends focus to Tcode. A 0 款 does nothing
    ''' beyond clearing the 項 fields.
    ''' </summary>
    Private Sub Kou_List_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Kou_List.Click
        Dim Pos As Integer = 0
        Dim DA As LBasType.費目_F
        Dim i As Integer = 1

        If Setting(1) = 0 Then
            Exit Sub
        End If
        i = 1
        Call LBasClear.費目_Clear(DA)
        Call Text_項Clear()
        DA.入出 = OGATA_INOUT
        DA.年度 = L年度_S.年度
        Dim str() As String
        With Tcode
            DA.款 = kanmanukiL(.Text)
        End With

        If DA.款 <> 0 Then
            With Kou_List
                str = Split(.SelectedItem, ":")
            End With
            Pos = UBound(str)
            If Pos >= 0 Then
                DA.項 = Val(str(0))
            End If
            If DA.項 <> 0 Then
                DA.H_LEVEL = 1
                i = 項費目_Input(DA, 0)
                If i = 0 Then
                    Call List_VB(0)
                    TName2.Focus()
                Else
                    Tcode2.Focus()
                End If
            Else
                Tcode.Focus()
            End If
        End If
        On Error Resume Next
        Setting(1) = 0

    End Sub
    Private Sub Kou_List_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles Kou_List.Enter
        Setting(1) = 1
    End Sub


    Private Sub Kou_List_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles Kou_List.LostFocus
        Setting(1) = 0
    End Sub

    Private Sub Kou_List_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Kou_List.MouseDown
        Setting(1) = 1
    End Sub

    ''' <summary>
    ''' Closing either picker shows Kan_List again, since List_VB(0) is the default state.
    ''' </summary>
    Private Sub KaClsButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles KaClsButton.Click
        Call List_VB(0)
    End Sub
    Private Sub KoClsButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles KoClsButton.Click
        Call List_VB(0)
    End Sub

    ''' <summary>
    ''' Copies the chosen sample name into TName and closes the sample panel. Focus moves on to
    ''' Tcode2 when a name was chosen, or back to Tcode when none was.
    ''' </summary>
    Private Sub BKan_List_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BKan_List.Click
        Dim V_Data As String
        With BKan_List
            V_Data = .SelectedItem
        End With
        With TName
            .Text = V_Data
        End With
        Call List_VB(0)
        If Len(Trim(V_Data)) > 0 Then
            Tcode2.Focus()
        Else
            Tcode.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Toggles the sample 款 name panel beside Tcode. A 款 number must be present first; otherwise
    ''' the user is prompted and focus returns to Tcode.
    ''' </summary>
    Private Sub KanButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles KanButton.Click
        If Len(Trim(Tcode.Text)) = 0 Then
            MsgBox("[費目NO.]を入力してください。", MsgBoxStyle.Exclamation, "メッセージ")
            Call List_VB(0)
            Tcode.Focus()
            Exit Sub
        End If
        If BKanPanel.Visible = False Then
            Call List_VB(2)
        Else
            Call List_VB(0)

        End If
    End Sub

    ''' <summary>
    ''' Copies the chosen sample into TName2 and goes to OKButton, or back to Tcode2 when nothing
    ''' was chosen.
    ''' </summary>
    Private Sub BKou_List_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BKou_List.Click
        Dim V_Data As String
        With BKou_List
            V_Data = .SelectedItem
        End With
        With TName2
            .Text = V_Data
        End With
        Call List_VB(0)
        If Len(Trim(V_Data)) > 0 Then
            OKButton.Focus()
        Else
            Tcode2.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Requires both codes. It then builds BKou_List from the current TName text through
    ''' LBasClear.款項費目Sample and shows the panel beside Tcode2; a second press closes it.
    ''' </summary>
    Private Sub KouButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles KouButton.Click
        Dim WkData As String = ""
        If Len(Trim(Tcode.Text)) = 0 Then
            MsgBox("[費目NO.]を入力してください。", MsgBoxStyle.Exclamation, "メッセージ")
            Call List_VB(0)
            Tcode.Focus()
            Exit Sub
        End If
        If Len(Trim(Tcode2.Text)) = 0 Then
            MsgBox("[説明NO.]を入力してください。", MsgBoxStyle.Exclamation, "メッセージ")
            Call List_VB(0)
            Tcode2.Focus()
            Exit Sub
        End If

        If BKouPanel.Visible = False Then
            WkData = Trim(TName.Text)
            Call LBasClear.款項費目Sample(WkData, BKou_List, OGATA_INOUT)
            Call List_VB(3)
        Else
            Call List_VB(0)
        End If
    End Sub

    ''' <summary>
    ''' Selects the whole amount when entered or clicked, so typing replaces it; TYosan is not a tab
    ''' stop.
    ''' </summary>
    Private Sub TYosan_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TYosan.Enter
        With TYosan
            .SelectionStart = 0
            .SelectAll()
        End With
    End Sub

    Private Sub TYosan_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TYosan.MouseDown
        With TYosan
            .SelectionStart = 0
            .SelectAll()
        End With
    End Sub

    ''' <summary>
    ''' Enter or Tab reformats the amount with kanma, where blank or non-numeric text becomes 0, and
    ''' moves focus to OKButton. Up returns to TName2.
    ''' </summary>
    Private Sub TYosan_PreviewKeyDown(ByVal sender As System.Object, _
    ByVal e As System.Windows.Forms.PreviewKeyDownEventArgs) Handles TYosan.PreviewKeyDown
        Dim Kin As Long = 0
        Dim Kanswk As Integer = 0
        If e.KeyData = Keys.Enter Or e.KeyData = Keys.Tab Then
            With TYosan
                If Len(Trim(.Text)) > 0 Then
                    If IsNumeric(.Text) Then
                        Kin = kanmanukiL(.Text)
                    End If
                End If
                .Text = kanma(Kin, .MaxLength, 0)
                e.IsInputKey = True
                OKButton.Focus()
            End With
        End If
        If e.KeyData = Keys.Up Then
            TName2.Focus()
        End If
    End Sub
End Class
