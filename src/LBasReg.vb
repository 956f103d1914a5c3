Imports Microsoft.Win32
Module LBASReg
'==============================================================================
'　　　レジストリアクセス
'==============================================================================
    Function Reg_Writ(ByVal KeyNO As String, ByVal Lhimok As Long, ByVal Lmeisai As Long) As Integer
        ' Saves the key string under HKCU Software\WinJichi\webhws and, when the key differs from
        ' GLicense, saves any limit that is still 0 in memory. s1 is never changed, so the
        ' function always returns 0.
        Dim A1 As String
        Dim WW As Integer = 0
        Dim R1 As RegistryKey
        Dim s1 As Integer = 0
        Const RName As String = "Software\WinJichi\webhws"
        WW = 0
        A1 = ""
        R1 = Registry.CurrentUser.CreateSubKey(RName)
        ' A blank or all-space KeyNO is stored as "GKEY"; otherwise its trimmed text is stored.
        A1 = "GKEY"
        If Len(Trim(KeyNO)) > 0 Then
            A1 = Trim(KeyNO)
        End If
        R1.SetValue("jichivb", A1)

        ' Only a key that differs from GLicense writes limits. OGATAMAXHIMOKU becomes -1 and
        ' OGATAMAXMEISA becomes Lmeisai, but each only if it is still 0, and each new value is
        ' also saved to the registry.
        If Trim(A1) <> GLicense Then
            If OGATAMAXHIMOKU = 0 Then
                OGATAMAXHIMOKU = -1
                R1.SetValue("GKEYHIMOK", OGATAMAXHIMOKU)
            End If
            If OGATAMAXMEISA = 0 Then
                OGATAMAXMEISA = Lmeisai
                R1.SetValue("GKEYMEISAI", OGATAMAXMEISA)
            End If
        End If

        R1.Close()

        Return s1
    End Function

    ''' <summary>
    ''' Loads the key string and the limits from the same registry key into globals. If the key is
    ''' missing, it returns 1 and leaves the globals untouched; otherwise it returns 0.
    ''' </summary>
    Function Reg_Read() As Integer
        Dim objKEY As RegistryKey
        Dim s1 As Integer = 0

        Const RName As String = "Software\WinJichi\webhws"
        objKEY = Registry.CurrentUser.OpenSubKey(RName, False)
        If objKEY Is Nothing Then
            s1 = 1
            Return s1
        End If

        Dim A1 As String = DirectCast(objKEY.GetValue("jichivb"), String)
        OGATA_KEYSTR = A1
        ' A key equal to GLicense sets OGATA_KEY to 999 and both limits to -1. Any other key sets
        ' OGATA_KEY to 99 and reads the limits from GKEYHIMOK and GKEYMEISAI, where CLng turns a
        ' missing value into 0.
        If Trim(OGATA_KEYSTR) = GLicense Then
            OGATA_KEY = 999
            OGATAMAXHIMOKU = -1
            OGATAMAXMEISA = -1
        Else

            OGATAMAXHIMOKU = CLng(objKEY.GetValue("GKEYHIMOK"))
            OGATAMAXMEISA = CLng(objKEY.GetValue("GKEYMEISAI"))
            OGATA_KEY = 99
        End If

        ' レジストリキーを閉じる
        objKEY.Close()

        Return s1

    End Function

End Module
