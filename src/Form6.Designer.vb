<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Form6
    Inherits System.Windows.Forms.Form
#Region " Windows Form Designer generated code "

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.ListBox1 = New System.Windows.Forms.ListBox
        Me.Button1 = New System.Windows.Forms.Button
        Me.SuspendLayout()
        '
        'ListBox1
        '
        Me.ListBox1.Items.AddRange(New Object() {"Weiß", "Rot", "Grün", "Gelb", "Cyan", "Orange"})
        Me.ListBox1.Location = New System.Drawing.Point(8, 8)
        Me.ListBox1.Size = New System.Drawing.Size(160, 100)
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(8, 116)
        Me.Button1.Size = New System.Drawing.Size(72, 24)
        Me.Button1.Text = "OK"
        '
        'Form6
        '
        Me.ClientSize = New System.Drawing.Size(240, 150)
        Me.Controls.Add(Me.ListBox1)
        Me.Controls.Add(Me.Button1)
        Me.Text = "Farben"
        Me.ResumeLayout(False)

    End Sub

#End Region
    Friend WithEvents ListBox1 As System.Windows.Forms.ListBox
    Friend WithEvents Button1 As System.Windows.Forms.Button

End Class
