' Holds a GPS reader's shared state as module-level fields and fills that state from NMEA
' sentences read on a serial port. gpsstart must run first, because it opens gps1 and stores in kk
' the decimal separator that getdata depends on. getdata parses RMC lines into data, which gives
' the position, speed and local time in timex, and GGA lines into datb. absenderlesen and
' absenderspeichern keep a fixed list of fields in settings.txt. googlemaps uses lat and lon to
' open a map page.
Imports System.IO
Imports System.Reflection
Imports Microsoft.Win32

Module gpscom
    Public prog = "GPS Höhenmesser"
    Public gx As String
    Public timex As Date
    Public l As String = vbCrLf
    Public maxcount
    Public kk As String
    Public start, ende
    Public gps1 As New IO.Ports.SerialPort
    ''' <summary>
    ''' Holds the fields of the last parsed RMC sentence. Split replaces the whole array, so its
    ''' length follows the sentence and not the declared size.
    ''' </summary>
    Public data(24) As String
    ''' <summary>
    ''' Holds the fields of the last GGA sentence, with index 9 rewritten by getdata.
    ''' </summary>
    Public datb(24) As String
    Public daty(2)
    Public datz(2)
    Public lat As Double
    Public lon As Double
    Public lat2 As Double
    Public lon2 As Double
    Public lat0 As Double
    Public lon0 As Double
    Public lat1 As Double
    Public lon1 As Double
    Public lat3 As Double
    Public lon3 As Double
    Public km As Double
    Public km2 As Double
    Public kmx1 As Double
    Public kmx2 As Double
    Public absender As String, smstomail As String, comport As String
    Public oldnumber As String, httpkey As String
    Public picold As Image
    Public pid As Integer
    Public ansicht As Integer
    Public ll As Integer
    Public comindex As Integer
    Public hhh As Integer
    Public r1 As Boolean
    Public r2 As Boolean
    Public c1 As Boolean
    Public edit As Boolean
    Public sx As Boolean
    Public cx As Boolean
    Public lx As Boolean
    Public checkport As Boolean
    Public ty1 As Boolean
    Public ty2 As Boolean

    Sub gpsstart(ByVal port)
        On Error Resume Next
        ' With no port chosen, the name would stay SerialPort's default and that port would open.
        If port = "" Then Exit Sub
        gps1.PortName = port
        ' ReadLine in getdata and getgps waits at most 5000 ms before it raises a timeout, and On
        ' Error Resume Next skips that timeout.
        gps1.ReadTimeout = 5000
        gps1.BaudRate = 57600
        gps1.DataBits = 8
        gps1.Parity = IO.Ports.Parity.None
        gps1.Handshake = IO.Ports.Handshake.None
        gps1.StopBits = IO.Ports.StopBits.One
        gps1.Open()
        ' getdata replaces the dots in a sentence with this separator, so CDbl and FormatNumber
        ' parse the numbers under a culture that uses a decimal comma.
        kk = Globalization.CultureInfo.CurrentCulture.NumberFormat.CurrencyDecimalSeparator
    End Sub
    Sub getdata()
        On Error Resume Next
        Dim b As Object, c As String
        ' Reads ten lines per call. A later sentence of the same kind overwrites the values taken
        ' from an earlier one.
        For b = 1 To 10
            c = gps1.ReadLine
            cerun501.l8.Text = c.Length
            If InStr(c, "RMC") > 0 Then
                data = c.Split(",")
                daty = data(3).Split(".")
                If daty(0) <> "" Then
                    ' Converts ddmm.mmmm into decimal degrees and expects four digits after the
                    ' point. For example, "4807.1234" gives 48 + 071234/600000 = 48.11872333.
                    data(3) = FormatNumber((CDbl(Mid(daty(0), 1, 2)) + ((CDbl(Mid(daty(0), 3, 2) & daty(1)) / 600000))), 8)
                    datz = data(5).Split(".")
                    ' Longitude works the same way with three degree digits. For example,
                    ' "01131.0000" gives 11 + 310000/600000 = 11.51666667.
                    data(5) = FormatNumber((CDbl(Mid(datz(0), 1, 3)) + ((CDbl(Mid(datz(0), 4, 2) & datz(1)) / 600000))), 8)
                    ' South and west are negative.
                    If data(4) = "S" Then data(3) = "-" & data(3)
                    If data(6) = "W" Then data(5) = "-" & data(5)
                    ' RMC field 7 is the speed over ground in knots, parsed with the local
                    ' separator.
                    data(7) = CDbl(Replace(data(7), ".", kk))
                    data(1) = (Mid(data(1), 1, 2) & ":" & Mid(data(1), 3, 2) & ":" & Mid(data(1), 5, 2))
                    ' The date field is in ddmmyy order, so its parts are passed to DateSerial as
                    ' year, month and day.
                    data(9) = DateSerial(CInt(Mid(data(9), 5, 2)), CInt(Mid(data(9), 3, 2)), CInt(Mid(data(9), 1, 2)))
                    ' RMC time is UTC, and the combined date and time is shifted to local time.
                    timex = TimeZone.CurrentTimeZone.ToLocalTime(data(9) & " " & data(1))
                    daty(0) = ""
                End If
            End If
            If InStr(c, "GGA") > 0 Then
                datb = c.Split(",")
                ' GGA field 9 is the altitude above mean sea level, rounded here to one decimal.
                datb(9) = FormatNumber(Replace(datb(9), ".", kk), 1)
            End If
        Next
    End Sub

    Sub absenderlesen()
        On Error Resume Next
        Pfad = apath()
        Dim meineDatei As StreamReader
        Dim st = (Pfad & "settings.txt")
        ' Reads 14 values in exactly the order absenderspeichern writes them. With a missing or
        ' short file, each failing line is skipped, so the fields it would set keep their previous
        ' values.
        meineDatei = New StreamReader(st, System.Text.Encoding.Default)
        absender = meineDatei.ReadLine
        comport = meineDatei.ReadLine
        smstomail = meineDatei.ReadLine
        checkport = meineDatei.ReadLine
        httpkey = meineDatei.ReadLine
        land = meineDatei.ReadLine
        m6 = meineDatei.ReadLine
        km = meineDatei.ReadLine
        f6 = meineDatei.ReadLine
        kmx1 = meineDatei.ReadLine
        kmx2 = meineDatei.ReadLine
        comindex = meineDatei.ReadLine
        hhh = meineDatei.ReadLine
        schritt = meineDatei.ReadLine
        meineDatei.Close()
    End Sub
    '----------------------------------------------------
    Sub absenderspeichern()
        On Error Resume Next
        Pfad = apath()
        Dim DATEI As StreamWriter
        Dim st = (Pfad & "settings.txt")
        ' CreateText overwrites settings.txt on every save, which makes the line order below the
        ' file format.
        DATEI = File.CreateText(st)
        DATEI.WriteLine(absender)
        DATEI.WriteLine(comport)
        DATEI.WriteLine(smstomail)
        DATEI.WriteLine(checkport)
        DATEI.WriteLine(httpkey)
        DATEI.WriteLine(land)
        DATEI.WriteLine(m6)
        DATEI.WriteLine(km)
        DATEI.WriteLine(f6)
        DATEI.WriteLine(kmx1)
        DATEI.WriteLine(kmx2)
        DATEI.WriteLine(comindex)
        DATEI.WriteLine(hhh)
        DATEI.WriteLine(schritt)
        DATEI.Flush()
        DATEI.Close()
    End Sub
    '----------------------------------------------------
    Class ThreadWork
        Public Shared Sub getgps()
            ' Blocks until a line arrives or the 5000 ms timeout passes.
            gx = gps1.ReadLine
        End Sub
    End Class
    Sub googlemaps(ByVal webbrowser As WebBrowser)
        On Error Resume Next
        ' If this key is missing, key is Nothing and the next calls fail and are skipped. datei
        ' then becomes "\googlemaps.exe", which leads to the download prompt.
        Dim key As RegistryKey = Registry.LocalMachine.OpenSubKey("Software\Apps\Google Maps", False)
        Dim InstallDir = key.GetValue("InstallDir")
        key.Close()
        Dim datei = InstallDir & "\googlemaps.exe"
        If File.Exists(datei) Then
            cerun501.Shellx(datei, "")
        Else
            If Sprache = 0 Then
                MsgBox("Google Maps nicht gefunden. Sie können jetzt Goggle Maps herunterladen...")
                openInternet("http://www.google.de/gmm")
            Else
                If Sprache = 1 Then MsgBox("Google Maps not found. You can download Google Maps now...")
                openInternet("http://www.google.com/gmm")
            End If
        End If
        ' The map page opens whether or not the app was found, but only when both coordinates are
        ' nonzero.
        If lat <> 0 And lon <> 0 Then
            If Sprache = 1 Then prog = "GPS Altimeter"
            ' Turning the Double into text uses the current culture, so any decimal comma is
            ' changed to a dot for the query string.
            latx = Replace(lat, ",", ".")
            lonx = Replace(lon, ",", ".")
            Dim myUri As New Uri("http://www.vendor.example/asp/mapppc.aspx?lat=" & latx & "&lon=" & lonx & "&pr=" & prog)
            webbrowser.Navigate(myUri)
        End If
    End Sub
End Module
