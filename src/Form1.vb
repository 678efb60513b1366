''' <summary>
''' Opens the serial port named in TextBox1, passes the NumericUpDown1 value to P6, P1, PM1 or PU1
''' from Buttons 2 to 5, and shows P1R's result in hex on Label1. All text the port receives is
''' appended to TextBox2. Button1 must open the port before the other buttons can work.
''' </summary>
Public Class Form1

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Try
            SerialPort1.PortName = TextBox1.Text
            SerialPort1.Open()
        Catch ex As Exception
            MessageBox.Show(ex.Message, "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        P6(NumericUpDown1.Value)
    End Sub

    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        P1(NumericUpDown1.Value)
    End Sub

    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click
        PM1(NumericUpDown1.Value)
    End Sub

    Private Sub Button5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button5.Click
        PU1(NumericUpDown1.Value)
    End Sub

    Private Sub Button6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button6.Click
        ' Hex gives uppercase digits without leading zeros, so a result of &HF shows as "F".
        Label1.Text = Hex(P1R())
    End Sub

    Private Sub SerialPort1_DataReceived(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SerialPort1.DataReceived
        Dim txt As String = SerialPort1.ReadExisting
        ' The text is read on the thread that raised the event and captured in txt, and Invoke
        ' then hands the append to the form's UI thread, because controls may only be changed from
        ' that thread.
        Me.Invoke(New MethodInvoker(Sub() TextBox2.AppendText(txt)))
    End Sub
End Class
