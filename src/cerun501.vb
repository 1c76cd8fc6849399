Imports System.IO
Imports Microsoft.WindowsMobile.Samples.Location

Module cerun501
    Public app As String, exe As String, ver As String
    Public Pfad As String
    Public Sprache As Integer
    Public color2 As Color
    Public m6 As Boolean
    Public f6 As String
    Public schritt As Integer
    Public land As String
    Public nn As Integer
    Public latx As String, lonx As String
    Public f1 As Form1
    Public l8 As Label
    Public tx1 As Timer, tx2 As Timer
    Public gps As New Gps
    ' The handheld screens with their own layouts; any other screen gets the 240 px layout.
    Public vga As Boolean = Bildschirm(480, 640) Or Bildschirm(640, 480)
    Public v480 As Boolean = Bildschirm(480, 480)
    Public s320 As Boolean = Bildschirm(320, 320)

    Function Bildschirm(ByVal w As Integer, ByVal h As Integer) As Boolean
        Return Screen.PrimaryScreen.Bounds.Width = w And Screen.PrimaryScreen.Bounds.Height = h
    End Function

    ''' <summary>
    ''' The program's folder with a trailing separator; settings.txt is kept there.
    ''' </summary>
    Function apath() As String
        Return Path.GetDirectoryName(Reflection.Assembly.GetExecutingAssembly().Location) & Path.DirectorySeparatorChar
    End Function

    ''' <summary>
    ''' 0 German, 1 English.
    ''' </summary>
    Sub readSprache()
        If Globalization.CultureInfo.CurrentUICulture.TwoLetterISOLanguageName = "de" Then Sprache = 0 Else Sprache = 1
    End Sub

    ''' <summary>
    ''' f6 holds the colour's name as the colour dialog sets it; white until one was chosen.
    ''' </summary>
    Sub lesencolor()
        If f6 = "" Then color2 = Color.White Else color2 = Color.FromName(f6)
    End Sub

    ''' <summary>
    ''' n is the handheld's sound type, such as MsgBoxStyle.Information; the desktop has one beep.
    ''' </summary>
    Sub msgBeep(ByVal n As Integer)
        Beep()
    End Sub

    Sub noOff()
        ' A desktop has no idle timer of the handheld's kind to reset.
    End Sub

    Sub Programminfo()
        MsgBox(app & l & "Version " & ver, MsgBoxStyle.Information, "Info")
    End Sub

    Sub openInternet(ByVal url As String)
        Shellx("xdg-open", url)
    End Sub

    Sub mailTorvirel()
        openInternet("mailto:info@vendor.example")
    End Sub

    Sub wwwTorvirel()
        If Sprache = 1 Then openInternet("http://www.vendor.example/asp/en") Else openInternet("http://www.vendor.example")
    End Sub

    Sub Shellx(ByVal datei As String, ByVal args As String)
        Process.Start(datei, args)
    End Sub
End Module
