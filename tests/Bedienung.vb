''' <summary>
''' These tests drive Form1 through its menu items and through dialogs filled by ImDialog. After
''' each action they check the shared module state and single lines of settings.txt. Each test
''' begins from Helfer's defaults with no settings file.
''' </summary>
Public Class Bedienung
    Inherits Helfer

    <Fact>
    Public Sub Start_appliesSettingsAndRunsTheChosenSource()
        ' These values are saved and then cleared, so Starte can only get them back by reading
        ' settings.txt.
        f6 = "Red" : m6 = True : checkport = True
        gpscom.absenderspeichern()
        f6 = "" : m6 = False : checkport = False
        Starte()
        Assert.Same(f, f1)
        Assert.NotNull(f.PictureBox1.Image)
        Assert.Equal(Color.Red.ToArgb, color2.ToArgb)
        Assert.True(f.MenuItem6.Checked)
        Assert.True(f.Label3.Visible)
        ' checkport True selects the driver, which is polled by tx1, so tx2 stays off.
        Assert.True(tx1.Enabled)
        Assert.False(tx2.Enabled)
    End Sub

    <Fact>
    Public Sub Feet_switchesUnitsRestartsHistoryAndIsKept()
        Starte()
        ' These are nonzero starting values, so the test can see that switching units zeroes them.
        f.max = 500 : nn = 5
        f.MenuItem6.PerformClick()
        Assert.Equal(0, f.max)
        Assert.Equal(0, nn)
        Assert.True(Warte(Function() f.Label3.Text.Contains(" ft.") And f.Label3.Text.Contains("MPH")))
        f.Close()
        Assert.Equal("True", Zeile(7))
    End Sub

    <Fact>
    Public Sub Resets_clearMaxAndHistoryAndReopenTheSource()
        Starte()
        f.max = 100 : nn = 5
        f.MenuItem13.PerformClick()
        Assert.Equal(0, f.max)
        f.MenuItem14.PerformClick()
        Assert.Equal(0, nn)
        checkport = False
        f.MenuItem16.PerformClick()
        Assert.True(tx2.Enabled)
        Assert.False(tx1.Enabled)
    End Sub

    <Fact>
    Public Sub DisplayTest_drawsASweepThenClearsMax()
        Starte()
        ' tx1 is stopped so that no new reading changes nn or max during the sweep.
        tx1.Enabled = False : nn = 0
        f.MenuItem5.PerformClick()
        Assert.Equal(0, nn)
        Assert.Equal(0, f.max)
        Assert.False(tx1.Enabled)
    End Sub

    <Fact>
    Public Sub History_wrapsAtTheEndOfTheBaselineOfThe320Layout()
        Starte()
        ' With s320 the history uses the 320 layout's baseline.
        tx1.Enabled = False : nn = 0 : s320 = True
        For i = 1 To 260
            f.printxx("500")
        Next
        ' The flag is reset before the assert, so a failure leaves no 320 layout for later tests.
        s320 = False
        ' nn counts up and returns to 0 when the baseline is full. A baseline of 253 entries, for
        ' example, leaves 260 − 253 = 7.
        Assert.Equal(7, nn)
    End Sub

    <Fact>
    Public Sub Colours_chosenColourDrawsFromTheNextRedrawAndIsKept()
        Starte()
        ' The fill-in is queued before the click because ImDialog finds the dialog on a timer tick
        ' once it is open.
        ImDialog(Of Form6)(Sub(d) d.ListBox1.SelectedIndex = 1)
        f.MenuItem3.PerformClick()
        Assert.Equal("Red", f6)
        Assert.Equal("Red", Zeile(9))
        ' The history's baseline runs at y = 90.
        Assert.True(Warte(Function() CType(f.PictureBox1.Image, Bitmap).GetPixel(100, 90).ToArgb = Color.Red.ToArgb))
    End Sub

    <Fact>
    Public Sub Settings_setOffsetAndIntervalAndAreKept()
        Starte()
        ImDialog(Of Form2)(Sub(d)
                               d.TextBox1.Text = "25"
                               d.ComboBox1.SelectedIndex = 2
                           End Sub)
        f.MenuItem15.PerformClick()
        Assert.Equal(25, hhh)
        ' Index 2 means 3 seconds, and both timers get it.
        Assert.Equal(3000, f.Timer1.Interval)
        Assert.Equal(3000, f.Timer2.Interval)
        Assert.Equal({"25", "2"}, {Zeile(13), Zeile(14)})
    End Sub

    <Fact>
    Public Sub GpsPort_choiceIsKeptAndItsSourceStartsWhenTheDialogCloses()
        Starte()
        ImDialog(Of Form4)(Sub(d)
                               ' This is a path typed into the box rather than a listed port, and
                               ' Form4 takes the text as it stands.
                               d.ComboBox1.Text = "/tmp/keiner"
                               d.CheckBox1.Checked = False
                           End Sub)
        f.MenuItem8.PerformClick()
        Assert.Equal("/tmp/keiner", comport)
        Assert.Equal({"/tmp/keiner", "False"}, {Zeile(2), Zeile(4)})
        ' Closing Form4 clicks MenuItem16, which starts tx2 because checkport is False.
        Assert.True(tx2.Enabled)
        Assert.False(tx1.Enabled)
    End Sub

    <Fact>
    Public Sub Exit_writesTheSettingsThatTheNextStartReads()
        Starte()
        hhh = 12 : comport = "/tmp/gps0" : checkport = False
        ' MenuItem1 exits and writes the settings. Clearing the globals afterwards forces the
        ' second Starte to read them from the file.
        f.MenuItem1.PerformClick()
        hhh = 0 : comport = "" : checkport = True
        Starte()
        Assert.Equal(12, hhh)
        Assert.Equal("/tmp/gps0", comport)
        Assert.False(checkport)
    End Sub

    <Theory>
    <InlineData("de-DE", "Menü", "GPS Höhenmesser")>
    <InlineData("en-US", "Menu", "GPS Altimeter")>
    Public Sub Language_followsTheSystemLanguage(ByVal kultur As String, ByVal menue As String, ByVal titel As String)
        ' This overrides Helfer's en-US before Starte, so readSprache picks the language during
        ' load.
        Threading.Thread.CurrentThread.CurrentUICulture = New Globalization.CultureInfo(kultur)
        Starte()
        Assert.Equal(menue, f.MenuItem2.Text)
        Assert.Equal(titel, app)
    End Sub
End Class
