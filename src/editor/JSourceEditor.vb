Imports System.Collections.Generic
Imports System.Drawing
Imports System.IO

Namespace editor

    ''' <summary>
    ''' Shows one source file with line numbers, breakpoint marks (*) and the current line (>).
    ''' Double-click or F9 toggles the breakpoint of the selected line.
    ''' </summary>
    Public Class JSourceEditor
        Inherits System.Windows.Forms.UserControl

        Public Event BreakPointChanged(ByRef break As Integer)
        ''' <summary>
        ''' This is raised right after BreakPointChanged. It carries every breakpoint line of the
        ''' shown file, in the order the marks were added, not sorted.
        ''' </summary>
        Public Event BreakPointsChanged(ByRef breaks() As Integer)

        ''' <summary>
        ''' Each tab in a source line shows as this many spaces. A change takes effect at the next
        ''' redraw.
        ''' </summary>
        Public TabSpaces As Integer = 4
        Public btnBoxDown As Object

        ''' <summary>
        ''' Item i - 1 shows source line i. Both setCurrentLine and toggleBreakPoint convert between
        ''' SelectedIndex and line numbers on that basis.
        ''' </summary>
        Private WithEvents lines As New ListBox
        Private shown As String
        Private source() As String = New String() {}
        ''' <summary>
        ''' This is the 1-based line marked with "&gt;". Zero marks no line, since numbering starts
        ''' at 1.
        ''' </summary>
        Private currentLine As Integer
        ' The breakpoint lines of every file, kept while another file is shown.
        Private breakPoints As New Dictionary(Of String, List(Of Integer))

        Public Sub New()
            lines.Dock = DockStyle.Fill
            ' Without integral height the docked list fills the control exactly, and the monospace
            ' font keeps the padded numbers in one column.
            lines.IntegralHeight = False
            lines.Font = New Font(FontFamily.GenericMonospace, 9)
            Controls.Add(lines)
        End Sub

        ''' <summary>
        ''' Setting a path reads the whole file and clears the current line. Nothing empties the
        ''' list. The file's breakpoints stay, because they are kept by path.
        ''' </summary>
        Public Property filename() As String
            Get
                Return shown
            End Get
            Set(ByVal value As String)
                shown = value
                currentLine = 0
                If value Is Nothing Then source = New String() {} Else source = File.ReadAllLines(value)
                showLines()
            End Set
        End Property

        ' The dotted name of the class in the file shown: its package and the file's name.
        Public Function getFullClassName() As String
            ' Backslashes become slashes so the name is cut from either separator style:
            ' "src\demo\Blink.java" gives "Blink".
            Dim name As String = Path.GetFileNameWithoutExtension(shown.Replace("\", "/"))
            For Each text As String In source
                ' The first line beginning with "package " supplies the package: its first 8
                ' characters are dropped, then the ";" and blanks are trimmed. "package demo;" in
                ' Blink.java gives "demo.Blink". With no such line, the bare file name is
                ' returned.
                If text.Trim().StartsWith("package ") Then Return text.Trim().Substring(8).TrimEnd(";"c).Trim() & "." & name
            Next
            Return name
        End Function

        Public Sub setCurrentLine(ByVal line As Integer)
            currentLine = line
            showLines()
            If line >= 1 AndAlso line <= lines.Items.Count Then lines.SelectedIndex = line - 1
        End Sub

        ' Marks a breakpoint without raising the change events.
        Public Sub setBreakPoint(ByVal file As String, ByVal line As Integer)
            ' The same line is never stored twice. Marks can be set for a file not yet shown.
            ' Paths are compared as plain strings, so each spelling of a path has its own list.
            If Not marksOf(file).Contains(line) Then marksOf(file).Add(line)
            If file = shown Then showLines()
        End Sub

        ''' <summary>
        ''' Returns the stored list itself, making an empty one on first use, so callers change the
        ''' marks in place.
        ''' </summary>
        Private Function marksOf(ByVal file As String) As List(Of Integer)
            If Not breakPoints.ContainsKey(file) Then breakPoints(file) = New List(Of Integer)
            Return breakPoints(file)
        End Function

        Private Sub showLines()
            ' The list is rebuilt in full, so the selection and scroll position are saved here and
            ' restored only where the new list is long enough.
            Dim selected As Integer = lines.SelectedIndex
            Dim top As Integer = lines.TopIndex
            Dim marks As List(Of Integer) = New List(Of Integer)
            ' With no file shown, a throwaway empty list is used rather than a dictionary entry
            ' keyed by Nothing.
            If shown IsNot Nothing Then marks = marksOf(shown)
            lines.BeginUpdate()
            lines.Items.Clear()
            For i As Integer = 1 To source.Length
                lines.Items.Add(If(marks.Contains(i), "*", " ") & If(i = currentLine, ">", " ") & i.ToString().PadLeft(5) & "  " & source(i - 1).Replace(vbTab, Space(TabSpaces)))
            Next
            If selected < lines.Items.Count Then lines.SelectedIndex = selected
            If top < lines.Items.Count Then lines.TopIndex = top
            lines.EndUpdate()
        End Sub

        Private Sub toggleBreakPoint()
            ' With no selection, SelectedIndex is -1, so line becomes 0 and the next check rejects
            ' it.
            Dim line As Integer = lines.SelectedIndex + 1
            If shown Is Nothing OrElse line < 1 Then Exit Sub
            Dim marks As List(Of Integer) = marksOf(shown)
            Dim change As Integer = line
            If marks.Contains(line) Then
                marks.Remove(line)
                change = -line
            Else
                marks.Add(line)
            End If
            ' The list is redrawn before either event is raised, so handlers already see the new
            ' mark.
            showLines()
            RaiseEvent BreakPointChanged(change)
            ' The events pass ByRef, so a copied array is handed over: handlers get a snapshot of
            ' the list, not the list itself.
            Dim all() As Integer = marks.ToArray()
            RaiseEvent BreakPointsChanged(all)
        End Sub

        Private Sub lines_DoubleClick(ByVal sender As Object, ByVal e As EventArgs) Handles lines.DoubleClick
            toggleBreakPoint()
        End Sub

        Private Sub lines_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles lines.KeyDown
            If e.KeyCode = Keys.F9 Then toggleBreakPoint()
        End Sub
    End Class

End Namespace
