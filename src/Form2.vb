' Runs the debugger window: it loads a uVM package, sends run, pause and step commands to the
' target through zApp.debugger.wire, and polls that link on a timer. Toolbar clicks and a
' successful package load both update flags in guiState and then call doEnables. The form load
' event wires guiState to the form before its first doEnables call, then opens any startup
' package. Breakpoint edits in the source editor are passed on to zApp.debugger.
Imports System.IO
Partial Public Class Form2
    Inherits System.Windows.Forms.Form

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub

    Dim startupPackage As String
    ''' <summary>
    ''' Holds the session flags (openProject, Running, Paused); doEnables is called after each
    ''' change so the controls match them.
    ''' </summary>
    Friend guiState As New guiStateModel

    Private Sub Form2_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The state model is given this form first, so the doEnables call that follows can act on
        ' its controls.
        guiState.constructor(Me)
        guiState.doEnables()
        If Not startupPackage.Equals("") Then
            OpenDebugPackage(startupPackage)
        End If
    End Sub

    ''' <summary>
    ''' Sets the package that Form2_Load opens, so it is called before the form loads; it also puts
    ''' the package in the title bar.
    ''' </summary>
    Public Sub setStartupPackage(ByVal package As String)
        startupPackage = package
        Text = "uVMStudio [" & package & "]"
    End Sub
    ''' <summary>
    ''' Returns what zApp.loadDebugProject returns; only on success is openProject set and the
    ''' controls refreshed.
    ''' </summary>
    Public Function OpenDebugPackage(ByVal package As String) As Boolean
        OpenDebugPackage = zApp.loadDebugProject(package, Me)
        If OpenDebugPackage Then guiState.openProject = True : guiState.doEnables()
    End Function

    '' TOOLBAR
    '... Event handler for the toolbar button click
    Private Sub ToolBar1_ButtonClick(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolBarButtonClickEventArgs) Handles ToolBar1.ButtonClick
        If e.Button Is Open Then
            OpenFileDialog1.Filter = "Lornedex Package (*.uvm)|*.uvm "
            OpenFileDialog1.FilterIndex = 1
            OpenFileDialog1.FileName = "*.uvm"
            OpenFileDialog1.CheckFileExists = True
            'show the open file dialog
            If OpenFileDialog1.ShowDialog = DialogResult.OK Then
                If System.IO.File.Exists(OpenFileDialog1.FileName) Then
                    OpenDebugPackage(OpenFileDialog1.FileName)
                End If
            End If
        End If
        If e.Button Is Play Then
            zApp.debugger.wire.run()
            ' Play gives Running True and Paused False, while each step command below gives
            ' Running True and Paused True.
            guiState.Running = True : guiState.Paused = False
        End If
        If e.Button Is Pause Then
            zApp.debugger.wire.pause()
            guiState.Paused = True
        End If
        If e.Button Is StopRun Then
            ' The uVM has no end command: it is paused, and debugging is no longer running.
            zApp.debugger.wire.pause()
            guiState.Running = False : guiState.Paused = False
        End If
        If e.Button Is StepInto Then
            Console.WriteLine("singleStep")
            zApp.debugger.wire.singleStep()
            guiState.Running = True : guiState.Paused = True
        End If
        If e.Button Is StepOut Then
            zApp.debugger.wire.stepOut()
            guiState.Running = True : guiState.Paused = True
        End If
        If e.Button Is StepOver Then
            zApp.debugger.wire.stepOver()
            guiState.Running = True : guiState.Paused = True
        End If
        If e.Button Is Options Then
            frmOptions.DefInstance.ShowDialog()
            ' Disposed, so the next opening loads the settings afresh rather than adding to its lists.
            frmOptions.DefInstance.Dispose()
        End If
        ' Runs after every click, including buttons that match no branch above.
        guiState.doEnables()
    End Sub

    Private Sub tmrRS232_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles tmrRS232.Tick
        Try
            ' Any exception from a poll is dropped, so the timer keeps ticking and tries again on
            ' the next tick.
            zApp.debugger.wire.pollTick()
        Catch
        End Try
    End Sub

    Private Sub Panel1_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Panel1.Paint

    End Sub

    Private Sub JProject1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles JProject1.Load

    End Sub

    Private Sub Splitter2_SplitterMoved(ByVal sender As System.Object, ByVal e As System.Windows.Forms.SplitterEventArgs) Handles Splitter2.SplitterMoved

    End Sub

    Private Sub JSourceEditor1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles JSourceEditor1.Load

    End Sub

    Private Sub JSourceEditor1_BreakPointsChanged(ByRef breaks() As Integer) Handles JSourceEditor1.BreakPointsChanged
    End Sub
    Private Sub JSourceEditor1_BreakPointChanged(ByRef break As Integer) Handles JSourceEditor1.BreakPointChanged
        ' Passes the editor's full class name along with the changed breakpoint value.
        zApp.debugger.BreakPointsChanged(JSourceEditor1.getFullClassName, break)
    End Sub
End Class
