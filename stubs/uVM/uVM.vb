' STAND-IN: plays the uVM device at the other end of the RS232 link, since no device is here.
' Usage: uVM.exe PACKAGE. Reads the debugger's commands on standard input and writes reply frames
' on standard output; socat joins it to the program's port COM1. Its program is every LINE PC of
' the package in ascending order, with 256 bytes of memory; byte 0 counts the executed lines.
Imports System.Collections.Generic
Imports System.IO
Imports System.Xml

Module uVM
    Private program As New List(Of Integer)
    Private breakpoints As New SortedSet(Of Integer)
    Private memory(255) As Byte
    Private pc As Integer
    Private running As Boolean
    Private output As Stream

    Sub Main(ByVal args() As String)
        Dim package As New XmlDocument
        package.Load(args(0))
        For Each line As XmlElement In package.SelectNodes("/UVM/CLASS/LINE")
            If Not program.Contains(CInt(line.GetAttribute("PC"))) Then program.Add(CInt(line.GetAttribute("PC")))
        Next
        program.Sort()
        pc = program(0)
        output = Console.OpenStandardOutput()
        Dim input As Stream = Console.OpenStandardInput()
        Dim number As Integer = 0
        Dim c As Integer = input.ReadByte()
        While c <> -1
            If c >= AscW("0"c) AndAlso c <= AscW("9"c) Then
                number = number * 10 + c - AscW("0"c)
            Else
                command(ChrW(c), number)
                number = 0
            End If
            c = input.ReadByte()
        End While
    End Sub

    Private Sub command(ByVal letter As Char, ByVal number As Integer)
        Select Case letter
            Case "a"c
                breakpoints.Add(number)
            Case "d"c
                breakpoints.Remove(number)
            Case "g"c
                For Each b As Integer In breakpoints
                    send(4, text(b.ToString()))
                Next
                send(4, text("65535"))
            Case "s"c, "o"c, "u"c
                running = False
                execute()
                reportStop()
            Case "r"c
                running = True
                ' One whole pass at most; with no breakpoint met it stays running, silent.
                For i As Integer = 1 To program.Count
                    execute()
                    If breakpoints.Contains(pc) Then
                        running = False
                        reportStop()
                        Exit For
                    End If
                Next
            Case "p"c
                If running Then
                    running = False
                    reportStop()
                End If
        End Select
    End Sub

    ' Executes the line at pc: the pc moves to the next line, wrapping to the first.
    Private Sub execute()
        pc = program((program.IndexOf(pc) + 1) Mod program.Count)
        memory(0) = CByte((memory(0) + 1) Mod 256)
    End Sub

    Private Sub reportStop()
        send(5, text("uVM stopped at pc " & pc))
        send(1, text(pc.ToString()))
        send(3, New Byte() {1, 0})
        For chunk As Integer = 0 To 3
            Dim data(63) As Byte
            Array.Copy(memory, chunk * 64, data, 0, 64)
            send(2, data)
        Next
        output.Flush()
    End Sub

    Private Function text(ByVal s As String) As Byte()
        Return System.Text.Encoding.ASCII.GetBytes(s)
    End Function

    ' A frame: 7E, length MSB, length LSB, code, data, 7E; the length counts itself and the code.
    ' Between the flags 7E and 7D go as 7D, byte xor 20, and a run of n zero bytes as 7D, n xor 20.
    Private Sub send(ByVal code As Integer, ByVal data() As Byte)
        Dim body As New List(Of Byte)
        body.Add(CByte((data.Length + 3) \ 256))
        body.Add(CByte((data.Length + 3) Mod 256))
        body.Add(CByte(code))
        body.AddRange(data)
        Dim frame As New List(Of Byte)
        frame.Add(&H7E)
        Dim i As Integer = 0
        While i < body.Count
            If body(i) = 0 Then
                Dim run As Integer = 0
                While i < body.Count AndAlso body(i) = 0 AndAlso run < 64
                    run += 1
                    i += 1
                End While
                frame.Add(&H7D)
                frame.Add(CByte(run Xor &H20))
            Else
                If body(i) = &H7E OrElse body(i) = &H7D Then
                    frame.Add(&H7D)
                    frame.Add(CByte(body(i) Xor &H20))
                Else
                    frame.Add(body(i))
                End If
                i += 1
            End If
        End While
        frame.Add(&H7E)
        output.Write(frame.ToArray(), 0, frame.Count)
    End Sub
End Module
