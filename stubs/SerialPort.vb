' Stand-in for the serial port and the board's monitor, built in off Windows only, where no board
' is. It keeps the board's 64 KiB, echoes each command and answers "wr ADDR DATA" and
' "dump ADDR COUNT" (hex); BytesToRead counts a reply from 10 ms on.
Namespace Global.System.IO.Ports
    Public Class SerialPort
        Public Event DataReceived As SerialDataReceivedEventHandler
        Public Property PortName As String
        Public Property ReceivedBytesThreshold As Integer = 1
        Private ReadOnly Memory(65535) As Byte
        Private Pending As String = ""
        Private Output As String = ""
        Private IsOpen As Boolean
        Private Ready As Date

        ''' <summary>
        ''' Open never fails in this stub, even for an unknown port name or a port that is already
        ''' open, whereas System.IO.Ports throws in both cases.
        ''' </summary>
        Public Sub Open()
            IsOpen = True
        End Sub

        Private Sub CheckOpen()
            If Not IsOpen Then Throw New InvalidOperationException("The port is closed.")
        End Sub

        Public Sub Write(ByVal text As String)
            CheckOpen()
            Ready = Now.AddMilliseconds(10)
            Dim lines() As String = (Pending + text).Split(vbCr)
            Pending = lines(lines.Length - 1)
            For i As Integer = 0 To lines.Length - 2
                Run(lines(i))
            Next
            ' The event is raised synchronously on the writing thread here, while System.IO.Ports
            ' raises DataReceived on a secondary thread.
            If Output.Length >= ReceivedBytesThreshold Then RaiseEvent DataReceived(Me, Nothing)
        End Sub

        Private Sub Run(ByVal line As String)
            Dim words() As String = line.Split(" "c)
            Output += line + vbCrLf
            If words(0) = "wr" Then
                Memory(CInt("&h" + words(1))) = CByte("&h" + words(2))
            ElseIf words(0) = "dump" Then
                Dim address As Integer = CInt("&h" + words(1))
                Output += address.ToString("x4")
                For i As Integer = address To address + CInt("&h" + words(2)) - 1
                    Output += " " + Memory(i).ToString("X2")
                Next
                Output += vbCrLf
            End If
        End Sub

        Public ReadOnly Property BytesToRead As Integer
            Get
                CheckOpen()
                Return If(Now < Ready, 0, Output.Length)
            End Get
        End Property

        Public Function ReadByte() As Integer
            ReadByte = AscW(Output(0))
            Output = Output.Substring(1)
        End Function

        Public Function ReadExisting() As String
            ReadExisting = Output
            Output = ""
        End Function
    End Class
End Namespace
