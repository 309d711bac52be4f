' STAND-IN: the third-party Win32 serial-port class can't be had. This replacement carries the
' bytes through the file COM<port> in the working folder, which is the pty that socat links there
' (Mono's SerialPort can't open a pty). Baud, data bits, parity and stop bits don't apply to a pty.
Imports System.Collections.Generic
Imports System.IO
Imports System.Threading

Public Class rs232
    Public Enum DataParity
        Parity_None
    End Enum

    Public Enum DataStopBit
        StopBit_1
    End Enum

    ' The bytes that the last Read moved out of the queue.
    Public InputStream As Byte() = New Byte() {}

    ' Reading and writing each have their own stream: a FileStream shared by the reading thread
    ' and the writer loses or repeats buffered bytes.
    Private port, input As FileStream
    Private arrived As New Queue(Of Byte)

    ' Throws when COM<port> can't be opened. An open link is closed first.
    Public Sub Open(ByVal portNumber As Integer, ByVal baud As Integer, ByVal dataBits As Integer, ByVal parity As DataParity, ByVal stopBits As DataStopBit, ByVal bufferSize As Integer)
        Close()
        port = New FileStream("COM" & portNumber, FileMode.Open, FileAccess.Write, FileShare.ReadWrite, 1)
        input = New FileStream("COM" & portNumber, FileMode.Open, FileAccess.Read, FileShare.ReadWrite, 1)
        Dim reader As New Thread(AddressOf receive)
        reader.IsBackground = True
        reader.Start(input)
    End Sub

    Private Sub receive(ByVal stream As Object)
        Dim buffer(255) As Byte
        Try
            Do
                Dim n As Integer = CType(stream, FileStream).Read(buffer, 0, buffer.Length)
                If n = 0 Then Thread.Sleep(10)
                SyncLock arrived
                    For i As Integer = 0 To n - 1
                        arrived.Enqueue(buffer(i))
                    Next
                End SyncLock
            Loop
        Catch
            ' The link was closed.
        End Try
    End Sub

    Public Sub Write(ByVal text As String)
        Dim bytes As Byte() = System.Text.Encoding.ASCII.GetBytes(text)
        port.Write(bytes, 0, bytes.Length)
        port.Flush()
    End Sub

    ' Moves at most n of the bytes that have arrived (all of them when n = 0) into InputStream.
    Public Function Read(ByVal n As Integer) As Integer
        SyncLock arrived
            If n = 0 OrElse n > arrived.Count Then n = arrived.Count
            InputStream = New Byte(n - 1) {}
            For i As Integer = 0 To n - 1
                InputStream(i) = arrived.Dequeue()
            Next
        End SyncLock
        Return n
    End Function

    Public Sub Close()
        If port IsNot Nothing Then port.Close() : input.Close()
        port = Nothing
    End Sub
End Class
