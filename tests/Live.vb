Imports System.Globalization
Imports System.Threading

''' <summary>
''' The receiver stand-in (stubs/gpsfeed.sh) feeds stubs/track.nmea to /tmp/gpstest and
''' tests/sued.nmea to /tmp/gpssued while the tests run, as `make test` starts it.
''' </summary>
Public Class Live
    Inherits Helfer

    ''' <summary>
    ''' The track file is reached from the output folder, four levels up.
    ''' </summary>
    Private ReadOnly track As String = apath() & "../../../../stubs/track.nmea"

    <Theory>
    <InlineData("en-US", "Lat: 48.11", "Altitude: 6", "12/15/2026")>
    <InlineData("de-DE", "Breite: 48,11", "Höhe: 6", "15.12.2026")>
    Public Sub SerialReceiver_showsHeightWithOffsetPositionAndSatellites(ByVal kultur As String, ByVal breite As String, ByVal hoehe As String, ByVal datum As String)
        Thread.CurrentThread.CurrentCulture = New CultureInfo(kultur)
        Thread.CurrentThread.CurrentUICulture = New CultureInfo(kultur)
        ' The track's heights are 545 to 557 m.
        comport = "/tmp/gpstest" : checkport = False : hhh = 100
        Starte()
        ' The wait is up to 40 s because the feed delivers sentences over time.
        Assert.True(Warte(Function() f.max >= 645, 40))
        ' The label shows satellites in use over satellites in view.
        Assert.Equal("S: 8/12", f.Label4.Text)
        Assert.Contains(breite, f.Label3.Text)
        Assert.Contains(hoehe, f.Label3.Text)
        Assert.Contains(datum, f.Label3.Text)
        Assert.InRange(f.max, 645, 657)
        Assert.True(sx)
    End Sub

    <Fact>
    Public Sub SerialReceiver_showsSouthAndWestAsNegativeAndTheOffsetInFeet()
        ' The position is 33.45 S, 70.67 W at 500 m, and 600 m are 1969 ft.
        comport = "/tmp/gpssued" : checkport = False : hhh = 100 : m6 = True
        Starte()
        Assert.True(Warte(Function() f.Label3.Text.Contains("Altitude: 1969 ft."), 40))
        Assert.Contains("Lat: -33.45", f.Label3.Text)
        Assert.Contains("Lon: -70.66", f.Label3.Text)
        Assert.Equal(IO.Ports.StopBits.One, gps1.StopBits)
    End Sub

    <Fact>
    Public Sub Driver_showsTheNewestPositionOfTheTrack()
        Environment.SetEnvironmentVariable("GPSID_NMEA", track)
        hhh = 100
        Starte()
        ' The result is ignored here, because the next assert reports the failure with the label's
        ' actual text.
        Warte(Function() f.Label4.Text = "S: 8/11")
        Assert.Equal("S: 8/11", f.Label4.Text)
        Assert.Contains("Lat: 48.118, Lon: 11.517", f.Label3.Text)
        ' The speed is the RMC knots converted to km/h, so about 3.89 kn × 1.852 ≈ 7.2.
        Assert.Contains("Altitude: 650m Speed: 7.2 km/h", f.Label3.Text)
    End Sub

    <Fact>
    Public Sub Driver_showsTheEllipsoidHeightWhereTheSeaLevelHeightIsNotValid()
        Dim datei = Path.GetTempFileName()
        ' The geoid separation field is empty, so the sea-level height is marked invalid and only
        ' the ellipsoid height of 600.0 is valid. There is no GSV sentence, so satellites in view
        ' stay 0, giving "S: 5/0".
        File.WriteAllText(datei, "$GPGGA,123519.00,4807.0380,N,01131.0000,E,1,05,0.9,600.0,M,,M,,*00" & vbLf)
        Environment.SetEnvironmentVariable("GPSID_NMEA", datei)
        Starte()
        Assert.True(Warte(Function() f.Label4.Text = "S: 5/0"))
        ' hhh is still 0 from Helfer, so 600 shows unchanged.
        Assert.Contains("Altitude: 600m", f.Label3.Text)
        File.Delete(datei)
    End Sub
End Class
