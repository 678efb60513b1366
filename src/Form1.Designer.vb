<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Form1
    Inherits Form

    Private Sub InitializeComponent()
        Me.SerialPort1 = New System.IO.Ports.SerialPort
        Me.TextBox1 = New TextBox
        Me.Button1 = New Button
        Me.NumericUpDown1 = New NumericUpDown
        Me.Button2 = New Button
        Me.Button3 = New Button
        Me.Button4 = New Button
        Me.Button5 = New Button
        Me.Button6 = New Button
        Me.Label1 = New Label
        Me.TextBox2 = New TextBox
        Me.TextBox1.Location = New Point(12, 12)
        Me.TextBox1.Text = "COM1"
        Me.Button1.Location = New Point(118, 10)
        Me.Button1.Text = "開く"
        Me.NumericUpDown1.Location = New Point(12, 41)
        Me.NumericUpDown1.Hexadecimal = True
        Me.NumericUpDown1.Maximum = 255
        Me.Button2.Location = New Point(12, 67)
        Me.Button2.Text = "P6"
        Me.Button3.Location = New Point(93, 67)
        Me.Button3.Text = "P1"
        Me.Button4.Location = New Point(174, 67)
        Me.Button4.Text = "PM1"
        Me.Button5.Location = New Point(255, 67)
        Me.Button5.Text = "PU1"
        Me.Button6.Location = New Point(12, 96)
        Me.Button6.Text = "P1R"
        Me.Label1.Location = New Point(93, 101)
        Me.TextBox2.Location = New Point(12, 125)
        Me.TextBox2.Multiline = True
        Me.TextBox2.Size = New Size(318, 150)
        Me.ClientSize = New Size(342, 287)
        Me.Controls.AddRange(New Control() {Me.TextBox1, Me.Button1, Me.NumericUpDown1, Me.Button2, Me.Button3, Me.Button4, Me.Button5, Me.Button6, Me.Label1, Me.TextBox2})
        Me.Text = "Form1"
    End Sub
    Friend WithEvents SerialPort1 As System.IO.Ports.SerialPort
    Friend WithEvents TextBox1 As TextBox
    Friend WithEvents Button1 As Button
    Friend WithEvents NumericUpDown1 As NumericUpDown
    Friend WithEvents Button2 As Button
    Friend WithEvents Button3 As Button
    Friend WithEvents Button4 As Button
    Friend WithEvents Button5 As Button
    Friend WithEvents Button6 As Button
    Friend WithEvents Label1 As Label
    Friend WithEvents TextBox2 As TextBox
End Class
