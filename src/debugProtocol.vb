''******************************************************************************
''Encodes the communication link between programs under test and uVM-Studio
''frame is an array that collects the bytes of one frame.
''Frames are delimeted by byte value 0x7E. If the preceeding byte is the escape (0x7D), then 0x20
''is XOR'd into the next byte. If it is not escaped, the data can pass direct
''******************************************************************************
Imports LornedexDebugger
Imports System.Drawing
''' <summary>
''' Link to the uVM over RS232. Outgoing commands are short text strings. Incoming bytes are
''' assembled into frames laid out as length MSB, length LSB, code, then data.
''' </summary>
Friend Class debugProtocol

    Dim parent As debugProject
    Dim buffer, debugBuffer As String
    'Virtual Address language and Command claassification
    Const COMMAND_RUN As String = "r"
    Const COMMAND_PAUSE As String = "p"
    Const COMMAND_STEP As String = "s"
    Const ADD_BREAKPOINT As String = "a"
    Const DEL_BREAKPOINT As String = "d"
    Const GET_BREAKPOINTS As String = "g"
    Const COMMAND_STEP_OVER As String = "o"
    Const COMMAND_STEP_OUT As String = "u"

    'Class vars that specify state and content
    Dim state As Integer
    Dim dataSize As Integer
    Dim image() As Integer
    Dim address As Integer
    Dim Index As Integer
    Dim chunkSize As Integer
    Dim getBreakpointBuffer As String

    'Constanst (in use)
    Const STATE_WAITING_FOR_BREAKPOINT As Short = 0
    Const STATE_PARSE_ADDRESS_LSB As Short = 1
    Const STATE_PARSE_ADDRESS_MSB As Short = 2
    Const STATE_PARSE_SIZE_LSB As Short = 3
    Const STATE_PARSE_SIZE_MSB As Short = 4
    Const STATE_PARSE_CHUNK As Short = 5
    Const STATE_PARSE_DATACHUNK As Short = 6
    Const STATE_PARSE_BREAKPOINT As Short = 7
    'Constants - Debug Comm
    Const ESC_XOR As Short = &H20
    Const FrameFlag As Short = &H7E
    Const ESC_FrameFlag As Short = &H7D
    Dim previousByte As Integer

    'Frame constants
    Const FRAME_LEN_MSB As Short = 0
    Const FRAME_LEN_LSB As Short = 1
    Const FRAME_CODE As Short = 2
    Const FRAME_DATA As Short = 3

    'Codes supported
    Const CODE_HITBREAKPOINT As Short = 1
    Const CODE_IMAGE As Short = 2
    Const CODE_IMAGE_SIZE As Short = 3
    Const CODE_ISBREAKPOINT As Short = 4
    Const CODE_DEBUG As Short = 5

    'Data members to support frame construction
    Dim frame(1024) As Object
    Dim framePointer As Integer

    'RS232 Comm link
    Private myBaud As Integer = 57600
    Private myComm As Integer = 1
    Private myMSComm As New rs232()
    Private commOpen As Boolean

    ''' <summary>
    ''' Plain method, not New, so it must be called explicitly after the instance is created.
    ''' Non-numeric text makes CInt throw.
    ''' </summary>
    Public Sub constructor(ByRef project As debugProject, ByRef comm As String, ByRef baud As String)
        parent = project
        openComm(CInt(baud), CInt(comm))
    End Sub
    'Event triggred on a timed basis - sucks in the com buffer.
    Public Sub pollTick()
        Dim comm As rs232 = getComm()
        If comm IsNot Nothing Then
            Try
                dataArrived(comm)
            Catch e As Exception
                ' Only exceptions whose text contains "Unknown" close the port, and the next
                ' getComm then tries to reopen it. All other exceptions are ignored.
                If e.ToString.IndexOf("Unknown") <> -1 Then
                    myMSComm.Close()
                    commOpen = False
                End If
            End Try
        End If
    End Sub
    'Opens a comm link, sets the baud rate and the comm port
    Public Function openComm(ByVal baud As Integer, ByVal comm As Integer) As Boolean
        myComm = comm : myBaud = baud
        Try
            ' 8 data bits, no parity, 1 stop bit. Open failures are caught here, so the caller
            ' only sees False.
            myMSComm.Open(myComm, myBaud, 8, rs232.DataParity.Parity_None, rs232.DataStopBit.StopBit_1, 20000)
            commOpen = True
        Catch
            commOpen = False
        End Try
        Return commOpen
    End Function
    'Accessor for the mscomm component.
    Public Function getComm() As rs232
        On Error GoTo Failure1
        ' A closed port is reopened on every call, so each poll or command retries the open.
        If commOpen Then Return myMSComm
        If openComm(myBaud, myComm) Then Return myMSComm
        Return Nothing
Failure1:
        ' Reached only if the open raises an error. After the message the function returns
        ' Nothing.
        Dim msg As String = "COM" & myComm & " failed to open. If another application is using this comm port close the application and try again"
        MsgBox(msg, vbOKOnly + vbInformation, "COM Failed")
    End Function

    Private Sub writeRs232(ByVal command As String)
        Dim comm As rs232 = getComm()
        If comm IsNot Nothing Then
            Try
                ' Write errors are ignored. When no port can be opened, the command is silently
                ' not sent.
                comm.Write(command)
            Catch
            End Try
        End If
    End Sub
    Public Sub singleStep()
        Call writeRs232(COMMAND_STEP)
    End Sub
    Public Sub stepOut()
        Call writeRs232(COMMAND_STEP_OUT)
    End Sub
    Public Sub stepOver()
        Call writeRs232(COMMAND_STEP_OVER)
    End Sub
    '****************************************************************************
    'Running and Pausing 
    '****************************************************************************
    Public Sub run()
        Call writeRs232(COMMAND_RUN)
    End Sub
    Public Sub pause()
        Call writeRs232(COMMAND_PAUSE)
    End Sub
    '****************************************************************************
    'Breakpoints are stored in the uVM. When a debugging session starts, RS232 is
    'used to return a list of points. These are denoted by the state machine.
    '****************************************************************************
    Public Sub getBreakpoints()

        ' Buffer and state are reset before the request goes out, so every reply is collected from
        ' empty.
        getBreakpointBuffer = ""
        state = STATE_PARSE_BREAKPOINT
        Call writeRs232(GET_BREAKPOINTS)
    End Sub
    Public Sub addBreakpoint(ByRef pc As Integer)
        ' The address is sent as decimal text followed by the command letter, e.g. pc 300 gives
        ' "300a".
        Call writeRs232(pc & ADD_BREAKPOINT)
    End Sub
    Public Sub delBreakpoint(ByRef pc As Integer)
        Call writeRs232(pc & DEL_BREAKPOINT)
    End Sub
    ''' <summary>
    ''' Parses the comma-terminated list and stops at 65535. Example: "12,40,65535," adds pc 12 and
    ''' 40.
    ''' </summary>
    Public Sub setBreakPoints()
        Dim pc, i As Integer
        Dim starts As Integer = InStr(getBreakpointBuffer, ",")
        While starts <> 0
            pc = CInt(Val(Mid(getBreakpointBuffer, i + 1, starts - i - 1)))
            If pc = 65535 Then Exit While
            parent.addBreakpointAtPc(pc)
            i = starts
            starts = InStr(i + 1, getBreakpointBuffer, ",")
        End While
    End Sub

    '****************************************************************************
    'Called as each char is read
    '****************************************************************************
    Private Function getFrameSize() As Integer
        ' Big-endian length that counts the length and code bytes too. Example: bytes 0 and 8 give
        ' 8, which is 5 data bytes.
        Return 256 * frame(FRAME_LEN_MSB) + frame(FRAME_LEN_LSB)
    End Function

    Public Function dataArrived(ByVal comm As rs232) As Boolean
        ' The value returned by Read is used as the byte count. Zero makes the loop run no times.
        Dim rawInStream, i, nbytes As Integer

        nbytes = comm.Read(0) - 1
        For i = 0 To nbytes
            'Generates a character that is the first byte
            rawInStream = comm.InputStream(i)
            'End of the frame. discard preceeding bytes and get ready for another frame
            If rawInStream = FrameFlag Then
                'We know the length now
                If framePointer > 0 AndAlso framePointer <= UBound(frame) + 1 AndAlso framePointer = getFrameSize() Then
                    Call decodeFrame()
                End If
                ' Partial frames are dropped at every flag. A frame can still span several polls,
                ' because framePointer and previousByte are fields.
                framePointer = 0
            ElseIf rawInStream = ESC_FrameFlag Then
                previousByte = ESC_FrameFlag
            Else 'copy chars
                Dim ch As Integer
                If previousByte = ESC_FrameFlag Then
                    ch = rawInStream Xor ESC_XOR
                    'pad buffer
                    If ch < 100 Then
                        Dim k As Integer
                        For k = 1 To ch
                            appendFrameByte(0)
                        Next
                    Else
                        appendFrameByte(ch)
                    End If
                Else
                    appendFrameByte(rawInStream)
                End If
                previousByte = 0
            End If
        Next
    End Function

    Private Sub appendFrameByte(ByVal value As Integer)
        If framePointer <= UBound(frame) Then
            frame(framePointer) = value : framePointer = framePointer + 1
        Else
            ' Marks overflow. The pointer stays past the end until the next flag so the oversized
            ' frame is discarded.
            framePointer = UBound(frame) + 2
        End If
    End Sub

    Private Function getFrameDataString() As String
        Dim s As String
        Dim i As Integer
        For i = FRAME_DATA To framePointer - 1
            s = s + Chr(frame(i))
        Next
        Return s
    End Function

    Private Sub copyFrameData(ByRef startIndex As Integer)
        Dim i As Integer
        ' Copies 64 entries from the data start, clipping at the end of the image. A missing image
        ' or negative index is ignored.
        If image Is Nothing OrElse startIndex < 0 Then Exit Sub
        For i = 0 To &H3F
            If startIndex + i > UBound(image) Then Exit For
            image(startIndex + i) = frame(FRAME_DATA + i)
        Next
    End Sub

    Private Sub decodeFrame()
        Select Case frame(FRAME_CODE)
            Case CODE_HITBREAKPOINT
                address = Val(getFrameDataString())
                ' Wraps negative values into 0..65535, e.g. -2 becomes 65534. The address is kept
                ' and later used as the pc for the image dump.
                If address < 0 Then address = address + 65536
                parent.hitBreakPoint(address)

            Case CODE_ISBREAKPOINT
                getBreakpointBuffer = getBreakpointBuffer & getFrameDataString & ","
                ' Each frame carries one address. 65535 is the end marker that triggers
                ' setBreakPoints.
                If Right(getBreakpointBuffer, 6) = "65535," Then
                    Call setBreakPoints() : state = STATE_WAITING_FOR_BREAKPOINT
                End If
            Case CODE_IMAGE_SIZE
                ' Big-endian byte count. Example: 01 00 gives 256 entries (0..255), and the chunk
                ' index restarts.
                ReDim image(256 * frame(FRAME_DATA) + frame(FRAME_DATA + 1) - 1)
                Index = 0
            Case CODE_IMAGE
                If image IsNot Nothing Then
                    Call copyFrameData(Index)
                    ' Chunks carry no offset and are placed in arrival order. With 256 entries the
                    ' dump happens after the fourth chunk.
                    Index = Index + &H40 'next chunk
                    If Index > UBound(image) Then
                        parent.dumpImage(image, address)
                    End If
                End If

            Case CODE_DEBUG
                parent.debugDataArrived(getFrameDataString)
        End Select
    End Sub
End Class
