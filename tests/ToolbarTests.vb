Imports System.Windows.Forms
Imports com.lornedex.uVMStudio
Imports Xunit

' The toolbar: its commands to the uVM, and the buttons that guiStateModel enables.
<Collection("uVM")>
Public Class ToolbarTests

    ' Open, Run, Pause, End, Step Into, Step Over and Step Out: 1 where enabled.
    Private Function Enables(ByVal f As Form2) As String
        Dim s As String = ""
        ' The array order fixes each digit's place, so "0100100" reads as only Run and Step Into
        ' enabled.
        For Each b As ToolBarButton In New ToolBarButton() {f.Open, f.Play, f.Pause, f.StopRun, f.StepInto, f.StepOver, f.StepOut}
            s &= If(b.Enabled, "1", "0")
        Next
        Return s
    End Function

    <Fact>
    Public Sub ButtonsFollowTheDebuggingState()
        Dim f As Form2 = OpenWindow("missing.uvm")
        ' With a file name that is missing, only Open is enabled.
        Assert.Equal("1000000", Enables(f))
        f.Close()
        ' A loaded file enables only Run and Step Into, the state that End returns to below.
        f = OpenOnFile()
        Assert.Equal("0100100", Enables(f))
        Click(f, f.Play)
        ' While running, only Pause and End are enabled.
        Assert.Equal("0011000", Enables(f))
        Click(f, f.Pause)
        ' Paused enables Run, End and the three step buttons.
        Assert.Equal("0101111", Enables(f))
        Click(f, f.StopRun)
        Assert.Equal("0100100", Enables(f))
        Click(f, f.StepInto)
        ' Step Into from the loaded state gives the same buttons as Pause.
        Assert.Equal("0101111", Enables(f))
        ' A stop report from the uVM pauses a run.
        Click(f, f.Play)
        Arrive(&H7E, 0, 5, 1, AscW("2"), AscW("4"), &H7E)
        ' The check is retried through WaitFor rather than asserted at once, so the report need
        ' not be handled before Arrive returns.
        WaitFor(Function() Enables(f) = "0101111")
        f.Close()
    End Sub

    <Fact>
    Public Sub CommandsGoToTheUvmAndEndLetsRunStartAgain()
        WithFarEnd(5, Example, Sub(f, far)
                                   Click(f, f.Play)
                                   Click(f, f.Pause)
                                   Click(f, f.Play)
                                   Click(f, f.StopRun)
                                   ' After End, Run must be enabled again for the next run.
                                   Assert.True(f.Play.Enabled)
                                   Click(f, f.StepInto)
                                   Click(f, f.StepOver)
                                   Click(f, f.StepOut)
                                   ' The expected text fixes both which commands reach the far end
                                   ' and their order.
                                   Assert.Equal("grprpsou", ReadUntil(far, "sou"))
                               End Sub)
    End Sub

    <Fact>
    Public Sub OptionsButtonShowsTheOptionsDialog()
        Dim f As Form2 = OpenWindow("")
        Dim shown As Form = Nothing
        ' The handler keeps the dialog before closing it, for the checks after the click.
        Answer(Sub(dialog)
                   shown = dialog
                   dialog.Close()
               End Sub)
        Click(f, f.Options)
        Assert.IsType(Of frmOptions)(shown)
        ' The closed dialog must end up disposed.
        Assert.True(shown.IsDisposed)
        f.Close()
    End Sub
End Class
