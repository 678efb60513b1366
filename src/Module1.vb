''' <summary>
''' Sends text commands over Form1's serial port and reads one reply back. Each write sub builds
''' "wr", a fixed hex address and the value in hex, ended by a carriage return. If the write throws,
''' it shows an error box. P1R sends a one-address "dump" command and polls until the byte count
''' stops changing. It then copies the reply into the shared RDat buffer and parses two characters
''' of it as a hex number.
''' </summary>
Module Module1
    Public RDat(4096) As Byte

    Sub P6(ByVal dat As Integer)
        Dim txt As String
        ' Hex gives uppercase digits with no leading zeros, so dat=255 sends "wr ff06 FF" and a
        ' carriage return.
        txt = "wr ff06 " + Hex(dat) + vbCr
        Try
            Form1.SerialPort1.Write(txt)
        Catch ex As Exception
            MessageBox.Show(ex.Message, "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Sub P1(ByVal dat As Integer)
        Dim txt As String
        txt = "wr ff01 " + Hex(dat) + vbCr
        Try
            Form1.SerialPort1.Write(txt)
        Catch ex As Exception
            MessageBox.Show(ex.Message, "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Sub PM1(ByVal dat As Integer)
        Dim txt As String
        txt = "wr ff21 " + Hex(dat) + vbCr
        Try
            Form1.SerialPort1.Write(txt)
        Catch ex As Exception
            MessageBox.Show(ex.Message, "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
    Sub PU1(ByVal dat As Integer)
        Dim txt As String
        txt = "wr ff31 " + Hex(dat) + vbCr
        Try
            Form1.SerialPort1.Write(txt)
        Catch ex As Exception
            MessageBox.Show(ex.Message, "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
    Function P1R() As Integer
        Dim txt As String
        Dim c As Integer
        Dim i As Integer
        Form1.SerialPort1.ReceivedBytesThreshold = 1000
        txt = "dump ff01" + " 1" + vbCr
        Try
            Form1.SerialPort1.Write(txt)
        Catch ex As Exception
            MessageBox.Show(ex.Message, "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        Try
            ' The reply counts as complete once some bytes (or after about 1 s, none) stay the same in
            ' number across a 2 ms pause.
            Do While True
                c = Form1.SerialPort1.BytesToRead
                Threading.Thread.Sleep(2)
                If c = Form1.SerialPort1.BytesToRead And (c > 0 Or i > 500) Then Exit Do
                i += 1
            Loop
            For i = 0 To c - 1
                RDat(i) = CByte(Form1.SerialPort1.ReadByte)
            Next
        Catch ex As Exception
        End Try
        Form1.SerialPort1.ReceivedBytesThreshold = 1
        ' Offsets 18 and 19 are read as two hex digits, so "3F" gives 63.
        Return CInt(Val("&h" + Chr(RDat(18)) + Chr(RDat(19))))
    End Function
End Module
