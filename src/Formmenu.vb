Public Class Formmenu
    Private Mstate As Integer = 0 'Initform画面表示要否
    Private Timestate As Integer = 0
    Private Actvestate As Integer = 0 '最初の起動の時は、０が入る
    Private MAIN_MENU As Integer = 0

    ''' <summary>
    ''' A zero year clears the box. Otherwise the year is formatted to TNendo's MaxLength of 4.
    ''' </summary>
    Private Sub 年度_Dsp(ByVal DA As LBasType.年度_F)
        With Me.TNendo
            If DA.年度 <> 0 Then
                .Text = skanma(DA.年度, .MaxLength, 0) '年度
            Else
                .Text = ""
            End If
        End With
    End Sub
    ''' <summary>
    ''' Opens the database, then reads the current fiscal year into G年度_S and shows it. Returns the
    ''' open result only: nonzero means the open failed and the year step is skipped. A failed year
    ''' read leaves TNendo unchanged and does not affect the return value.
    ''' </summary>
    Private Function File_Open() As Integer
        Dim State As Integer
        Dim Filename As String
        Dim JFlg As Integer
        Dim NFlg As Integer
        Dim Key As String

        Filename = ""
        Key = ""
        JFlg = 0

        For State = 0 To 1
            Select Case State
                Case 0 'データベースオープン
                    JFlg = JichiHDAO03_Open(Filename, 0)

                Case 1 '年度
                    Call 年度_Clear(G年度_S)
                    G年度_S.SELECT_NO = 1
                    G年度_S.NOW_FLG = 1
                    NFlg = 年度_Ginput(G年度_S)
                    ' The year is displayed only when 年度_Ginput returns 0.
                    If NFlg = 0 Then
                        Call 年度_Dsp(G年度_S)
                    End If
            End Select

            ' Checked after each step, so an open failure stops the loop before the year is read.
            If JFlg <> 0 Then
                Exit For
            End If

        Next State
        Return (JFlg)
    End Function

    ''' <summary>
    ''' Tab stops are off for every control, so the menu is driven by mouse or mnemonic only. TNendo
    ''' stays read-only.
    ''' </summary>
    Private Sub Text_Act()
        Dim Taborder As Integer = 0
        With Me.TNendo
            .Text = ""
            .TabIndex = Taborder
            .TabStop = False
            .ReadOnly = True
        End With
        Taborder = Taborder + 1
        With Me.menubutton0
            .TabIndex = Taborder
            .TabStop = False
        End With
        Taborder = Taborder + 1
        With Me.menubutton1
            .TabIndex = Taborder
            .TabStop = False
        End With
        Taborder = Taborder + 1
        With Me.menubutton2
            .TabIndex = Taborder
            .TabStop = False
        End With
        Taborder = Taborder + 1
        With Me.menubutton3
            .TabIndex = Taborder
            .TabStop = False
        End With
        Taborder = Taborder + 1
        With Me.NendoButton
            .TabIndex = Taborder
            .TabStop = False
        End With
        Taborder = Taborder + 1
        With Me.KeyButton
            .TabIndex = Taborder
            .TabStop = False
        End With
        Taborder = Taborder + 1
        With Me.Endbutton
            .TabIndex = Taborder
            .TabStop = False
        End With
        Taborder = Taborder + 1
        With Me.ManuButton
            .TabIndex = Taborder
            .TabStop = False
        End With
        Taborder = Taborder + 1
    End Sub
    ''' <summary>
    ''' A blank caption marks an unused slot. RMenu_Load gives those indices an empty case or no
    ''' case, so clicking a blank button does nothing. Captions here and cases in RMenu_Load must
    ''' stay in step by index.
    ''' </summary>
    Private Sub Menu_Set(ByVal sIndex As Integer)
        Select Case sIndex
            Case 0 '入力処理
                Me.Lbrmm.Text = "入力処理"
                Me.RMenuButton0.Text = "出納簿入力"
                Me.RMenuButton1.Text = ""
                Me.RMenuButton2.Text = "予算額(収入)入力"
                Me.RMenuButton3.Text = "予算額(支出)入力"
                Me.RMenuButton4.Text = "繰越金額入力"
                Me.RMenuButton5.Text = "次年度繰越処理"

            Case 1 '出力処理
                Me.Lbrmm.Text = "出力処理"
                Me.RMenuButton0.Text = "決算書出力"
                Me.RMenuButton1.Text = "予算書出力"
                Me.RMenuButton2.Text = ""
                Me.RMenuButton3.Text = "出納簿出力"
                Me.RMenuButton4.Text = "費目別出力(収入)"
                Me.RMenuButton5.Text = "費目別出力(支出)"

            Case 2 'マスタ保守
                Me.Lbrmm.Text = "マスタ保守"
                Me.RMenuButton0.Text = "費目マスタ(収入)保守"
                Me.RMenuButton1.Text = "費目マスタ(支出)保守"
                Me.RMenuButton2.Text = "対象年度保守"
                Me.RMenuButton3.Text = ""
                Me.RMenuButton4.Text = "自治会名称保守"
                Me.RMenuButton5.Text = "和暦保守"

            Case 3 '随時処理
                Me.Lbrmm.Text = "随時処理"
                Me.RMenuButton0.Text = "データ保存"
                Me.RMenuButton1.Text = ""
                Me.RMenuButton2.Text = ""
                Me.RMenuButton3.Text = ""
                Me.RMenuButton4.Text = ""
                Me.RMenuButton5.Text = "レポートランタイムツール"

        End Select
    End Sub
    ''' <summary>
    ''' The MAIN_MENU parameter hides the field of the same name; the click handlers pass the field.
    ''' </summary>
    Private Sub RMenu_Load(ByVal MAIN_MENU As Integer, ByVal R_MEnuNo As Integer)
        Dim JFlg As Integer
        Dim Newform As Formm02

        JFlg = 0

        Select Case MAIN_MENU
            Case 0 '入力処理
                Select Case R_MEnuNo
                    Case 0 '出納簿入力
                        Newform = New Formm02
                        Newform.ShowDialog(Me)
                    Case 1
                    Case 2 '予算額(収入)入力
                        ' OGATA_INOUT selects income (0) or expense (1) for the next screen. It
                        ' must be set before that screen is created.
                        OGATA_INOUT = 0
                        Dim Newform0 As New Form002
                        Newform0.ShowDialog(Me)
                    Case 3 '予算額(支出)入力
                        OGATA_INOUT = 1
                        Dim Newform1 As New Form002
                        Newform1.ShowDialog(Me)
                    Case 4 '繰越金額入力
                        Dim Newform3 As New Form001
                        Newform3.ShowDialog(Me)
                        ' Carry-over amounts can change the year data, so the year is reloaded and
                        ' redisplayed. The result is not checked.
                        JFlg = File_Open()
                    Case 5 '次年度繰越処理
                        Dim Newform4 As New Form003
                        Newform4.ShowDialog(Me)
                        ' The next-year carry-over can move the current year, so File_Open runs
                        ' again to refresh TNendo.
                        JFlg = File_Open()
                End Select
            Case 1 '出力処理
                Select Case R_MEnuNo
                    Case 0 '事業別決算書出力
                        Dim Newform6 As New FormP04
                        Newform6.ShowDialog(Me)
                    Case 1 '事業別予算書出力
                        Dim Newform7 As New FormP01
                        Newform7.ShowDialog(Me)
                    Case 2

                    Case 3 '出納簿出力
                        Dim Newform1 As New Formp02
                        Newform1.ShowDialog(Me)
                    Case 4 '費目別出力(収入)
                        OGATA_INOUT = 0
                        Dim Newform2 As New Formp03
                        Newform2.ShowDialog(Me)
                    Case 5 '費目別出力(支出)
                        OGATA_INOUT = 1
                        Dim Newform8 As Formp03
                        Newform8 = New Formp03
                        Newform8.ShowDialog(Me)
                End Select
            Case 2 'マスタ保守
                Select Case R_MEnuNo
                    Case 0 '費目マスタ(収入)保守
                        OGATA_INOUT = 0
                        Dim Newform1 As New Formm01
                        Newform1.ShowDialog(Me)
                    Case 1 '費目マスタ(支出)保守
                        OGATA_INOUT = 1
                        Dim Newform2 As New Formm01
                        Newform2.ShowDialog(Me)
                    Case 2 '対象年度保守'
                        Dim Newform3 As New Formm10
                        Newform3.ShowDialog(Me)
                    Case 3

                    Case 4 '自治会名称保守'
                        Dim Newform5 As New Forms02
                        Newform5.ShowDialog(Me)
                    Case 5 '和暦保守'
                        Dim Newform6 As New Forms01
                        Newform6.ShowDialog(Me)
                End Select
            Case 3 '随時処理'
                Select Case R_MEnuNo
                    Case 0 'データベースバックアップ'
                        Dim Newform0 As New LBASBackUP
                        Newform0.ShowDialog(Me)
                    Case 1

                    Case 2
                    Case 5
                        Dim MsgBack As MsgBoxResult
                        ' DefaultButton2 makes No the default, so pressing Enter declines the
                        ' setup. Cry_Read runs only on Yes.
                        MsgBack = MsgBox("レポートランタイムツール" & vbLf & _
                                "CRRedist2008_x86.msi　を" & vbLf & _
                                "セットアップします。", _
                                MsgBoxStyle.DefaultButton2 + _
                                MsgBoxStyle.Question + MsgBoxStyle.YesNo, "確認")
                        If MsgBack = MsgBoxResult.Yes Then
                            Call Cry_Read(Me)
                        End If
                End Select
        End Select
        ' Under Mono a dialog that ends with Me.Dispose() leaves the menu disabled; enable it again.
        Me.Enabled = False : Me.Enabled = True
    End Sub
    Private Sub Virjyon()
        Dim mc As System.Reflection.Assembly = System.Reflection.Assembly.GetExecutingAssembly
        Dim vs As System.Version = mc.GetName.Version
        LBVer.Text = ("Ver " + Microsoft.VisualBasic.Left(vs.ToString, 8))
    End Sub
    Private Sub Formmenu_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        ' Limits the database open and the OGATA_END release to the first time the form is shown.
        If Actvestate = 0 Then
            Dim JFlg As Integer
            JFlg = File_Open()
            Actvestate = 1
            OGATA_END = 1
        End If
    End Sub
    Private Sub Formmenu_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim LIST_MAX As Integer = 0
        Dim State As Integer = 0 'ループカウンタ
        Dim IMax As Long = 0 '費目数
        Dim LMax As Long = 0
        Dim KeyString As String = ""
        Dim Today As Date '本日日付
        ' The designer text "00000" goes through Val, so GLicense_Get receives 0 unless that label
        ' is edited. A blank label skips the call.
        If Len(Trim(LBLi.Text)) > 0 Then
            GLicense = GLicense_Get(CInt(Val(LBLi.Text)))
        End If
        Call Kihon_Dir() '作業用ディレクトリーを作成する

        Dim Key As String
        Key = "費目マスタ"
        IMax = JichiD000_Max(Key)
        ' An empty income-item master is passed to Reg_Writ as -1 instead of 0.
        If IMax = 0 Then
            IMax = -1
        End If

        Key = "出納明細"
        LMax = JichiD000_Max(Key)

        ' An empty ledger count falls back to 30, the same figure LBKey shows as the trial limit.
        If LMax = 0 Then
            LMax = 30
        End If
        Today = CDate(Format(Now, "yyyy/MM/dd"))
        Call Form_Set(Me, 2)
        MAIN_MENU = 0
        Mstate = 0 'Initform画面
        Actvestate = 0
        OGATA_OVER = 0
        OGATA_INOUT = 0
        Call Virjyon()
        ' Text_Act clears TNendo, so the year appears only once File_Open runs in Formmenu_Shown.
        Call Text_Act()
        'Initform を表示する
        If Mstate = 0 Then
            Dim Newform As New Initform
            Newform.Show()
            Newform.Dispose()
        End If
        'ライセンスキー読込み
        LIST_MAX = Reg_Read()
        ' A nonzero Reg_Read result opens the key dialog. OGATA_KEY is reset to 0 first so that
        ' only the dialog's result is tested afterwards.
        If LIST_MAX <> 0 Then
            OGATA_KEY = 0 'ライセンス違反
            Dim Newform As New FormKey
            Newform.ShowDialog(Me)
            'ライセンスキー有読込み
            If OGATA_KEY = 1 Then
                System.Windows.Forms.Application.Exit()
                Exit Sub
            End If
        End If
        ' 999 is the only value that hides the key label and button. Any other value keeps the
        ' trial notice.
        If OGATA_KEY = 999 Then
            With LBKey
                .Visible = False
            End With
            With KeyButton
                .Visible = False
            End With
        Else
            With LBKey
                .Text = "試用時の最大登録件数 [明細] " & skanma(30, 2, 0)
            End With
        End If
        OGATA_OVER = 1 'データ数オーバー

        ' The key string and counts are written back only while the key is not 999.
        If OGATA_KEY <> 999 Then
            KeyString = OGATA_KEYSTR
            LIST_MAX = Reg_Writ(KeyString, IMax, LMax)
        End If

        Call Menu_Set(0)
    End Sub

    Private Sub menubutton0_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles menubutton0.Click
        MAIN_MENU = 0
        Call Menu_Set(0)
    End Sub
    Private Sub menubutton1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles menubutton1.Click
        MAIN_MENU = 1
        Call Menu_Set(1)
    End Sub
    Private Sub menubutton2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles menubutton2.Click
        MAIN_MENU = 2
        Call Menu_Set(2)
    End Sub

    Private Sub menubutton3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles menubutton3.Click
        MAIN_MENU = 3
        Call Menu_Set(3)
    End Sub

    Private Sub RMenuButton0_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RMenuButton0.Click
        Dim R_MEnuNo As Integer = 0

        ' While OGATA_END is 0, every right-hand button ignores the click and moves focus to
        ' Endbutton. Its Enter handler then sets OGATA_END to 1, so the next click goes through.
        ' Formmenu_Shown also sets it to 1 after the first File_Open.
        If OGATA_END = 0 Then
            Call Endbutton.Focus()
            Exit Sub
        End If
        Call RMenu_Load(MAIN_MENU, R_MEnuNo)
    End Sub
    Private Sub RMenuButton1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RMenuButton1.Click
        Dim R_MEnuNo As Integer = 1

        If OGATA_END = 0 Then
            Call Endbutton.Focus()
            Exit Sub
        End If
        Call RMenu_Load(MAIN_MENU, R_MEnuNo)
    End Sub
    Private Sub RMenuButton2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RMenuButton2.Click
        Dim R_MEnuNo As Integer = 2

        If OGATA_END = 0 Then
            Call Endbutton.Focus()
            Exit Sub
        End If
        Call RMenu_Load(MAIN_MENU, R_MEnuNo)
    End Sub
    Private Sub RMenuButton3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RMenuButton3.Click
        Dim R_MEnuNo As Integer = 3

        If OGATA_END = 0 Then
            Call Endbutton.Focus()
            Exit Sub
        End If
        Call RMenu_Load(MAIN_MENU, R_MEnuNo)
    End Sub

    Private Sub RMenuButton4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RMenuButton4.Click
        Dim R_MEnuNo As Integer = 4

        If OGATA_END = 0 Then
            Call Endbutton.Focus()
            Exit Sub
        End If
        Call RMenu_Load(MAIN_MENU, R_MEnuNo)
    End Sub

    Private Sub RMenuButton5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RMenuButton5.Click
        Dim R_MEnuNo As Integer = 5

        If OGATA_END = 0 Then
            Call Endbutton.Focus()
            Exit Sub
        End If
        Call RMenu_Load(MAIN_MENU, R_MEnuNo)
    End Sub

    Private Sub Endbutton_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles Endbutton.Enter
        OGATA_END = 1
    End Sub
    Private Sub Endbutton_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles Endbutton.GotFocus
    End Sub
    Private Sub Endbutton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Endbutton.Click
        OGATA_END = 1
        System.Windows.Forms.Application.Exit()
    End Sub
    Private Sub Endbutton_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles Endbutton.LostFocus
    End Sub
    ''' <summary>
    ''' Same key flow as at load, with a thank-you message when the dialog returns 999.
    ''' </summary>
    Private Sub KeyButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles KeyButton.Click
        OGATA_KEY = 0 'ライセンス違反
        Dim Newform As New FormKey
        Newform.ShowDialog(Me)
        'ライセンスキー有読込み
        If OGATA_KEY = 1 Then
            System.Windows.Forms.Application.Exit()
            Exit Sub
        End If
        If OGATA_KEY = 999 Then
            MsgBox("有難うございます。" + vbLf + "ライセンスキー入力を確認したしました。", MsgBoxStyle.Exclamation, "メッセージ")
            With LBKey
                .Visible = False
            End With
            With KeyButton
                .Visible = False
            End With
        Else
            With LBKey
                .Text = "試用時の最大登録件数 [明細] " & skanma(30, 2, 0)
            End With
        End If
    End Sub

    Private Sub ManuButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ManuButton.Click
        Call HELP_Read(Me)
    End Sub
    Private Sub NendoButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles NendoButton.Click
        Dim Newform2 As New Formnen
        Newform2.ShowDialog(Me)
        Me.Enabled = False : Me.Enabled = True
        ' A zero year from Formnen keeps the current display. 年度_Dsp would otherwise blank the
        ' box.
        If G年度_S.年度 <> 0 Then
            Call 年度_Dsp(G年度_S)
        End If
    End Sub

End Class
