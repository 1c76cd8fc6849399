' Runs a seven-day trial check, but only when Share is True. ShareReg stores the first-run date,
' encoded by CodePW, in two registry keys under the same value name and checks that both copies
' match. It then decodes the date with DecodePW and either reports the days remaining or shows an
' expiry message and exits.
Imports System
Imports System.Security.Cryptography
Imports Microsoft.Win32


Module shareware
    Public Share As Boolean

    Sub ShareReg()
        On Error Resume Next

        If Share = False Then Exit Sub
        Dim RegKey1 As String, RegKey11 As String
        Dim RegKey2 As String, RegKey22 As String, tage
        Dim jetzt As Date, myMsg, InstallDir

        Dim reg, reg1 As RegistryKey
        reg = Registry.LocalMachine.OpenSubKey("Software", True)
        reg.CreateSubKey("Telvotra")
        InstallDir = "8"
        Dim reg2 As RegistryKey = Registry.LocalMachine.OpenSubKey("Software\Telvotra", True)
        reg1 = Registry.ClassesRoot.OpenSubKey("CLSID", True)
        reg1.CreateSubKey("{2ACAB547-4DB5-4d04-846C-486955B4C149}")
        Dim reg3 As RegistryKey = Registry.ClassesRoot.OpenSubKey("CLSID\{2ACAB547-4DB5-4d04-846C-486955B4C149}", True)

        Dim Interv As Integer = 7  'maximum Tage
        ' GetValue returns "0" when the value is absent, and that marks a first run.
        RegKey1 = reg2.GetValue(InstallDir, "0")
        RegKey11 = reg3.GetValue(InstallDir, "0")
        'check datum
        If RegKey1 = "0" Then
            ' On a first run the same encoded date goes to both keys, and both are read back so
            ' the comparison below sees identical values.
            Dim jj = CodePW(FormatDateTime(Date.Now, DateFormat.ShortDate))
            reg2.SetValue(InstallDir, jj)
            RegKey1 = CStr(reg2.GetValue(InstallDir))
            reg3.SetValue(InstallDir, jj)
            RegKey11 = CStr(reg3.GetValue(InstallDir))
        End If
        ' If the two copies differ, including the case where one is missing, control jumps
        ' straight to the expiry message.
        If RegKey1 <> RegKey11 Then GoTo 99
        Dim Eing = CDate(DecodePW(RegKey1))
        jetzt = DateAdd(DateInterval.Day, Interv, Eing)
        ' Example: with a first run on the 1st and a check on the 3rd, jetzt is the 8th and tage
        ' is 5, shown as 6 days. On the 8th tage is 0 and the message says today.
        tage = DateDiff(DateInterval.Day, Now(), jetzt, FirstDayOfWeek.Sunday, FirstWeekOfYear.Jan1)

        ' A negative tage, meaning the period has passed, or one above 7, meaning the clock is
        ' before the stored date, falls into the expiry branch.
        If tage >= 0 And tage <= Interv Then


            If Sprache = 0 Then myMsg = tage + 1 & " Tage"
            If Sprache = 1 Then myMsg = tage + 1 & " days"
            If Sprache = 0 Then
                If tage = 0 Then myMsg = " Heute"
            End If
            If Sprache = 1 Then
                If tage = 0 Then myMsg = " today"
            End If

            If Sprache = 0 Then RegKey2 = "Dies ist eine " & Interv & "-Tage-Demoversion, es sind alle Funktionen verfügbar. Sie können das Programm noch " & myMsg & " benutzen. Wenn Ihnen das Programm gefällt, dann können Sie es auf www.vendor.example kaufen."
            If Sprache = 1 Then RegKey2 = "This is a " & Interv & "-days demo version, all functions available. You still can use the program " & myMsg & ". If you like the program, then you can buy it at www.vendor.example/asp/en."
            MsgBox(RegKey2, MsgBoxStyle.Information, "Demo...")
        Else
99:
            If Sprache = 0 Then RegKey22 = "Die " & Interv & "-Tage Demo ist abgelaufen. Wenn Ihnen das Programm gefällt, dann können Sie es auf www.vendor.example kaufen."
            If Sprache = 1 Then RegKey22 = "The " & Interv & "-days demo has expired. If you like the program, then you can buy it at www.vendor.example/asp/en."
            MsgBox(RegKey22, MsgBoxStyle.Information, "Demo...")
            Application.Exit()
        End If
    End Sub

    Function DecodePW(ByVal Pw)
        Dim Wert
        Dim Decodiert As String = ""
        On Error Resume Next
        For Wert = 1 To Len(Pw)
            ' Reverses CodePW by subtracting 128 from each character code.
            Decodiert = Decodiert & Chr(Asc(Mid(Pw, Wert, 1)) - 128)
        Next
        DecodePW = Decodiert
    End Function
    Function CodePW(ByVal Pw)
        Dim Wert
        Dim Codiert As String = ""
        On Error Resume Next
        For Wert = 1 To Len(Pw)
            ' Adds 128 to each character code. DecodePW reverses this for characters below 128,
            ' such as the digits and separators of a short date.
            Codiert = Codiert & Chr(Asc(Mid(Pw, Wert, 1)) + 128)
        Next
        CodePW = Codiert
    End Function

End Module
