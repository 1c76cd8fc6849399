''' <summary>
''' Lets the user pick the drawing colour. The list's entries and farben stay in the same order, so
''' the selected index alone gives the colour name kept in f6.
''' </summary>
Public Class Form6
    ' The names that f6 keeps, in the order of the list's entries.
    Private farben() As String = {"White", "Red", "Lime", "Yellow", "Cyan", "Orange"}

    Private Sub Form6_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        If Sprache = 1 Then
            Me.Text = "Colors"
            ListBox1.Items.Clear()
            ' The English list shows "Green" where farben holds "Lime", so the stored name is
            ' still Lime.
            ListBox1.Items.AddRange(New Object() {"White", "Red", "Green", "Yellow", "Cyan", "Orange"})
        End If
        ' An empty or unknown f6 gives an index of -1, which selects no entry.
        ListBox1.SelectedIndex = Array.IndexOf(farben, f6)
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Me.Close()
    End Sub

    Private Sub Form6_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        ' With no entry selected, f6 keeps its old name, and lesencolor still rebuilds color2 from
        ' it before saving.
        If ListBox1.SelectedIndex >= 0 Then f6 = farben(ListBox1.SelectedIndex)
        lesencolor()
        gpscom.absenderspeichern()
    End Sub
End Class
