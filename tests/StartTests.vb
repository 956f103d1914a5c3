Imports Microsoft.Win32
''' <summary>The first start, the licence dialog and the backup.</summary>
Public Class StartTests
    Private Shared Sub ForgetLicence()
        ' Deleting the key tree, with False so a missing key raises nothing, makes the next start
        ' behave as unlicensed.
        Registry.CurrentUser.DeleteSubKeyTree("Software\WinJichi", False)
    End Sub

    <Fact>
    Public Sub FirstStartCreatesTheDatabasesAndAsksForTheKey()
        ' FreshData(False) skips InitApplication, so opening the menu must create the databases
        ' itself; the six eras checked afterwards come from that start.
        FreshData(False)
        ForgetLicence()
        Dim Shown As String = ""
        ' OnForm records which modal form appeared and presses its trial button so the menu can
        ' finish loading.
        OnForm = Sub(f)
                     Shown = f.GetType().Name
                     Ui.Handle(f, "TrialButton_Click")
                 End Sub
        Using F As New Formmenu
            F.Show()
            Assert.Equal("FormKey", Shown)
            Assert.Equal("試用時の最大登録件数 [明細] 30", F.LBKey.Text)
            Assert.True(F.KeyButton.Visible)
            Assert.Equal("", F.TNendo.Text)
            ' menubutton3 relabels the side buttons, from データ保存 to レポートランタイムツール.
            Ui.Handle(F, "menubutton3_Click")
            Assert.Equal("データ保存", F.RMenuButton0.Text)
            Assert.Equal("レポートランタイムツール", F.RMenuButton5.Text)
        End Using
        Assert.Equal(6, Rows("SELECT * FROM 和暦マスタ").Count)
        Assert.Empty(Rows("SELECT * FROM 対象年度"))
        Assert.Empty(Messages)
        ' a second start goes straight to the menu
        Shown = ""
        Using F As New Formmenu
            F.Show()
            ' The second start shows no modal form, so the key dialog came only with the first.
            Assert.Equal("", Shown)
        End Using
        Assert.Equal(6, Rows("SELECT * FROM 和暦マスタ").Count)
    End Sub

    <Fact>
    Public Sub AWrongKeyIsRefusedAndTheTrialGoesOn()
        FreshData()
        OGATA_KEY = 0
        Using F As New FormKey
            F.Show()
            F.TKey.Text = "ABCD-EFGH-IJKL-MNOP-QRST"
            ' A wrong key leaves OGATA_KEY at 0 and the dialog open; EndButton then sets it to 1.
            Ui.Handle(F, "OKButton_Click")
            Assert.Contains("ライセンスキーが違います。" & vbLf & "確認して下さい。", Messages)
            Assert.Equal(0, OGATA_KEY)
            Assert.True(F.Visible)
            Ui.Handle(F, "EndButton_Click")
            Assert.Equal(1, OGATA_KEY)
        End Using
    End Sub

    <Fact>
    Public Sub TheBackupCopiesTheDatabaseAndRemembersWhere()
        FreshData()
        Dim Dest As String = IO.Path.Combine(G_PATH, "save")
        IO.Directory.CreateDirectory(Dest)
        Using F As New LBASBackUP
            F.Show()
            F.TSaki.Text = ""
            ' An empty destination is refused with a message before anything is copied.
            Ui.Handle(F, "OKButton_Click")
            Assert.Contains("保存先フォルダを確認して下さい。", Messages)
            F.TSaki.Text = Dest
            Ui.Handle(F, "OKButton_Click")
        End Using
        Assert.True(IO.File.Exists(IO.Path.Combine(Dest, "自治会管理.mdb")))
        ' A new backup form shows the folder used last time.
        Using F As New LBASBackUP
            F.Show()
            Assert.Equal(Dest, F.TSaki.Text)
        End Using
    End Sub
End Class
