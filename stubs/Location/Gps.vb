' Stand-in for the handheld's GPS driver object (GPS Intermediate Driver sample library), which
' no package registry serves. It reads the NMEA sentences (GGA, RMC, GSV) of the file that the
' environment variable GPSID_NMEA names and returns the newest position found there.
Imports System.Globalization
Imports System.IO

Namespace Microsoft.WindowsMobile.Samples.Location

    Public Class GpsPosition
        Public Latitude As Double
        Public Longitude As Double
        ''' <summary>Knots.</summary>
        Public Speed As Double
        Public SeaLevelAltitude As Double
        Public SeaLevelAltitudeValid As Boolean
        Public EllipsoidAltitude As Double
        Public EllipsoidAltitudeValid As Boolean
        ''' <summary>UTC.</summary>
        Public Time As DateTime
        Public SatelliteCount As Integer
        Public SatellitesInViewCount As Integer
    End Class

    Public Class Gps
        Private datei As String

        Public Sub Open()
            datei = Environment.GetEnvironmentVariable("GPSID_NMEA")
        End Sub

        Public Sub Close()
            datei = Nothing
        End Sub

        ''' <summary>
        ''' Each sentence overwrites the fields it carries, so the last one of each kind wins. An
        ''' empty position comes back while the driver is closed or the file cannot be read.
        ''' </summary>
        Public Function GetPosition() As GpsPosition
            Dim p As New GpsPosition
            If String.IsNullOrEmpty(datei) OrElse Not File.Exists(datei) Then Return p
            For Each zeile In File.ReadAllLines(datei)
                Dim f = zeile.Split("*"c)(0).Split(","c)
                If f(0).EndsWith("GGA") AndAlso f.Length > 11 AndAlso f(6) <> "0" AndAlso f(9) <> "" Then
                    p.Latitude = Grad(f(2), f(3))
                    p.Longitude = Grad(f(4), f(5))
                    p.SatelliteCount = Integer.Parse(f(7))
                    ' A receiver without a geoid model leaves the separation empty and gives the
                    ' height above the ellipsoid.
                    p.SeaLevelAltitudeValid = f(11) <> ""
                    p.SeaLevelAltitude = If(p.SeaLevelAltitudeValid, Zahl(f(9)), 0)
                    p.EllipsoidAltitude = Zahl(f(9)) + If(p.SeaLevelAltitudeValid, Zahl(f(11)), 0)
                    p.EllipsoidAltitudeValid = True
                ElseIf f(0).EndsWith("RMC") AndAlso f.Length > 9 AndAlso f(2) = "A" Then
                    p.Latitude = Grad(f(3), f(4))
                    p.Longitude = Grad(f(5), f(6))
                    p.Speed = Zahl(f(7))
                    p.Time = DateTime.ParseExact(f(9) & f(1).Split("."c)(0), "ddMMyyHHmmss", CultureInfo.InvariantCulture, DateTimeStyles.AssumeUniversal Or DateTimeStyles.AdjustToUniversal)
                ElseIf f(0).EndsWith("GSV") AndAlso f.Length > 3 Then
                    p.SatellitesInViewCount = Integer.Parse(f(3))
                End If
            Next
            Return p
        End Function

        Private Shared Function Zahl(ByVal s As String) As Double
            Return Double.Parse(s, CultureInfo.InvariantCulture)
        End Function

        ''' <summary>NMEA (d)ddmm.mmmm and its hemisphere to signed degrees.</summary>
        Private Shared Function Grad(ByVal wert As String, ByVal seite As String) As Double
            Dim punkt = wert.IndexOf("."c)
            Dim g = Zahl(wert.Substring(0, punkt - 2)) + Zahl(wert.Substring(punkt - 2)) / 60
            Return If(seite = "S" OrElse seite = "W", -g, g)
        End Function
    End Class

End Namespace
