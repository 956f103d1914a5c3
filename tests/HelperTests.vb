''' <summary>HELP and the report runtime tool, which start outside programs, and the date helpers behind a date box.</summary>
Public Class HelperTests
    ''' <summary>
    ''' Points the variable Target at a log file, runs the action, then polls for the started
    ''' program's output, because it is launched without being waited for.
    ''' </summary>
    Private Shared Function Logged(Target As String, Act As Action) As String
        Dim Log As String = IO.Path.Combine(G_PATH, "called.log")
        Environment.SetEnvironmentVariable(Target, Log)
        Act()
        ' 400 tries of 50 ms give up to 20 seconds; an empty or missing log yields "".
        For I = 1 To 400
            If IO.File.Exists(Log) AndAlso IO.File.ReadAllText(Log) <> "" Then Return IO.File.ReadAllText(Log)
            Threading.Thread.Sleep(50)
        Next
        Return ""
    End Function

    <Fact>
    Public Sub HelpShowsTheManualOrSaysItIsMissing()
        FreshData()
        Dim Viewer As String = IO.Path.Combine(G_PATH, "viewer.sh")
        ' A shell script that writes its arguments to the file named by VIEWER_LOG, made
        ' executable so it can be started as the help viewer.
        IO.File.WriteAllText(Viewer, "#!/bin/sh" & vbLf & "echo ""$@"" > ""$VIEWER_LOG""" & vbLf)
        Diagnostics.Process.Start("chmod", "+x " & Viewer).WaitForExit()
        Environment.SetEnvironmentVariable("MONO_HELP_VIEWER", Viewer)
        Using F As New Forms02
            HELP_Read(F)
            Assert.Contains("操作マニュアルが見つかりません。", Messages(0))
            ' The first call ran against the fresh data folder with no manual; the test binaries'
            ' folder is expected to hold Jichi/HELP/index.html.
            G_PATH = AppDomain.CurrentDomain.BaseDirectory.TrimEnd("/"c)
            Dim Shown = Logged("VIEWER_LOG", Sub() HELP_Read(F))
            Assert.Contains("Jichi/HELP/index.html", Shown)
        End Using
        ' The single message is the first call's; the second call, which finds the manual, shows
        ' none.
        Assert.Single(Messages)
    End Sub

    <Fact>
    Public Sub TheRuntimeToolIsInstalledOrSaidToBeMissing()
        FreshData()
        Using F As New Formmenu
            Cry_Read(F)
            Assert.Contains("レポートランタイムツールが見つかりません。", Messages(0))
            IO.Directory.CreateDirectory(IO.Path.Combine(G_PATH, "CryRepo"))
            ' An empty file is enough, since only its presence and the path passed to the
            ' installer are checked.
            IO.File.WriteAllText(IO.Path.Combine(G_PATH, "CryRepo", "CRRedist2008_x86.msi"), "")
            Dim Asked = Logged("MSIEXEC_LOG", Sub() Cry_Read(F))
            Assert.Contains("/i", Asked)
            Assert.Contains("CryRepo/CRRedist2008_x86.msi", Asked)
        End Using
        Assert.Single(Messages)
    End Sub
    <Fact>
    Public Sub AStartDateTypedAsDigitsFillsTheEndOneYearLessADay()
        FreshData()
        Using F As New Formm10
            F.Show()
            Ui.Handle(F, "NewButton_Click")
            F.TStnendo.Text = "20240401"
            F.Tednendo.Text = ""
            Ui.Handle(F, "TStnendo_PreviewKeyDown", New PreviewKeyDownEventArgs(Keys.Return))
            ' Eight digits are read as yyyyMMdd, and the end becomes one year later less a day:
            ' 2024/04/01 gives 2025/03/31.
            Assert.Equal(#2024/04/01#, CDate(F.TStnendo.Text))
            Assert.Equal(#2025/03/31#, CDate(F.Tednendo.Text))
        End Using
        Assert.Empty(Messages)
    End Sub
End Class
