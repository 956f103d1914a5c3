Imports System.IO

'==============================================================================
'　　　HELP（操作マニュアル）表示とレポートランタイムのセットアップ
'==============================================================================
Module HelpBas
    Private Const HELP_File As String = "\index.html"   ' 操作マニュアル（HelpDirectry の中）
    Private Const CRY_File As String = "\CRRedist2008_x86.msi"

    ' Windows の \ 区切りをこの OS の区切りにする（Windows ではそのまま）
    Private Function OS_Path(ByVal P As String) As String
        ' Each backslash becomes the platform separator, so "\help\index.html" stays as it is on
        ' Windows and becomes "/help/index.html" where the separator is "/".
        Return Replace(P, "\", Path.DirectorySeparatorChar)
    End Function

    ''' <summary>プログラムと一緒に置いた操作マニュアルを Help.ShowHelp で表示する。無ければその旨を表示。</summary>
    Public Sub HELP_Read(ByVal F As Form)
        ' The parts are joined as plain text, and the leading backslash in HELP_File supplies the
        ' separator before the file name.
        Dim P As String = OS_Path(G_PATH & HelpDirectry & HELP_File)
        ' A missing file shows the full path that was looked for and leaves without opening
        ' anything.
        If Not File.Exists(P) Then
            MsgBox("操作マニュアルが見つかりません。" & vbLf & P, MsgBoxStyle.Exclamation, "メッセージ")
            Exit Sub
        End If
        Try
            Help.ShowHelp(F, P)
        Catch ex As Exception
            MsgBox("操作マニュアルを表示できません。" & vbLf & P & vbLf & ex.Message, MsgBoxStyle.Exclamation, "メッセージ")
        End Try
    End Sub

    ''' <summary>レポートランタイム CRRedist2008_x86.msi を msiexec /i で起動する。無ければその旨を表示。</summary>
    Public Sub Cry_Read(ByVal F As Form)
        Dim P As String = OS_Path(G_PATH & REPODirectry & CRY_File)
        If Not File.Exists(P) Then
            MsgBox("レポートランタイムツールが見つかりません。" & vbLf & P, MsgBoxStyle.Exclamation, "メッセージ")
            Exit Sub
        End If
        Try
            ' The path is wrapped in double quotes so that folder names with spaces reach msiexec
            ' as one argument.
            Dim SI As New ProcessStartInfo("msiexec", "/i """ & P & """")
            ' msiexec is started directly rather than through the shell, and any failure to start
            ' is reported with its exception message.
            SI.UseShellExecute = False
            Process.Start(SI)
        Catch ex As Exception
            MsgBox("セットアップを起動できません。" & vbLf & ex.Message, MsgBoxStyle.Exclamation, "メッセージ")
        End Try
    End Sub

End Module
