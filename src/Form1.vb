''' <summary>
''' Shows a live GPS altitude readout with a bar-graph history, fed by one of two GPS paths chosen
''' when the form loads. Form1_Load reads the stored settings, colors and language and scales the
''' layout. If gpscom.checkport is true it opens gps and runs Timer1; otherwise it calls
''' gpsstart(comport) and runs Timer2. Each tick writes position, altitude, speed and time into
''' Label3, passes the rounded altitude to printxx, raises max, and beeps once when latitude goes
''' from zero to nonzero, tracked through sx. printxx redraws a copy of img with the digits, the max
''' text, a unit label and bars for dat up to the shared index nn.
''' </summary>
Public Class Form1
    Inherits System.Windows.Forms.Form

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub

    ''' <summary>
    ''' Highest rounded altitude seen, in the unit currently selected. Ticks raise it only after
    ''' printxx has run, so the "Max:" text drawn in a tick shows the value from before that tick.
    ''' </summary>
    Public max As Double
    ''' <summary>
    ''' Background captured at load. printxx copies it on every call, so old digits and bars never
    ''' build up on the displayed image.
    ''' </summary>
    Public img As Image
    ''' <summary>
    ''' History of altitudes for the bar graph, indexes 0 to 400. printxx writes at most index 381
    ''' at scale 2, 253 at 1.33 and 191 at 1, then wraps nn to 0.
    ''' </summary>
    Public dat(400) As Integer

    Private Sub MenuItem3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim f As New Form4
        f.Show()
    End Sub

    ''' <summary>
    ''' Pairs with the gpscom.absenderlesen call in Form1_Load, so whatever that call reads is
    ''' written back when the form closes.
    ''' </summary>
    Private Sub Form1_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        gpscom.absenderspeichern()
    End Sub

    ''' <summary>
    ''' Settings are read before initsprache and display because both depend on the values read.
    ''' With On Error Resume Next, a failing step is skipped and loading continues.
    ''' </summary>
    Private Sub Form1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        On Error Resume Next
        app = "GPS Höhenmesser"
        exe = "gps hoehe.exe"
        ver = "1.9.1"
        Pfad = apath()
        gpscom.absenderlesen()
        lesencolor()
        initsprache()
        display()
        f1 = Me
        l8 = Label8

        tx1 = Timer1
        tx2 = Timer2
        ' Both timers tick every schritt plus one seconds: schritt 0 gives 1000 ms and schritt 4
        ' gives 5000 ms.
        tx1.Interval = 1000 * (schritt + 1)
        tx2.Interval = 1000 * (schritt + 1)
        MenuItem6.Checked = m6
        ' vga or v480 selects PictureBox2's image; s320 is checked afterwards and so wins with
        ' PictureBox3's. The choice must come before img is captured.
        If vga = True Or v480 = True Then PictureBox1.Image = PictureBox2.Image
        If s320 = True Then
            PictureBox1.Image = PictureBox3.Image
        End If
        img = PictureBox1.Image
        ' Clearing sx makes the first nonzero latitude after start produce the beep.
        sx = False
        tx1.Enabled = False
        tx2.Enabled = False
        ' Only one source and one timer is started; MenuItem16 repeats this same choice.
        If gpscom.checkport Then
            gps.Open()
            tx1.Enabled = True
        Else
            gpsstart(comport)
            tx2.Enabled = True
        End If
        ShareReg()
    End Sub
    ''' <summary>
    ''' Sprache 0 keeps the designer's German texts. Any other value switches the app name, caption
    ''' and menu texts to English.
    ''' </summary>
    Sub initsprache()
        readSprache()
        If Sprache = 0 Then
            Exit Sub
        Else
            app = "GPS Altimeter"
            Me.Text = app
            MenuItem1.Text = "Exit"
            MenuItem2.Text = "Menu"
            MenuItem3.Text = "Colors..."
            MenuItem7.Text = "Help"
            MenuItem15.Text = "Settings..."
            MenuItem14.Text = "Lapse"
        End If

    End Sub
    ''' <summary>
    ''' Label3 is shown in portrait (width over height below 1) or on vga, but s320 hides it because
    ''' that check runs last. Scale z is 1 by default, 2 for vga or v480, and 1.33 for s320, where
    ''' s320 wins. For example, at z=2 the three labels sit at top 310, with left edges 66, 172 and
    ''' 320.
    ''' </summary>
    Sub display()
        Dim ww As Object = Screen.PrimaryScreen.Bounds.Width
        Dim hh As Object = Screen.PrimaryScreen.Bounds.Height
        Dim x As Object = ww / hh
        Label3.Visible = False
        If x < 1 Then Label3.Visible = True
        If vga = True Then Label3.Visible = True
        If s320 = True Then Label3.Visible = False
        PictureBox1.Width = Me.ClientSize.Width
        PictureBox1.Height = Me.ClientSize.Height
        Label3.Top = Me.ClientSize.Height - Label3.Height - 4

        Dim z As Object = 1
        If vga = True Then z = 2
        If v480 = True Then z = 2
        If s320 = True Then z = 1.33
        Label4.Top = 155 * z
        Label8.Top = 155 * z
        Label2.Top = 155 * z
        Label4.Left = 33 * z
        Label8.Left = 86 * z
        Label2.Left = 160 * z

    End Sub

    Private Sub PictureBox1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles PictureBox1.Click
    End Sub

    ''' <summary>
    ''' Reads the built-in gps object on every tick. Label2 shows "AUTO" to mark this path, as
    ''' opposed to the COM port shown by Timer2.
    ''' </summary>
    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        On Error Resume Next
        Label2.Text = "AUTO"
        Dim cr = vbCrLf
        Dim m As Object = MenuItem6.Checked
        Dim u As Object = "m"
        Dim s As Object = 1
        ' The speed factor is 1.852 for km/h, or 1.15077945 when MenuItem6 selects feet and MPH. A
        ' speed of 10 becomes 18.5 km/h or 11.5 MPH after rounding to one decimal.
        Dim speed2 As Object = 1.852
        If m Then speed2 = 1.15077945
        If m Then s = 3.28084 : u = " ft."
        Dim hx As Double
        ' Both branches compute the same values and differ only in the language of the text.
        If Sprache = 0 Then
            If gps.GetPosition.Latitude = 0 Then
                Label3.Text = "Bitte warten..." & cr
            End If
            If comport = "" And checkport = False Then
                Label3.Text = "Bitte stellen Sie den COM Port ein. Siehe Menü > GPS Port."
            End If

            Dim speed As Object = gps.GetPosition.Speed
            Dim speedx As Double = FormatNumber((speed * speed2), 1)
            Dim HH As Object = gps.GetPosition.SeaLevelAltitude
            ' Falls back to ellipsoid altitude only when sea-level altitude is invalid and
            ' ellipsoid altitude is valid.
            If Not gps.GetPosition.SeaLevelAltitudeValid And gps.GetPosition.EllipsoidAltitudeValid Then HH = gps.GetPosition.EllipsoidAltitude
            ' The offset hhh is added before unit conversion. For example, HH 500 and hhh 20 in
            ' feet give 520 × 3.28084, which rounds to 1706.
            hx = FormatNumber((HH + hhh) * s, 0)
            Dim dd
            dd = "Breite: " & FormatNumber(gps.GetPosition.Latitude, 3) & ", "
            dd = dd + "Länge: " & FormatNumber(gps.GetPosition.Longitude, 3) & cr
            dd = dd + "Höhe: " & hx & u & " "
            If m = False Then dd = dd & "Geschwindigk.: " & speedx & " km/h" & cr
            If m = True Then dd = dd & "Geschwindigk.: " & speedx & " MPH" & cr
            dd = dd & "Zeit: " & TimeZone.CurrentTimeZone.ToLocalTime(gps.GetPosition.Time) & cr
            Label3.Text = dd
        Else
            If gps.GetPosition.Latitude = 0 Then
                Label3.Text = "Please wait..." & cr
            End If
            If comport = "" And checkport = False Then
                Label3.Text = "Please set a valid GPS Port. See Menu > GPS Port."
            End If

            Dim speed As Object = gps.GetPosition.Speed
            Dim speedx As Double = FormatNumber((speed * speed2), 1)
            Dim HH As Object = gps.GetPosition.SeaLevelAltitude
            If Not gps.GetPosition.SeaLevelAltitudeValid And gps.GetPosition.EllipsoidAltitudeValid Then HH = gps.GetPosition.EllipsoidAltitude

            hx = FormatNumber((HH + hhh) * s, 0)
            Dim dd
            dd = "Lat: " & FormatNumber(gps.GetPosition.Latitude, 3) & ", "
            dd = dd + "Lon: " & FormatNumber(gps.GetPosition.Longitude, 3) & cr
            dd = dd + "Altitude: " & hx & u & " "
            If m = False Then dd = dd & "Speed: " & speedx & " km/h" & cr
            If m = True Then dd = dd & "Speed: " & speedx & " MPH" & cr
            dd = dd & "Time: " & TimeZone.CurrentTimeZone.ToLocalTime(gps.GetPosition.Time) & cr
            Label3.Text = dd
        End If
        ' hx passes to printxx as a string, which both draws it and appends it to the graph.
        printxx(hx, "Max: " & max)
        Label4.Text = "S: " & gps.GetPosition.SatelliteCount & "/" & gps.GetPosition.SatellitesInViewCount

        If hx > max Then max = hx
        Dim x As Object = gps.GetPosition.Latitude
        lat = x
        lon = gps.GetPosition.Longitude
        ' A zero latitude re-arms sx, so every new fix after a loss beeps again.
        If x = 0 Then sx = False
        If x <> 0 Then
            If sx = False Then
                sx = True
                msgBeep(MsgBoxStyle.Information)
            End If

        End If
        noOff()
    End Sub
    ''' <summary>
    ''' Scale x is 1, 2 for vga, 1.33 for s320 and 2 for v480. Because v480 is checked last it wins
    ''' here, whereas in display s320 wins.
    ''' </summary>
    Sub printxx(ByVal strxx As String, Optional ByVal maxx As String = "")
        On Error Resume Next

        Dim bitmap1 As New Bitmap(img)
        PictureBox1.Image = bitmap1

        Dim g As Graphics = Graphics.FromImage(PictureBox1.Image)
        Dim i
        Dim y, i2
        Dim x1, y1
        Dim x As Double = 1
        If vga = True Then x = 2

        If s320 = True Then
            x = 1.33
        End If
        If v480 = True Then x = 2
        ' Text positions scale with x; at x=2 the big digits start at (150, 200) and the unit
        ' label at (380, 210).
        Dim x2 As Integer = 75 * x
        Dim y2 As Integer = 100 * x
        Dim x3 As Integer = 160 * x
        Dim y3 As Integer = 90 * x
        Dim x4 As Integer = 190 * x
        Dim y4 As Integer = 105 * x

        Dim drawFont As New Font("Digiface", 32, FontStyle.Bold)
        Dim drawFont2 As New Font("Digiface", 9, FontStyle.Bold)
        Dim drawFont3 As New Font("Tahoma", 8, FontStyle.Regular)
        Dim drawBrush As New SolidBrush(color2)

        Dim drawBrush2 As New SolidBrush(Color.White)
        Dim pen As New Pen(color2)
        Dim m, xx

        g.DrawString(strxx, drawFont, drawBrush, x2, y2)
        g.DrawString(maxx, drawFont2, drawBrush, x3, y3)
        xx = MenuItem6.Checked
        If xx = True Then m = "ft" : i = 3.28084 Else m = "m" : i = 1
        g.DrawString(m, drawFont3, drawBrush, x4, y4)
        y = 90 * x
        x1 = 23 * x
        ' Baseline at y = 90x, running 190x pixels to the right from x1 = 23x.
        g.DrawLine(pen, CInt(x1), CInt(y), CInt(x1 + 190 * x), CInt(y))
        ' Only a positive altitude is appended. Zero or negative values leave nn unchanged and
        ' draw no bars.
        If Int(strxx) > 0 Then
            ' nn is advanced before the write, so each pass through the graph fills indexes from 1
            ' upward.
            nn = nn + 1
            dat(nn) = Int(strxx)
            ' Wrapping keeps the bars inside the 190x-pixel baseline: 190 at x=1, 380 at x=2 and
            ' about 253 at x=1.33.
            If nn > 190 And x = 1 Then nn = 0
            If nn > 380 And x = 2 Then nn = 0
            If nn > 252 And x = 1.33 Then nn = 0
            For i2 = 0 To nn
                ' Bar height is ln(altitude) / 5 × 30 × x pixels. At x=1, 148 gives about 30 px
                ' and 1000 gives about 41 px, so height grows logarithmically.
                y1 = y - ((Math.Log(dat(i2)) / 5) * 30 * x)
                g.DrawLine(pen, CInt(x1 + i2), CInt(y1), CInt(x1 + i2), CInt(y))
            Next
        End If
        ' The Graphics object, fonts, brushes and pen are created on every call, so they are
        ' released here, once per tick.
        g.Dispose()
        drawFont.Dispose() : drawFont2.Dispose() : drawFont3.Dispose() : drawBrush.Dispose() : drawBrush2.Dispose() : pen.Dispose()
        GC.Collect()

    End Sub

    ''' <summary>
    ''' Sweeps the display through 0 to 30000 in steps of 300, which is 101 frames, while DoEvents
    ''' keeps the UI painting. The timers are not stopped during the sweep.
    ''' </summary>
    Private Sub MenuItem5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem5.Click
        ty1 = tx1.Enabled
        ty2 = tx2.Enabled
        Dim m As Object
        Randomize()
        For m = 0 To 200 Step 2
            printxx(m * 50 * 3, "Max: " & max)
            If m * 50 * 3 > max Then max = m * 50 * 3
            Application.DoEvents()
        Next

        ' The sweep appended to dat and raised max, so both are reset and a blank frame is drawn
        ' before the timer states are restored.
        max = 0
        nn = 0
        printxx(0)
        tx1.Enabled = ty1
        tx2.Enabled = ty2

    End Sub

    Private Sub Label3_ParentChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Label3.ParentChanged
    End Sub

    ''' <summary>
    ''' Stored altitudes and max are in the old unit after a toggle, so the history and max are
    ''' cleared. m6 keeps the choice for the next load.
    ''' </summary>
    Private Sub MenuItem6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem6.Click
        MenuItem6.Checked = Not (MenuItem6.Checked)
        m6 = MenuItem6.Checked
        nn = 0
        max = 0
    End Sub

    Private Sub MenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem1.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' The Form6 dialog is modal. Timer enabled states are saved in ty1/ty2 first and restored
    ''' after it closes.
    ''' </summary>
    Private Sub MenuItem3_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem3.Click
        ty1 = tx1.Enabled
        ty2 = tx2.Enabled
        Dim f As New Form6
        f.ShowDialog()
        tx1.Enabled = ty1
        tx2.Enabled = ty2
    End Sub

    ''' <summary>
    ''' Recomputes label placement and picture size for the new client area.
    ''' </summary>
    Private Sub Form1_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        display()
    End Sub

    ''' <summary>
    ''' Stops both sources and both timers before opening Form4. Nothing here restarts them;
    ''' MenuItem16 does that.
    ''' </summary>
    Private Sub MenuItem8_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem8.Click
        gps.Close()
        gps1.Close()

        tx1.Enabled = False
        tx2.Enabled = False
        sx = False
        Dim f As New Form4
        f.ShowDialog()
    End Sub

    ''' <summary>
    ''' getdata runs first and fills data, datb and timex. The fields used are data(3) for latitude,
    ''' data(5) for longitude, data(7) for speed, datb(9) for altitude and datb(7) for satellites.
    ''' </summary>
    Private Sub Timer2_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer2.Tick
        On Error Resume Next
        getdata()
        Label2.Text = comport
        Dim cr = vbCrLf
        Dim m As Object = MenuItem6.Checked
        Dim u As Object = "m"
        Dim s As Object = 1
        Dim speed2 As Object = 1.852
        If m Then speed2 = 1.15077945
        If m Then s = 3.28084 : u = " ft."
        Dim hx As Double

        If Sprache = 0 Then
            If data(3) = 0 Then
                Label3.Text = "Bitte warten..." & cr
            End If

            If comport = "" And checkport = False Then
                Label3.Text = "Bitte stellen Sie den COM Port ein. Siehe Menü > GPS Port."
            End If

            Dim HH As Object = datb(9)
            ' hx is datb(9) plus hhh times the unit factor, rounded.
            hx = FormatNumber((HH + hhh) * s, 0)
            Dim dd
            dd = "Breite: " & data(3) & ", "
            dd = dd + "Länge: " & data(5) & cr
            dd = dd + "Höhe: " & hx & u & " "

            Dim speed As Object = data(7)
            Dim speedx As Double = FormatNumber((speed * speed2), 1)
            If m = False Then dd = dd & "Geschwindigk.: " & speedx & " km/h" & cr
            If m = True Then dd = dd & "Geschwindigk.: " & speedx & " MPH" & cr
            dd = dd & "Zeit: " & timex & cr
            Label3.Text = dd
        Else
            If data(3) = 0 Then
                Label3.Text = "Please wait..." & cr
            End If

            If comport = "" And checkport = False Then
                Label3.Text = "Please set a valid GPS Port. See Menu > GPS Port."
            End If

            Dim HH As Object = datb(9)
            hx = FormatNumber((HH + hhh) * s, 0)
            Dim dd
            dd = "Lat: " & data(3) & ", "
            dd = dd + "Lon: " & data(5) & cr
            dd = dd + "Altitude: " & hx & u & " "

            Dim speed As Object = data(7)

            Dim speedx As Double = FormatNumber((speed * speed2), 1)
            If m = False Then dd = dd & "Speed: " & speedx & " km/h" & cr
            If m = True Then dd = dd & "Speed: " & speedx & " MPH" & cr
            dd = dd & "Time: " & timex & cr

            Label3.Text = dd
        End If
        printxx(hx, "Max: " & max)
        ' This path has no satellites-in-view value, so "/12" is shown as a fixed divisor.
        Label4.Text = "S: " & CInt(datb(7)) & "/12"
        If hx > max Then max = hx
        Dim x As Object = data(3)
        lat = data(3)
        lon = data(5)
        ' Same beep logic as Timer1, driven by data(3).
        If x = 0 Then sx = False
        If x <> 0 Then
            If sx = False Then
                sx = True
                msgBeep(MsgBoxStyle.Information)
            End If

        End If

    End Sub

    Private Sub MenuItem2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem2.Click

    End Sub

    Private Sub MenuItem4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem4.Click

    End Sub

    Private Sub MenuItem9_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem9.Click
        Programminfo()
    End Sub

    Private Sub MenuItem10_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem10.Click
        mailTorvirel()
    End Sub

    Private Sub MenuItem11_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem11.Click
        wwwTorvirel()
    End Sub

    Private Sub MenuItem13_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem13.Click
        ' Clears only the maximum and leaves the graph as it is.
        max = 0
    End Sub

    Private Sub MenuItem14_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem14.Click
        ' Restarts the graph from the left. Older dat entries past nn remain but are not drawn,
        ' because the loop stops at nn.
        nn = 0
    End Sub

    Private Sub MenuItem15_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem15.Click
        ' Like MenuItem3, this saves and restores the timer states around a modal dialog, here
        ' Form2.
        On Error Resume Next
        ty1 = tx1.Enabled
        ty2 = tx2.Enabled
        Dim f As New Form2
        f.ShowDialog()
        tx1.Enabled = ty1
        tx2.Enabled = ty2
    End Sub

    Private Sub MenuItem16_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem16.Click
        ' Closes both sources before reopening one, so only the path chosen by checkport stays
        ' active.
        sx = False
        tx1.Enabled = False
        tx2.Enabled = False
        gps.Close()
        gps1.Close()
        If checkport Then gps.Open() : tx1.Enabled = True Else gpsstart(comport) : tx2.Enabled = True
    End Sub


    Private Sub MenuItem17_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem17.Click
        googlemaps(WebBrowser1)
    End Sub

    Private Sub Label8_ParentChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Label8.ParentChanged
    End Sub
End Class
