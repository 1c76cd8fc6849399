''' <summary>
''' Lets the user edit the height offset hhh and the update step schritt. On load it copies both
''' from the shared state into the fields. On close it writes them back, sets both timers' interval
''' from the step and saves the settings.
''' </summary>
Public Class Form2

    Private Sub Form2_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        If Sprache = 1 Then
            Me.Text = "Settings"
            Label1.Text = "Height offset (m):"
            Label2.Text = "Update every:"
        End If
        TextBox1.Text = hhh
        ComboBox1.SelectedIndex = schritt
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Me.Close()
    End Sub

    Private Sub Form2_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        ' Entry n of the list is n + 1 seconds.
        hhh = Val(TextBox1.Text)
        schritt = ComboBox1.SelectedIndex
        ' Index 2 gives 1000 * (2 + 1) = 3000 ms, and the same value goes to both timers so they
        ' always run at the same pace.
        tx1.Interval = 1000 * (schritt + 1)
        tx2.Interval = 1000 * (schritt + 1)
        gpscom.absenderspeichern()
    End Sub
End Class
