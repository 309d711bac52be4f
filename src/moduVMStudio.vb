' Holds the application's shared constants, public global fields and small string and file
' helpers, and contains Main, the program entry point. Main builds Form2, hands it the first
' command-line argument (or an empty string) as the startup package, then runs it as the Windows
' Forms message loop. The global fields are public module members, so any code in the program
' reads and writes the same values. getUniqueKey keeps a private counter that lives for one run of
' the program.
Imports System.Windows.Forms.Application

Module moduVMStudio

    '/*	-----------------------------------------
    '*	uVM-Studio Constants
    '*	
    '*	Notes: zReal Studio constants.
    '*  
    '*	End Notes 
    '*	--------------------------------------------- */

	Public Const APP_NAME as string = "uVM-Studio"

    Public Const GUI_IMAGE_NEW As String = "5k"
    Public Const GUI_IMAGE_OPEN As String = "6k"
    Public Const GUI_IMAGE_SAVE As String = "10k"
    Public Const GUI_IMAGE_CUT As String = "1k"
    Public Const GUI_IMAGE_COPY As String = "0k"
    Public Const GUI_IMAGE_PASTE As String = "7k"
    Public Const GUI_IMAGE_UNDO As String = "14k"

    Public Const GUI_IMAGE_RUN As String = "9k"
    Public Const GUI_IMAGE_HALT As String = "18k"
    Public Const GUI_IMAGE_STEP As String = "11k"
    Public Const GUI_IMAGE_STEPOVER As String = "12k"
    Public Const GUI_IMAGE_RESET As String = "19k"
    Public Const GUI_IMAGE_END As String = "3k"

    Public Const GUI_IMAGE_ZOOMIN As String = "20k"
    Public Const GUI_IMAGE_ZOOMOUT As String = "21k"
    Public Const GUI_IMAGE_RECORD As String = "22k"

    Public Const GUI_IMAGE_XMLDELETE As String = "23k"
    Public Const GUI_IMAGE_XMLIMPORT As String = "24k"
    Public Const GUI_IMAGE_XMLSAVE As String = "25k"
    Public Const GUI_IMAGE_XMLSCRIPT As String = "26k"

    ''' <summary>
    ''' Numbering restarts at RUN and again at OPENXML, so values repeat across groups (NEW and RUN
    ''' are both 1). A value only has meaning within its own group.
    ''' </summary>
    Public Const GUI_BUTTON_NEW As Short = 1
    Public Const GUI_BUTTON_OPEN As Short = 2
    Public Const GUI_BUTTON_SAVE As Short = 3
    Public Const GUI_BUTTON_SEP1 As Short = 4
    Public Const GUI_BUTTON_CUT As Short = 5
    Public Const GUI_BUTTON_COPY As Short = 6
    Public Const GUI_BUTTON_PASTE As Short = 7
    Public Const GUI_BUTTON_SEP2 As Short = 8
    Public Const GUI_BUTTON_UNDO As Short = 9
    Public Const GUI_BUTTON_SEP3 As Short = 10
    Public Const GUI_BUTTON_RUN As Short = 1
    Public Const GUI_BUTTON_RECORD As Short = 2
    Public Const GUI_BUTTON_HALT As Short = 3
    Public Const GUI_BUTTON_END As Short = 4
    Public Const GUI_BUTTON_SEP4 As Short = 5
    Public Const GUI_BUTTON_STEP As Short = 6
    Public Const GUI_BUTTON_STEPOVER As Short = 7
    Public Const GUI_BUTTON_STEPOUT As Short = 8
    Public Const GUI_BUTTON_OPENXML As Short = 3
    Public Const GUI_BUTTON_SAVEXML As Short = 4
    Public Const GUI_BUTTON_DELETEXML As Short = 5

    Public myCompleted As Boolean
    Public globalIsRunning As Boolean

    Public globalReturnValue As Object
    Public globalRemote As Object
    Public globalLastMultiply As Int32

    Public globalSourceOffset As Int32
    Public globalCurrentSourcePosition As Int32

    Private myKeyCounter As Integer

    ''' <summary>
    ''' The counter is incremented before the key is built, so the first call returns "1key" and the
    ''' second "2key". Keys are unique only within one run, because the counter starts at zero each
    ''' time.
    ''' </summary>
    Function getUniqueKey() As String
        myKeyCounter = myKeyCounter + 1
        getUniqueKey = myKeyCounter & "key"
        Exit Function
    End Function

    ''' <summary>
    ''' Removes matching outer quote pairs repeatedly, so ""x"" becomes "x" and then x. Both ends
    ''' must be quotes: "a keeps its quote. A lone " is kept because its length is below 2.
    ''' </summary>
    Function trimQuotes(ByVal trimMe As String) As String
        Dim temp As String
        temp = trimMe
        Do While Len(temp) >= 2 And Microsoft.VisualBasic.Left(temp, 1) = """" And Microsoft.VisualBasic.Right(temp, 1) = """"
            temp = Mid(temp, 2, Len(temp) - 2)


        Loop

        trimQuotes = temp
    End Function

    ''' <summary>
    ''' Appends one flag per character: "1" where the character equals its upper-case form (digits
    ''' and punctuation included), otherwise "0". For example "aB1" gives "aB1011", so "ab" and "AB"
    ''' give different keys ("ab00" and "AB11").
    ''' </summary>
    Function createKey(ByRef symbol) As Object


        Dim i As Short
        Dim Key1 As Object
        For i = 1 To Len(symbol)
            If Mid(symbol, i, 1) = UCase(Mid(symbol, i, 1)) Then
                Key1 = Key1 & "1"
            Else
                Key1 = Key1 & "0"

            End If
        Next

        createKey = symbol & Key1


    End Function
    ''' <summary>
    ''' Left-pads the hex text with zeros and keeps the rightmost places characters. For example
    ''' (255, 4) gives "0000FF", which becomes "00FF". Longer values lose their high digits: (256,
    ''' 2) gives "00".
    ''' </summary>
    Function Dec2HexPlaces(ByRef dec, ByRef places)
        Dec2HexPlaces = Right(New String("0", CInt(places)) & Hex(dec), places)
    End Function

    ''' <summary>
    ''' The comparison is late-bound on untyped arguments, and on a tie b is returned.
    ''' </summary>
    Function max(ByRef A, ByRef b) As Object
        'Combinatorial logic

        If A > b Then
            max = A
        Else
            max = b
        End If


    End Function


    Function min(ByRef A, ByRef b) As Object
        'Combinatorial logic

        If A < b Then
            min = A
        Else
            min = b
        End If


    End Function

    Function getPath(ByRef filename As String) As String

        'Combinatorial logic
        Dim i As Short


        ' Scans backward for the last backslash and returns the text before it, so "C:\a\b.txt"
        ' gives "C:\a". Forward slashes are not recognised.
        For i = Len(filename) To 1 Step -1

            If Mid(filename, i, 1) = "\" Then
                getPath = Left(filename, i - 1)
                Exit For
            End If
        Next

        ' The loop only reaches 0 when no backslash was found, so the whole name is returned.
        If i = 0 Then getPath = filename

    End Function

    ''' <summary>
    ''' Appends CRLF after every line, including the last. Passing any non-Nothing include drops
    ''' lines whose trimmed, upper-cased text starts with "#INCLUDE". On an empty file the result is
    ''' never assigned and stays Nothing.
    ''' </summary>
    Function readFileAsString(ByRef filename As String, Optional ByRef include As Object = Nothing) As String

        Dim strLine As String
        Dim file As Int32

        file = FreeFile() 'Return first unused FileNumber

        FileOpen(file, filename, OpenMode.Input)

        'LoopUntil the end of the file.

        Do Until EOF(file)

            strLine = LineInput(file)
            If Not (IsNothing(include)) Then
                'ignore include lines

                If Left(UCase(Trim(strLine)), 8) <> "#INCLUDE" Then
                    readFileAsString = readFileAsString & strLine & vbCrLf

                End If
            Else
                readFileAsString = readFileAsString & strLine & vbCrLf

            End If
        Loop
        FileClose(file)
    End Function

    Function removePath(ByRef filename As String) As String

        'Combinatorial logic

        Dim i As Short

        For i = Len(filename) To 1 Step -1

            If Mid(filename, i, 1) = "\" Then
                ' Returns the text after the last backslash, so "C:\a\b.txt" gives "b.txt". With
                ' no backslash, the check below returns the input unchanged.
                removePath = Right(filename, Len(filename) - i)

                Exit For
            End If
        Next

        If i = 0 Then removePath = filename

    End Function

    ''' <summary>
    ''' Windows Forms needs a single-threaded apartment. Run returns only when f closes.
    ''' </summary>
    <STAThread()>
    Public Sub Main(ByVal args() As String)
        Dim f As New Form2()
        If args.Length > 0 Then
            f.setStartupPackage(args(0))
        Else
            f.setStartupPackage("")        
		End If
        
        Run(f)

    End Sub
    Public zApp As New zApp

    Public Declare Function BitBlt Lib "gdi32" (ByVal hDestDC As Integer, ByVal X As Integer, ByVal Y As Integer, ByVal nWidth As Integer, ByVal nHeight As Integer, ByVal hSrcDC As Integer, ByVal xSrc As Integer, ByVal ySrc As Integer, ByVal dwRop As Integer) As Integer
    ''' <summary>
    ''' These values are passed as the dwRop argument of BitBlt above.
    ''' </summary>
    Public Const srccopy As Integer = &HCC0020
    Public Const srcpaint As Integer = &HEE0086
    Public Const NOTSRCCOPY As Integer = &H330008
    Public Const srcinvert As Integer = &H660046



    Public Const PI As Double = 3.14159265358979
    Public Const PT_MOVETO As Short = 6

    Public includePathCount As Int32

    ''' <summary>
    ''' A bound of 100 gives 101 elements, indexed 0 to 100.
    ''' </summary>
    Public includePath(100) As String

End Module
