' Ties a debugger session, the project and task views of a Form2, and a debugProtocol serial link
' together. constructor must run first: it builds the session from the package, loads the
' class-file XML and the stored source paths into the project view, opens the wire with the stored
' comm and baud, and then asks the target for its breakpoints. As frames are decoded, the wire
' calls back into hitBreakPoint, dumpImage and debugDataArrived, and its breakpoint list reaches
' addBreakpointAtPc. BreakPointsChanged works the other way, turning an editor line change into a
' pc command for the wire.
Imports LornedexDebugger
Imports System.Drawing
Imports System.Xml

Friend Class debugProject

    Private session As LornedexDebugger.LornedexDebugger
    Private classFiles As XmlDocument
    Private root As String
    Private project As editor.JProject
    Private view As editor.JTasks
    Private gui As Form2
    Public wire As debugProtocol
    Private breakpoints As Collection

    Public Sub dumpImage(ByRef image() As Integer, ByRef pc As Integer)
        ' Any error from the session or the view is swallowed, so a bad image leaves the view as
        ' it was.
        On Error GoTo Failure
        view.RefreshXML(session.getDebuggerXML(image, pc))
        Exit Sub
Failure:
        On Error GoTo 0
    End Sub
    Public Sub debugDataArrived(ByRef data As String)
        view.printImmediate(data)
    End Sub
    Public Sub addBreakpointAtPc(ByRef pc As Integer)
        Dim line, filename As String
        Dim lineNo, i As Integer

        line = session.getSourceLocation(pc)
        If line <> "" Then
            i = InStrRev(line, ".")
            lineNo = CInt(Microsoft.VisualBasic.Right(line, Len(line) - i))
            filename = Microsoft.VisualBasic.Left(line, i - 1)
            i = InStr(filename, "$")
            If i > 0 Then filename = Microsoft.VisualBasic.Left(filename, i - 1)
            Call project.setCurrentBreakPoint(filename, lineNo)
        End If
    End Sub
    Private Function getClassBreakpoints(ByRef className As String) As Collection
        ' A missing key makes the Collection lookup raise, so the handler creates an empty
        ' collection under that key and returns it.
        On Error GoTo Exception1
        Return breakpoints(className)
Exception1:
        Dim b As New Collection
        breakpoints.Add(b, className)
        Return b
    End Function
    Private Function breakpointExists(ByRef sourceline As Integer, ByRef sourceLines() As Integer) As Boolean
        Dim i As Integer
        For i = 1 To UBound(sourceLines)
            If sourceline = sourceLines(i) Then Return True
        Next
        Return False
    End Function

    Private Function createLineKey(ByRef source As Integer) As String
        Return source & ".key"
    End Function

    Private Function breakpointsContain(ByRef classBreakpoints As Collection, ByRef sourceline As Integer) As Boolean
        Dim b As uVMBreakPoint
        ' The keyed lookup raises when no entry has the key "n.key", which turns into False.
        On Error GoTo NoExist : b = classBreakpoints(createLineKey(sourceline)) : Return True
NoExist: On Error GoTo 0 : Return False
    End Function

    Public Sub BreakPointsChanged(ByRef className As String, ByRef breakChange As Integer)
        If breakChange = 0 Then Exit Sub
        Dim pc As Integer = session.getPCLocation(className, Math.Abs(breakChange))
        If pc > 0 Then
            If breakChange > 0 Then
                wire.addBreakpoint(pc)
            Else
                wire.delBreakpoint(pc)
            End If
        End If
    End Sub

    Public Sub constructor(ByRef uVMPackage As String, ByVal frm As Form2)
        Dim classFilesXML As String
        Dim sourcePath() As String

        gui = frm
        session = New LornedexDebugger.LornedexDebugger
        session.createDebugger(uVMPackage)

        'Build a root from the package name
        root = getPath(uVMPackage)

        'Parse a jformated class tree - need the source path
        classFiles = New XmlDocument
        sourcePath = zApp.options.getSourcePath()
        classFilesXML = session.getClassFilesXML()
        classFiles.LoadXml(classFilesXML)

        'Add single project to the view
        project = frm.JProject1 : view = frm.JTasks1
        Call project.loadProject(classFilesXML, sourcePath, frm.JSourceEditor1)

        'Create a transport channel to the uVM
        wire = New debugProtocol
        Call wire.constructor(Me, zApp.options.getComm(), zApp.options.getBaud())

        ' The collection is created before the request, because replies arrive later through the
        ' wire and reach addBreakpointAtPc.
        breakpoints = New Collection
        Call wire.getBreakpoints()  'gets some more gui and sets breakpoints
    End Sub

    Public Sub hitBreakPoint(ByRef pc As Integer)
        Dim line, filename As String
        Dim i, Lineno As Integer

        line = session.getSourceLocation(pc)
        If line <> "" Then
            i = InStrRev(line, ".")
            Lineno = CInt(Microsoft.VisualBasic.Right(line, Len(line) - i))
            filename = Microsoft.VisualBasic.Left(line, i - 1)
            i = InStr(filename, "$")
            If i > 0 Then filename = Microsoft.VisualBasic.Left(filename, i - 1)
            Call project.setCurrentSourceLine(filename, Lineno)
        End If
        ' The GUI is set to paused even when no source location was found for the pc.
        gui.guiState.Paused = True : gui.guiState.doEnables()
    End Sub


End Class
''' <summary>
''' Holds the pc, the source line and the class name that constructor sets.
''' </summary>
Class uVMBreakPoint
    Public sourceline, pc As Integer
    Public className As String
    Sub constructor(ByRef pcl As Integer, ByRef src As Integer, ByRef Class_Renamed As String)
        sourceline = src : pc = pcl : className = Class_Renamed
    End Sub

End Class
