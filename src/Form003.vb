' Runs a year-rollover screen that shows the current year's period and carry-over amounts in the
' left boxes and the following year's in the R boxes, then writes them forward. When the form is
' shown, File_Open loads the current year, reconciles its carry row against the item totals
' through Data_繰越Chk, and displays both years. A failure there closes the form. OKButton_Click
' validates both periods with Inp_Chk, then runs 決算額_ACT, 費目_ADD, 年度_SET and 年度_MOV in that order,
' stopping at the first nonzero result. The shared field L年度_S holds the year the success message
' reports, and TNendo's Enter/Tab handler can replace it.
Option Strict Off
Option Explicit On

Imports System.Data.OleDb

Public Class Form003
    ''' <summary>
    ''' File_Open and TNendo's Enter/Tab handler set this. OKButton_Click reads only its 年度, for the
    ''' completion message.
    ''' </summary>
    Dim L年度_S As 年度_F

    ''' <summary>
    ''' 年度_GUPD runs twice on fresh copies of DA, first with SELECT_NO 2 and then with 1. Because DX
    ''' is re-copied each pass, the first setting does not carry into the second call. A failed first
    ''' call stops the second.
    ''' </summary>
    Private Function 年度_MOV(ByRef DA As 年度_F) As Integer
        Dim DX As 年度_F

        Dim ErrMsg As String

        ErrMsg = ""

        年度_MOV = 0

        For I = 0 To 1

            Call 年度_Clear(DX)
            DX = DA
            Select Case I
                Case 0
                    DX.SELECT_NO = 2
                    年度_MOV = 年度_GUPD(DX)

                Case 1
                    DX.SELECT_NO = 1
                    年度_MOV = 年度_GUPD(DX)

            End Select
            If 年度_MOV <> 0 Then
                Exit For
            End If
        Next

    End Function

    ''' <summary>
    ''' Builds the opening row for the next year. The three amounts are zeroed and 前年繰越額 is taken
    ''' from TJiKuri, the current year's closing carry shown on screen. 翌年繰越額 is left as the caller
    ''' set it, and a non-numeric TJiKuri leaves 前年繰越額 at 0.
    ''' </summary>
    Private Sub Data_KU(ByRef DA As 繰越_F)
        DA.前年繰越額 = 0
        DA.収入額 = 0
        DA.支出額 = 0
        With TJiKuri
            If IsNumeric(.Text) = True Then
                DA.前年繰越額 = kanmanukiL(.Text)
            End If
        End With
    End Sub

    ''' <summary>
    ''' Reads the four left-side amounts into DA. A box whose text fails IsNumeric leaves the
    ''' matching field with the value DA already had, so the result depends on DA's prior contents.
    ''' </summary>
    Private Sub Data_Copy(ByRef DA As 繰越_F)

        With TZenKuri
            If IsNumeric(.Text) = True Then
                DA.前年繰越額 = kanmanukiL(.Text)
            End If
        End With
        With TInGak
            If IsNumeric(.Text) = True Then
                DA.収入額 = kanmanukiL(.Text)
            End If
        End With
        With TOutGak
            If IsNumeric(.Text) = True Then
                DA.支出額 = kanmanukiL(.Text)
            End If
        End With
        With TJiKuri
            If IsNumeric(.Text) = True Then
                DA.翌年繰越額 = kanmanukiL(.Text)
            End If
        End With
    End Sub

    ''' <summary>
    ''' Writes the carry row for DA's year, which is the next year in OKButton_Click. DX is only a
    ''' probe: its read decides between update and insert. The values written come from DT, which
    ''' Data_KU fills from TJiKuri with zero income and expense.
    ''' </summary>
    Private Function 決算額_ACT(DA As 年度_F) As Integer
        Dim DT As 繰越_F
        Dim DX As 繰越_F
        Dim ITM As Integer

        Call 繰越_Clear(DX)
        DX.年度 = DA.年度

        Call 繰越_Clear(DT)
        DT.年度 = DX.年度

        ' Zero is treated as "row found" and selects the update path, the same convention used by
        ' every lookup in this form.
        ITM = 繰越_Ginput(DX)

        Call Data_KU(DT)

        If ITM = 0 Then
            決算額_ACT = 繰越_GUPD(DT)
        Else
            決算額_ACT = 繰越_GINS(DT)
        End If

    End Function

    ''' <summary>
    ''' Reconciles DA's year with the item totals in four steps, each of which ends the loop on a
    ''' nonzero code: read the totals into DH, compare and perhaps ask the user, rewrite this year's
    ''' carry row, then push the resulting closing carry into next year's opening carry. A result of
    ''' 99 means the user declined, which makes File_Open return nonzero and the form close.
    ''' </summary>
    Private Function Data_繰越Chk(DA As 繰越_F) As Integer
        Dim DH As 費目_F
        Dim DT As 繰越_F
        Dim ITM1 As Integer
        Dim ITM2 As Integer
        Dim DTA1 As Long

        Dim DX As 繰越_F

        ITM1 = 0
        ITM2 = 0
        DTA1 = 0

        For I = 0 To 3
            Select Case I
                Case 0
                    Call 費目_Clear(DH)
                    DH.年度 = DA.年度
                    ' The later steps read DH's 費目前年繰越額, 費目収入金額 and 費目支出金額 after this call. A
                    ' nonzero result ends the check before any write.
                    ITM1 = 年度金額_Ginput(DH)
                Case 1
                    DH.費目翌年繰越額 = DH.費目前年繰越額 + DH.費目収入金額 - DH.費目支出金額
                    ' The user is asked only when both the income and the expense totals are
                    ' nonzero. With both zero no settlement has been made and 更新 is disabled.
                    ' If one is zero, the loop goes on to rewrite the carry rows without asking.
                    ' Example: 200,000 + 800,000 - 650,000 = 350,000 against a stored 340,000
                    ' raises the question.
                    If DH.費目翌年繰越額 <> DA.翌年繰越額 And DH.費目収入金額 <> 0 And DH.費目支出金額 <> 0 Then
                        If MsgBox("繰越額に相違があります。" & vbLf _
                            & kanma(DH.費目翌年繰越額, 11, 0) & vbLf _
                            & kanma(DA.翌年繰越額, 11, 0) & vbLf _
                            & "繰越情報を更新しますか。", MsgBoxStyle.YesNo _
                            + MsgBoxStyle.Question _
                            + MsgBoxStyle.DefaultButton2, "確認") <> MsgBoxResult.Yes Then
                            ITM1 = 99
                        End If
                    ElseIf DH.費目収入金額 = 0 And DH.費目支出金額 = 0 Then
                        OKButton.Enabled = False
                        MsgBox("決算処理はされていません。", MsgBoxStyle.Exclamation, "メッセージ")
                    End If
                Case 2
                    ' An existing row keeps its stored 前年繰越額; only income and expense are replaced
                    ' by the item totals and the closing carry is recomputed. Example: stored
                    ' 100,000 with totals of 500,000 in and 450,000 out gives 150,000, which DTA1
                    ' keeps for step 3.
                    Call 繰越_Clear(DT)
                    Call 繰越_Clear(DX)

                    DT.年度 = DA.年度
                    ' The read goes into DX so that DT keeps its cleared state when the row is
                    ' absent.
                    DX = DT
                    ITM2 = 繰越_Ginput(DX)
                    If ITM2 = 0 Then
                        DT = DX
                        DT.収入額 = DH.費目収入金額
                        DT.支出額 = DH.費目支出金額
                        DT.翌年繰越額 = DT.前年繰越額 + DT.収入額 - DT.支出額
                        ITM1 = 繰越_GUPD(DT)
                    Else
                        ' With no stored row, the inserted 前年繰越額 is whatever 繰越_Clear left in DT.
                        DT.年度 = DA.年度
                        DT.収入額 = DH.費目収入金額
                        DT.支出額 = DH.費目支出金額
                        DT.翌年繰越額 = DT.前年繰越額 + DT.収入額 - DT.支出額
                        ITM1 = 繰越_GINS(DT)
                    End If
                    DTA1 = DT.翌年繰越額
                Case 3
                    Call 繰越_Clear(DT)
                    Call 繰越_Clear(DX)

                    ' For next year's row only 前年繰越額 is set, from DTA1. An existing row keeps its
                    ' other stored amounts, and a new row gets the cleared values.
                    DT.年度 = DA.年度 + 1

                    DX = DT
                    ITM2 = 繰越_Ginput(DX)
                    If ITM2 = 0 Then
                        DT = DX
                        DT.前年繰越額 = DTA1

                        ITM1 = 繰越_GUPD(DT)
                    Else
                        DT.前年繰越額 = DTA1

                        ITM1 = 繰越_GINS(DT)
                    End If
            End Select
            If ITM1 <> 0 Then
                Exit For
            End If
        Next
        Data_繰越Chk = ITM1
    End Function

    ''' <summary>
    ''' Copies each 費目マスタ row of FA's year into LA's year unless 費目_Ginput finds a match for it with
    ''' the year changed; matched target rows are left as they are. New rows get zero 予算額 and 決算額,
    ''' except carry items (前年繰越費目 nonzero), which take LA's 前年繰越額 for both. Returns 0, the code of
    ''' a failed insert, or -1 on an exception.
    ''' </summary>
    Private Function 費目_ADD(FA As 年度_F, LA As 年度_F) As Integer
        Dim DX As 費目_F
        Dim MDBDA As MDBDB_F
        Dim M_NAME1 As String
        Dim SQLTX As String
        Dim MCMD As OleDbCommand
        Dim MCNN As OleDbConnection
        Dim MRDR As OleDbDataReader
        Dim Dx1 As 費目_F
        Dim ZENKU_DA As 繰越_F
        Dim ITM As Integer

        Dim ErrMsg As String


        M_NAME1 = "費目マスタ"
        ErrMsg = ""

        Call Access_JetSET(MDBDA)

        費目_ADD = 0

        ITM = 0
        SQLTX = "SELECT *"
        SQLTX = SQLTX & " FROM " & M_NAME1
        SQLTX = SQLTX & " WHERE "
        SQLTX = SQLTX & "年度 = " & FA.年度
        ' The year is numeric, so it goes into the SQL unquoted. Ordering by 入出, 款, 項 sets the
        ' order in which rows are inserted.
        SQLTX = SQLTX & " ORDER BY 入出,款,項"

        Try
            MCNN = New OleDbConnection(MDBDA.MDB_DBConection)
            MCMD = New OleDbCommand(SQLTX, MCNN)
            ' A timeout of 0 removes the command time limit.
            MCMD.CommandTimeout = 0
            MCNN.Open()
            MRDR = MCMD.ExecuteReader()
            While MRDR.Read()
                ' Reset for each row. A found target row leaves 0 here, so the loop stops only on
                ' a failed insert.
                ITM = 0
                Call 費目_Copy(DX, MRDR)

                DX.年度 = LA.年度

                ' Dx1 is a throwaway copy for the lookup, so DX keeps the source row's values for
                ' the insert.
                Dx1 = DX
                ITM = 費目_Ginput(Dx1)
                If ITM <> 0 Then
                    If DX.前年繰越費目 = 0 Then
                        DX.予算額 = 0
                        DX.決算額 = 0
                    Else
                        ZENKU_DA.年度 = LA.年度
                        ' This read's code is overwritten by 費目_GINS below, so a missing carry row
                        ' does not stop the copy.
                        ITM = 繰越_Ginput(ZENKU_DA)
                        DX.予算額 = ZENKU_DA.前年繰越額
                        DX.決算額 = ZENKU_DA.前年繰越額
                    End If
                    ITM = 費目_GINS(DX)
                End If

                If ITM <> 0 Then
                    Exit While
                End If
            End While
            MRDR.Close()
            MCNN.Close()
            With MCMD
                .Connection = Nothing
                .Transaction = Nothing
            End With

            MDBDA.ER_String = ""
        Catch Dbex As Exception
            ITM = -1
            MDBDA.ER_String = Dbex.Message
            ' Messages containing 見つかりません or Could not find file are suppressed, but the result is
            ' still -1.
            If InStr(MDBDA.ER_String, "見つかりません") <> 0 Or InStr(MDBDA.ER_String, "Could not find file") <> 0 Then
            Else
                MessageBox.Show(MDBDA.ER_String & vbLf _
                          & " テーブル '" & M_NAME1 & " エラー", "エラー", _
                          MessageBoxButtons.OK, MessageBoxIcon.Error)
            End If
            If MRDR IsNot Nothing Then MRDR.Close()
            If MCNN IsNot Nothing Then MCNN.Close()
        End Try
        費目_ADD = ITM
    End Function

    ''' <summary>
    ''' Recomputes the R closing carry as opening + income - expense. Example: 150,000 + 0 - 0 shows
    ''' 150,000 in TJiKuriR. A non-numeric box counts as its cleared value.
    ''' </summary>
    Private Sub Keisan()
        Dim DA As 繰越_F
        Call 繰越_Clear(DA)
        With TZenKuriR
            If IsNumeric(.Text) = True Then
                DA.前年繰越額 = kanmanukiL(.Text)
            End If
        End With
        With TInGakR
            If IsNumeric(.Text) = True Then
                DA.収入額 = kanmanukiL(.Text)
            End If
        End With
        With TOutGakR
            If IsNumeric(.Text) = True Then
                DA.支出額 = kanmanukiL(.Text)
            End If
        End With

        DA.翌年繰越額 = DA.前年繰越額 + DA.収入額 - DA.支出額
        With TJiKuriR
            .Text = kanma(DA.翌年繰越額, .MaxLength, 0)
        End With
    End Sub
    ''' <summary>
    ''' Nine steps run in order, each leaving a code in Itm. The first nonzero code stops loading
    ''' and becomes the result, and Form003_Shown then closes the form. The 年度 read follows
    ''' JichiHDAO03_Open, and the 繰越 reads follow JichiHDAO04_Open.
    ''' </summary>
    Private Function File_Open() As Integer
        Dim DA As 繰越_F
        Dim DT As 年度_F
        Dim Itm As Integer
        Dim msgstr As String
        Dim pathX As String
        Dim path3 As String

        msgstr = ""
        pathX = ""
        path3 = ""

        File_Open = 0

        For I = 0 To 8
            Select Case I
                Case 0
                    Call 年度_Clear(L年度_S)
                    Itm = JichiHDAO03_Open(pathX, 0)
                Case 1
                    ' The read is keyed by SELECT_NO and NOW_FLG rather than by a year, since
                    ' L年度_S was just cleared. The 年度 it returns drives every later step.
                    L年度_S.SELECT_NO = 1
                    L年度_S.NOW_FLG = 1
                    Itm = 年度_Ginput(L年度_S)

                    If Itm <> 0 Then
                        MsgBox("対象年度を設定して下さい。", MsgBoxStyle.Exclamation, "メッセージ")
                    End If
                Case 2
                    Call 年度_Dsp(L年度_S)
                    ' 年度_DspR fills the R period boxes with the following year.
                    DT = 年度_DspR(L年度_S)
                Case 3
                    Itm = JichiHDAO04_Open(path3, 0)
                Case 4
                    Call 繰越_Clear(DA)
                    DA.年度 = L年度_S.年度
                    Itm = 繰越_Ginput(DA)

                    If Itm <> 0 Then
                        MsgBox("繰越情報を確認できません。", MsgBoxStyle.Exclamation, "メッセージ")
                    End If
                Case 5
                    Call Text_DSP(DA)
                Case 6
                    Itm = Data_繰越Chk(DA)
                    ' The check may have rewritten this year's 繰越情報, and 更新 takes TJiKuri, so it is
                    ' read and shown again.
                    If Itm = 0 Then Itm = 繰越_Ginput(DA) : Call Text_DSP(DA)

                Case 7
                    Call 繰越_Clear(DA)
                    DA.年度 = L年度_S.年度 + 1

                    Itm = 繰越_Ginput(DA)
                    ' A missing next-year row does not stop loading because this read's code is
                    ' dropped. The R boxes then show whatever DA holds after the read.
                    Itm = 0
                Case 8
                    Call Text_DSPR(DA)
            End Select
            If Itm <> 0 Then
                Exit For
            End If
        Next

        File_Open = Itm
    End Function

    ''' <summary>
    ''' Shows the four amounts in the left boxes, each formatted by kanma to the box's MaxLength.
    ''' Data_KU later reads TJiKuri back, so this display is also the source of the value 決算額_ACT
    ''' stores.
    ''' </summary>
    Private Sub Text_DSP(DA As 繰越_F)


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
    ''' Works like Text_DSP, but for the following year's R boxes.
    ''' </summary>
    Private Sub Text_DSPR(DA As 繰越_F)

        With TZenKuriR
            .Text = kanma(DA.前年繰越額, .MaxLength, 0)
        End With

        With TInGakR
            .Text = kanma(DA.収入額, .MaxLength, 0)
        End With

        With TOutGakR
            .Text = kanma(DA.支出額, .MaxLength, 0)
        End With

        With TJiKuriR
            .Text = kanma(DA.翌年繰越額, .MaxLength, 0)
        End With
    End Sub

    ''' <summary>
    ''' Empties the boxes and numbers their TabIndex in the order listed, with TabStop off
    ''' throughout. TNendo is the only box left writable, so the year is the user's one input and
    ''' code fills everything else. THani1 and THaniR are not touched here.
    ''' </summary>
    Private Sub Text_Act()

        Dim i As Integer


        i = 0

        With TNendo
            .Text = ""
            .TabIndex = i
            .TabStop = False
            .ReadOnly = False
            i = i + 1
        End With
        With THani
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
        With TZenKuri
            .Text = ""
            .TabIndex = i
            .TabStop = False
            .ReadOnly = True
            i = i + 1
        End With
        With TInGak
            .Text = ""
            .TabIndex = i
            .TabStop = False
            .ReadOnly = True
            i = i + 1
        End With
        With TOutGak
            .Text = ""
            .TabIndex = i
            .TabStop = False
            .ReadOnly = True
            i = i + 1
        End With
        With TJiKuri
            .Text = ""
            .TabIndex = i
            .TabStop = False
            .ReadOnly = True
            i = i + 1
        End With

        '------------年度後----------------------------------------
        With TNendoR
            .Text = ""
            .TabIndex = i
            .TabStop = False
            .ReadOnly = True
            i = i + 1
        End With
        With THaniR1
            .Text = ""
            .TabIndex = i
            .TabStop = False
            .ReadOnly = True
            i = i + 1
        End With
        With TZenKuriR
            .Text = ""
            .TabIndex = i
            .TabStop = False
            .ReadOnly = True
            i = i + 1
        End With
        With TInGakR
            .Text = ""
            .TabIndex = i
            .TabStop = False
            .ReadOnly = True
            i = i + 1
        End With
        With TOutGakR
            .Text = ""
            .TabIndex = i
            .TabStop = False
            .ReadOnly = True
            i = i + 1
        End With
        With TJiKuriR
            .Text = ""
            .TabIndex = i
            .TabStop = False
            .ReadOnly = True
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
        With ManuButton
            .TabIndex = i
            .TabStop = False
            i = i + 1
        End With
    End Sub


    ''' <summary>
    ''' Enables or disables OKButton and EndButton together. ManuButton is not affected.
    ''' </summary>
    Private Sub Button_VB(ByVal mode As Boolean)
        OKButton.Enabled = mode
        EndButton.Enabled = mode
    End Sub

    ''' <summary>
    ''' Validates this year's 年度, start and end (cases 0-2), then the next year's (cases 3-5),
    ''' filling FA and LA. Returns 0 when all pass, or 1 after showing the first problem. Focus
    ''' always returns to TNendo, the only writable box.
    ''' </summary>
    Private Function Inp_Chk(ByRef FA As 年度_F, ByRef LA As 年度_F) As Integer
        Dim WB As Integer
        WB = 0

        Call 年度_Clear(FA)
        For I = 0 To 6
            Select Case I
                Case 0

                    With TNendo
                        FA.年度 = 0
                        If IsNumeric(.Text) = True Then
                            FA.年度 = Val(.Text)
                        End If

                        If FA.年度 = 0 Then
                            MsgBox("年度未入力です。", MsgBoxStyle.Exclamation, "メッセージ")
                            WB = 1
                            TNendo.Focus()
                        End If
                    End With
                Case 1
                    With THani
                        If Len(Trim(.Text)) > 0 Then
                            .Text = strDate(.Text)
                        End If

                        If Len(Trim(.Text)) > 0 Then
                            FA.開始年月日 = Format(CDate(.Text), "yyyy/MM/dd")
                        End If
                        ' A start year below 1950 sets 1, but a start year that also differs from
                        ' 年度 overrides it with 2, so the mismatch message wins. Example: 年度 N with
                        ' a start in year N+1 gives 2.
                        If Val(Format(FA.開始年月日, "yyyy")) < 1950 Then
                            WB = 1
                        End If

                        If Val(Format(FA.開始年月日, "yyyy")) <> FA.年度 Then
                            WB = 2
                        End If

                        If WB <> 0 Then
                            If WB = 2 Then
                                MsgBox("対象年度と開始年に相違。" & vbLf & "確認して下さい。", MsgBoxStyle.Exclamation, "メッセージ")
                            Else
                                MsgBox("開始年月日を確認して下さい。", MsgBoxStyle.Exclamation, "メッセージ")
                            End If
                            WB = 1
                            TNendo.Focus()
                        End If
                    End With
                Case 2
                    With THani1
                        If Len(Trim(.Text)) > 0 Then
                            .Text = strDate(.Text)
                        End If

                        If Len(Trim(.Text)) > 0 Then
                            FA.終了年月日 = Format(CDate(.Text), "yyyy/MM/dd")
                        End If
                        If Val(Format(FA.終了年月日, "yyyy")) < 1950 Then
                            WB = 1
                        End If
                        ' Dates are compared as yyyyMMdd numbers, so the end must be at least one
                        ' day after the start; an equal date fails.
                        If Val(Format(FA.終了年月日, "yyyyMMdd")) <= Val(Format(FA.開始年月日, "yyyyMMdd")) Then
                            WB = 2
                        End If

                        If WB <> 0 Then
                            If WB = 2 Then
                                MsgBox("開始年月日より終了年月日が同じか小さいです。" & vbLf & "確認して下さい。", MsgBoxStyle.Exclamation, "メッセージ")
                            Else
                                MsgBox("終了年月日を確認して下さい。", MsgBoxStyle.Exclamation, "メッセージ")
                            End If
                            WB = 1
                            TNendo.Focus()
                        End If
                    End With

                Case 3

                    With TNendoR
                        LA.年度 = 0
                        If IsNumeric(.Text) = True Then
                            LA.年度 = Val(.Text)
                        End If

                        If LA.年度 = 0 Then
                            MsgBox("年度未入力です。", MsgBoxStyle.Exclamation, "メッセージ")
                            WB = 1
                            TNendo.Focus()
                        End If
                    End With
                Case 4
                    With THaniR
                        If Len(Trim(.Text)) > 0 Then
                            .Text = strDate(.Text)
                        End If

                        If Len(Trim(.Text)) > 0 Then
                            LA.開始年月日 = Format(CDate(.Text), "yyyy/MM/dd")
                        End If
                        If Val(Format(LA.開始年月日, "yyyy")) < 1950 Then
                            WB = 1
                        End If

                        If Val(Format(LA.開始年月日, "yyyy")) <> LA.年度 Then
                            WB = 2
                        End If

                        If WB <> 0 Then
                            If WB = 2 Then
                                MsgBox("対象年度と開始年に相違。" & vbLf & "確認して下さい。", MsgBoxStyle.Exclamation, "メッセージ")
                            Else
                                MsgBox("開始年月日を確認して下さい。", MsgBoxStyle.Exclamation, "メッセージ")
                            End If
                            WB = 1
                            TNendo.Focus()
                        End If
                    End With

                Case 5
                    With THaniR1
                        If Len(Trim(.Text)) > 0 Then
                            .Text = strDate(.Text)
                        End If

                        If Len(Trim(.Text)) > 0 Then
                            LA.終了年月日 = Format(CDate(.Text), "yyyy/MM/dd")
                        End If
                        If Val(Format(LA.終了年月日, "yyyy")) < 1950 Then
                            WB = 1
                        End If

                        If Val(Format(LA.終了年月日, "yyyyMMdd")) <= Val(Format(LA.開始年月日, "yyyyMMdd")) Then
                            WB = 2
                        End If

                        If WB <> 0 Then
                            If WB = 2 Then
                                MsgBox("開始年月日より終了年月日が同じか小さいです。" & vbLf & "確認して下さい。", MsgBoxStyle.Exclamation, "メッセージ")
                            Else
                                MsgBox("終了年月日を確認して下さい。", MsgBoxStyle.Exclamation, "メッセージ")
                            End If
                            WB = 1
                            TNendo.Focus()
                        End If
                    End With
            End Select
            If WB <> 0 Then
                Exit For
            End If

        Next
        Inp_Chk = WB
    End Function

    ''' <summary>
    ''' Shows the record's year and period. A date whose year is below 1950, the same floor Inp_Chk
    ''' enforces, is shown as empty.
    ''' </summary>
    Private Sub 年度_Dsp(DA As 年度_F)


        With TNendo
            .Text = skanma(DA.年度, .MaxLength, 0)
        End With

        With THani
            If Val(Format(DA.開始年月日, "yyyy")) < 1950 Then
                .Text = ""
            Else
                .Text = Format(DA.開始年月日, "yyyy/MM/dd")
            End If

        End With

        With THani1
            If Val(Format(DA.終了年月日, "yyyy")) < 1950 Then
                .Text = ""
            Else
                .Text = Format(DA.終了年月日, "yyyy/MM/dd")
            End If

        End With
    End Sub
    ''' <summary>
    ''' Builds the following year's record: 年度 + 1, with both dates passed through Hizuke_ParaSet
    ''' using the same arguments. The result is shown in the R boxes and also returned, so callers
    ''' keep the same values that were displayed.
    ''' </summary>
    Private Function 年度_DspR(DA As 年度_F) As 年度_F
        Dim Dx As 年度_F
        Call 年度_Clear(Dx)

        Dx.年度 = DA.年度 + 1

        Dx.開始年月日 = Hizuke_ParaSet(DA.開始年月日, 1, 0, 0, 0)
        Dx.終了年月日 = Hizuke_ParaSet(DA.終了年月日, 1, 0, 0, 0)

        With TNendoR
            .Text = skanma(Dx.年度, .MaxLength, 0)
        End With

        With THaniR
            If Val(Format(Dx.開始年月日, "yyyy")) < 1950 Then
                .Text = ""
            Else
                .Text = Format(Dx.開始年月日, "yyyy/MM/dd")
            End If

        End With

        With THaniR1
            If Val(Format(Dx.終了年月日, "yyyy")) < 1950 Then
                .Text = ""
            Else
                .Text = Format(Dx.終了年月日, "yyyy/MM/dd")
            End If
        End With

        年度_DspR = Dx

    End Function

    ''' <summary>
    ''' Inserts DA only when no 年度 row exists for its year. When one exists, the function returns
    ''' its default 0, so an existing year does not stop OKButton_Click.
    ''' </summary>
    Private Function 年度_SET(ByRef DA As 年度_F) As Integer
        Dim Dt As 年度_F
        Dim ITM As Integer

        Dt.年度 = DA.年度
        ITM = 年度_Ginput(Dt)
        If ITM <> 0 Then
            年度_SET = 年度_GINS(DA)
        End If
    End Function

    '******************************************************************************
    '　処理概要   : 処理終了ボタン押下時の処理
    '　           : プログラムの処理を終了する
    '　パラメータ : なし
    '　戻り値     : なし
    '******************************************************************************

    Private Sub EndButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles EndButton.Click
        Call Me.Close()
    End Sub

    '******************************************************************************
    '　処理概要   : フォームのロード時に実行する処理
    '　           : 初期処理を行う
    '　パラメータ : sender - イベント発生元コントロール
    '　           : e - イベントデータ
    '　戻り値     : なし
    '******************************************************************************
    Private Sub Form003_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Call Form_Set(Me, 2)

        Call Text_Act()
        Call Button_VB(True)

        ' The wait cursor stays on until Form003_Shown finishes File_Open.
        Me.Cursor = Cursors.WaitCursor
        Exit Sub

    End Sub

    Private Sub Form003_Shown(sender As Object, e As EventArgs) Handles MyBase.Shown
        Dim Itm As Integer
        ' File_Open runs after the form is displayed, so its message boxes appear over the visible
        ' form. A nonzero result closes the form.
        Itm = File_Open()

        Me.Cursor = Cursors.Default
        If Itm = 0 Then
            ' Errors from the Focus calls are ignored, and TNendo ends up with the focus.
            On Error Resume Next
            '------------データ入力書込み----------------------------
            TInGak.Focus()

            TNendo.Focus()
        Else
            Call Me.Close()
        End If

    End Sub

    Private Sub OKButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OKButton.Click
        ' Inp_Chk fills YDA(0) with the entered year and YDA(1) with the following year from the
        ' boxes.
        Dim YDA(1) As 年度_F

        Dim KI As Integer

        KI = 0

        Call 年度_Clear(YDA(0))
        Call 年度_Clear(YDA(1))
        If Inp_Chk(YDA(0), YDA(1)) <> 0 Then
            Exit Sub
        End If
        Me.Cursor = Cursors.WaitCursor
        Call Button_VB(False)
        ' The order matters. The next year's carry row is written before 費目_ADD reads its 前年繰越額
        ' for carry items, and the 年度 row is inserted before 年度_MOV updates it. A nonzero code
        ' stops the sequence without undoing earlier writes.
        For I = 0 To 3
            Select Case I
                Case 0

                    KI = 決算額_ACT(YDA(1))
                Case 1
                    KI = 費目_ADD(YDA(0), YDA(1))
                Case 2

                    KI = 年度_SET(YDA(1))
                Case 3
                    KI = 年度_MOV(YDA(1))
            End Select
            If KI <> 0 Then
                Exit For
            End If
        Next
        If KI = 0 Then

            ' The years come from L年度_S, which File_Open or the TNendo handler last set.
            MsgBox(L年度_S.年度 & "年度 より" & vbLf _
                   & L年度_S.年度 + 1 & "年度 への更新をしました。", MsgBoxStyle.Exclamation, "メッセージ")
        End If

        Me.Cursor = Cursors.Default
        ' The buttons come back even after a failure, and OKButton is enabled again even if
        ' Data_繰越Chk disabled it.
        Call Button_VB(True)

    End Sub

    ''' <summary>
    ''' Selecting the whole text lets a newly typed year replace the old one.
    ''' </summary>
    Private Sub TNendo_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TNendo.GotFocus

        With TNendo
            .SelectionStart = 0
            .SelectAll()
        End With

    End Sub

    ''' <summary>
    ''' On Enter or Tab, loads the typed year in four steps, any of which can stop the sequence: its
    ''' carry row into the left boxes, its 年度 row and period, a 年度_GUPD with SELECT_NO 1, then the
    ''' following year in the R boxes. Success moves focus to OKButton; a failure clears the box and
    ''' returns focus to it.
    ''' </summary>
    Private Sub TNendo_PreviewKeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.PreviewKeyDownEventArgs) Handles TNendo.PreviewKeyDown
        Dim Itm As Integer

        Dim DA As 繰越_F
        Dim SDA As 年度_F
        Dim RDA As 年度_F

        Itm = 0

        If e.KeyData = Keys.Enter Or e.KeyData = Keys.Tab Then

            With TNendo

                For I = 0 To 3
                    Select Case I
                        Case 0
                            Call 繰越_Clear(DA)
                            DA.年度 = 0
                            If IsNumeric(.Text) = True Then
                                DA.年度 = kanmanukiL(.Text)
                            End If
                            ' Preset to 1 so that a zero or non-numeric year stops the loop after
                            ' the message.
                            Itm = 1

                            If DA.年度 <> 0 Then
                                '------------データ表示----------------------------
                                .Text = skanma(DA.年度, .MaxLength, 0)
                                SDA.年度 = DA.年度
                                Itm = 繰越_Ginput(DA)
                                Call Text_DSP(DA)
                                If Itm = 0 Then
                                    ' L年度_S changes here only when the carry row exists, and at
                                    ' this point SDA carries only 年度.
                                    L年度_S = SDA
                                End If
                            Else
                                MsgBox("年度の入力を確認して下さい。", MsgBoxStyle.Exclamation, "メッセージ")
                            End If
                        Case 1
                            Call 年度_Clear(SDA)
                            SDA.年度 = DA.年度
                            Itm = 年度_Ginput(SDA)
                            ' A missing 年度 row shows the message and stops the loop, after 年度_Dsp
                            ' has displayed what the read left in SDA.
                            If Itm <> 0 Then
                                MsgBox("対象年度が未設定です。", MsgBoxStyle.Exclamation, "メッセージ")
                            End If
                            年度_Dsp(SDA)

                        Case 2
                            ' Uses the same SELECT_NO as the second pass of 年度_MOV.
                            SDA.SELECT_NO = 1
                            Itm = 年度_GUPD(SDA)


                        Case 3
                            L年度_S = SDA
                            RDA = 年度_DspR(SDA)
                            Call 繰越_Clear(DA)
                            DA.年度 = RDA.年度
                            Itm = 繰越_Ginput(DA)

                            ' As in File_Open, a missing next-year carry row is ignored.
                            Itm = 0

                            Call Text_DSPR(DA)

                    End Select

                    If Itm <> 0 Then
                        Exit For
                    End If
                Next
                ' Marking the key as input keeps Tab from being handled as navigation, so the
                ' focus call below decides where focus goes.
                e.IsInputKey = True
                If Itm = 0 Then
                    OKButton.Focus()
                Else
                    .Text = ""
                    .Focus()

                End If
            End With
        End If

    End Sub

    Private Sub ManuButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ManuButton.Click
        HELP_Read(Me)
    End Sub

End Class
