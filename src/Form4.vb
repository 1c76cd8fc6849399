Public Class Form4

    Private Sub Form4_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        If Sprache = 1 Then
            Label1.Text = "COM port of the GPS receiver:"
            CheckBox1.Text = "Use the GPS driver"
        End If
        ComboBox1.Items.AddRange(IO.Ports.SerialPort.GetPortNames())
        ComboBox1.Text = comport
        CheckBox1.Checked = checkport
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Me.Close()
    End Sub

    Private Sub Form4_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        ' A name typed into the field counts as well as one picked from the list.
        comport = ComboBox1.Text
        comindex = ComboBox1.SelectedIndex
        checkport = CheckBox1.Checked
        gpscom.absenderspeichern()
        ' Form1 closed both sources before this dialog; Reset > GPS opens the chosen one again.
        f1.MenuItem16.PerformClick()
    End Sub
End Class
