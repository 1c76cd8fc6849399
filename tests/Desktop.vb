Imports Microsoft.Win32

''' <summary>
''' Stands a program of its own where the desktop's opener and the maps program would be; each
''' writes what it was handed to a file.
''' </summary>
Public Class Desktop
    Inherits Helfer

    Private ReadOnly ordner As String = Directory.CreateDirectory(Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())).FullName

    Private Function Programm(ByVal name As String) As String
        Dim datei = Path.Combine(ordner, name)
        ' The shell script appends its arguments as one line to name.log, so the test sees both
        ' that it ran and what it was given.
        File.WriteAllText(datei, "#!/bin/sh" & vbLf & "echo ""$*"" >> """ & datei & ".log""" & vbLf)
        ' The script must be executable before the program starts it.
        Process.Start("chmod", "+x """ & datei & """").WaitForExit()
        Return datei & ".log"
    End Function

    <Fact>
    Public Sub GoogleMaps_startsTheRegisteredMapsProgram()
        Dim log = Programm("googlemaps.exe")
        Registry.LocalMachine.CreateSubKey("Software\Apps\Google Maps").SetValue("InstallDir", ordner)
        Starte()
        lat = 48.1 : lon = 11.5
        f.MenuItem17.PerformClick()
        Registry.LocalMachine.DeleteSubKey("Software\Apps\Google Maps")
        Assert.True(Warte(Function() File.Exists(log)))
        ' latx is formatted from lat under the en-US culture set by Helfer.
        Assert.Equal("48.1", latx)
    End Sub

    <Fact>
    Public Sub ProgramInfo_showsNameAndVersion()
        Starte()
        Dim text As String = Nothing
        ' Mono's message box keeps its text in this field.
        ImDialog(Of Form)(Sub(d) text = d.GetType().GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(d))
        f.MenuItem9.PerformClick()
        Assert.Equal("GPS Altimeter" & vbCrLf & "Version 1.9.1", text)
    End Sub

    <Fact>
    Public Sub MailAndWebSite_reachTheDesktopsOpener()
        Dim log = Programm("xdg-open")
        Environment.SetEnvironmentVariable("PATH", ordner & ":" & Environment.GetEnvironmentVariable("PATH"))
        Starte()
        f.MenuItem10.PerformClick()
        f.MenuItem11.PerformClick()
        Assert.True(Warte(Function() File.Exists(log) AndAlso File.ReadAllLines(log).Length = 2))
        ' The lines are sorted because the two starts may finish and write in either order.
        Assert.Equal({"http://www.vendor.example/asp/en", "mailto:info@vendor.example"}, File.ReadAllLines(log).OrderBy(Function(z) z))
    End Sub
End Class
