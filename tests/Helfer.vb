''' <summary>
''' Starts Form1 as the program does, each test from no settings.txt, and drives it.
''' </summary>
Public MustInherit Class Helfer
    Implements IDisposable

    Protected f As Form1
    Protected ReadOnly settings As String = apath() & "settings.txt"

    Public Sub New()
        File.Delete(settings)
        comport = "" : checkport = True : m6 = False : f6 = "" : hhh = 0 : schritt = 0
        Environment.SetEnvironmentVariable("GPSID_NMEA", Nothing)
        Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("en-US")
        Threading.Thread.CurrentThread.CurrentUICulture = New Globalization.CultureInfo("en-US")
    End Sub

    Protected Sub Starte()
        f = New Form1
        f.Show()
    End Sub

    ''' <summary>Lets the timers tick until bedingung holds; False when it never did.</summary>
    Protected Function Warte(ByVal bedingung As Func(Of Boolean), Optional ByVal sekunden As Integer = 15) As Boolean
        Dim ende = Date.Now.AddSeconds(sekunden)
        Do Until bedingung()
            If Date.Now > ende Then Return False
            Application.DoEvents()
            Threading.Thread.Sleep(20)
        Loop
        Return True
    End Function

    ''' <summary>Fills in the dialog of type T over Form1, once it is open, and closes it.</summary>
    Protected Sub ImDialog(Of T As Form)(ByVal eingabe As Action(Of T))
        Dim uhr As New Timer With {.Interval = 100}
        AddHandler uhr.Tick, Sub()
                                 Dim d = Application.OpenForms.OfType(Of T).FirstOrDefault(Function(o) o IsNot f)
                                 If d Is Nothing Then Exit Sub
                                 uhr.Stop()
                                 eingabe(d)
                                 d.Close()
                             End Sub
        uhr.Start()
    End Sub

    Protected Function Zeile(ByVal n As Integer) As String
        Return File.ReadAllLines(settings)(n - 1)
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        ' The designer made the timers outside the form's components, so they outlive it.
        f.Timer1.Enabled = False
        f.Timer2.Enabled = False
        f.Close()
        gps1.Close()
    End Sub
End Class
