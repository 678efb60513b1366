''' <summary>
''' Drives the default Form1 through its buttons. OpenForm shows the form and clicks Button1 to open
''' the port. Each test then sets NumericUpDown1, clicks a write or read button, and checks the
''' echoed command in TextBox2 or the hex value on Label1.
''' </summary>
Public Class FormTests
    ' Module1 uses this thread's default Form1.
    Private Function OpenForm() As WindowsApplication1.Form1
        Dim form = WindowsApplication1.My.MyProject.Forms.Form1
        form.Show()
        form.Button1.PerformClick()
        Return form
    End Function

    <Fact>
    Public Sub EachWriteReachesTheBoard()
        Dim form = OpenForm()
        Dim buttons = {form.Button2, form.Button3, form.Button4, form.Button5}
        Dim values() As Integer = {&HC3, &H5A, &HF, &H81}
        ' The expected commands use a lowercase four-digit address and uppercase data without a
        ' leading zero, so &HF becomes "F" rather than "0F".
        Dim commands() As String = {"wr ff06 C3", "wr ff01 5A", "wr ff21 F", "wr ff31 81"}
        For i = 0 To 3
            form.NumericUpDown1.Value = values(i)
            buttons(i).PerformClick()
            Assert.Contains(commands(i) + vbCrLf, form.TextBox2.Text)
        Next
    End Sub

    <Fact>
    Public Sub P1RShowsWhatP1Wrote()
        Dim form = OpenForm()
        For Each value In {&H5A, &HC3}
            form.NumericUpDown1.Value = value
            form.Button3.PerformClick()
            form.Button6.PerformClick()
            ' This passes only if P1R returns the same byte P1 just wrote, for example &H5A giving
            ' "5A".
            Assert.Equal(Hex(value), form.Label1.Text)
        Next
    End Sub
End Class
