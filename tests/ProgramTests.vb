Imports System.Diagnostics
Imports System.Windows.Forms
Imports com.lornedex.uVMStudio
Imports Xunit

' What the main window does, through Form2 and the parts it joins.
<Collection("uVM")>
Public Class ProgramTests

    <Fact>
    Public Sub StartOpensThePackageNamedAndChoosingAClassOpensItsSource()
        Dim f As Form2 = OpenWindow(Example)
        Assert.Equal("uVMStudio [" & Example & "]", f.Text)
        ' The first class opens when the window starts. Node text is the name after its last ".",
        ' so the nested class keeps its "$" and shows as "Outer$Inner".
        Assert.Equal("demo(Blink()Outer()Outer$Inner())", Texts(f.JProject1.Controls(0)))
        Assert.EndsWith("Blink.java", f.JSourceEditor1.filename)
        Assert.Equal("      7          while (true) {", Line(f, 7))
        ' Index 1 of the "demo" package is Outer.
        ChooseClass(f, 1)
        Assert.EndsWith("Outer.java", f.JSourceEditor1.filename)
        Assert.Equal("     14                  Thread.yield();", Line(f, 14))
        f.Close()

        ' A package file that doesn't exist leaves both the tree and the editor empty, and
        ' OpenWindow still returns a window.
        f = OpenWindow("missing.uvm")
        Assert.Equal("", Texts(f.JProject1.Controls(0)))
        Assert.Equal(0, Lines(f).Items.Count)
        f.Close()
    End Sub

    <Fact>
    Public Sub OpeningAPackageOpensTheLinkAndAsksForTheStoredBreakpoints()
        ' The window starts with no package. OpenDebugPackage then opens the link, and "g" is the
        ' request for the breakpoints stored in the device.
        WithFarEnd(5, "", Sub(f, far)
                              Assert.True(f.OpenDebugPackage(Example))
                              Assert.Equal("g", ReadUntil(far, "g"))
                          End Sub)
    End Sub

    <Fact>
    Public Sub ToggledBreakPointGoesToTheUvmWhereTheLineHasCode()
        WithFarEnd(5, Example, Sub(f, far)
                                   ToggleBreakPoint(f, 3)
                                   ToggleBreakPoint(f, 8)
                                   Assert.StartsWith("*     8", Line(f, 8))
                                   ToggleBreakPoint(f, 8)
                                   Assert.StartsWith("      8", Line(f, 8))
                                   ' A line of the nested class Outer$Inner, in Outer's source.
                                   ChooseClass(f, 1)
                                   ToggleBreakPoint(f, 14)
                                   Assert.Equal("g24a24d72a", ReadUntil(far, "72a"))
                               End Sub)
    End Sub

    <Fact>
    Public Sub StopInAnInnerClassShowsTheLineInTheOuterSource()
        Dim f As Form2 = OpenOnFile()
        Arrive(&H7E, 0, 5, 1, AscW("7"), AscW("2"), &H7E)
        WaitFor(Function() f.JSourceEditor1.filename.EndsWith("Outer.java"))
        Assert.StartsWith(" >   14", Line(f, 14))
        Assert.Equal(13, Lines(f).SelectedIndex)
        f.Close()
    End Sub

    <Fact>
    Public Sub StoredBreakpointListMarksItsLines()
        Dim f As Form2 = OpenOnFile()
        Arrive(&H7E, 0, 5, 4, AscW("2"), AscW("4"), &H7E, &H7E, 0, 8, 4, AscW("6"), AscW("5"), AscW("5"), AscW("3"), AscW("5"), &H7E)
        WaitFor(Function() Line(f, 8).StartsWith("*"))
        Assert.StartsWith(" ", Line(f, 7))
        f.Close()
    End Sub

    <Fact>
    Public Sub MemoryImageShowsTheFieldsAndTheirValues()
        Dim f As Form2 = OpenOnFile()
        ' Image size 256, the zero byte escaped as a run of one; then four chunks of 64, mostly runs.
        Arrive(&H7E, 0, 5, 3, 1, &H7D, 1 Xor &H20, &H7E)
        ' This chunk holds bytes 3 and 7 and then a run of 62 zeros, 64 bytes in all. Its length
        ' 0x43 is 64 + 3. Bytes 0 and 1 become the values of count and level.
        Arrive(&H7E, 0, &H43, 2, 3, 7, &H7D, 62 Xor &H20, &H7E)
        For chunk As Integer = 2 To 4
            Arrive(&H7E, 0, &H43, 2, &H7D, 64 Xor &H20, &H7E)
        Next
        WaitFor(Function() Texts(f.JTasks1.Controls(0)) <> "")
        Assert.Equal("DEBUGGER(PC = 0()LOCATION = ()demo.Blink.count(ADDRESS = 0()VALUE = 3())demo.Outer.level(ADDRESS = 1()VALUE = 7()))", Texts(f.JTasks1.Controls(0)))
        f.Close()
    End Sub

    <Fact>
    Public Sub DebugTextShowsInTheImmediateWindowAndFramesSurviveSplitsAndOverflow()
        Dim f As Form2 = OpenOnFile()
        ' "a~b": the 7E in the data is escaped. The frame comes in two reads.
        Arrive(&H7E, 0, 6, 5, AscW("a"), &H7D)
        ' One poll reads the first half alone, ending on the 7D escape, so the escape has to carry
        ' over into the next read.
        WaitFor(Function() True)
        Arrive(&H7E Xor &H20, AscW("b"), &H7E)
        WaitFor(Function() f.JTasks1.Controls(1).Text.Contains("a~b"))
        ' A frame longer than the buffer is dropped; the next one still arrives.
        Dim oversized(1100) As Byte
        For i As Integer = 0 To 1100
            oversized(i) = AscW("x")
        Next
        ' The declared length 0x0453 is followed by over a thousand "x" bytes with no closing
        ' flag. The first 7E then ends that frame and the second opens the "z" frame.
        Arrive(&H7E, 4, &H53, 5)
        Arrive(oversized)
        Arrive(&H7E, &H7E, 0, 4, 5, AscW("z"), &H7E)
        WaitFor(Function() f.JTasks1.Controls(1).Text.Contains("z"))
        Assert.DoesNotContain("x", f.JTasks1.Controls(1).Text)
        f.Close()
    End Sub

    <Fact>
    Public Sub DebugsTheExampleOnTheDeviceStandIn()
        Dim stubs As String = zApp.AppPath().Replace("\", "/") & "/../stubs/"
        ' socat runs uVM.exe under mono as COM5's far end, so its standard input and output carry
        ' the link.
        Dim device As Process = Socat(5, "EXEC:""mono " & stubs & "uVM/bin/Debug/net48/uVM.exe " & stubs & "example/blink.uvm""")
        Dim f As Form2 = OpenWindow(Example)
        Try
            ' Step Into runs line 7, which the device counts in memory byte 0, and stops at line 8.
            zApp.debugger.wire.addBreakpoint(24)
            ' One step moves the device's pc to 24 and counts the executed line in memory byte 0.
            ' Its stop report brings the debug text, the pc and the memory image.
            Click(f, f.StepInto)
            WaitFor(Function() Line(f, 8).StartsWith(" >"))
            WaitFor(Function() Texts(f.JTasks1.Controls(0)).Contains("demo.Blink.count(ADDRESS = 0()VALUE = 1())"))
            Assert.Contains("uVM stopped at pc 24", f.JTasks1.Controls(1).Text)
            ' The breakpoint stored in the device shows when the list is asked for, as opening asks.
            zApp.debugger.wire.getBreakpoints()
            WaitFor(Function() Line(f, 8).StartsWith("*>"))
            ' Run stops at the breakpoint set from the editor.
            ToggleBreakPoint(f, 9)
            Click(f, f.Play)
            WaitFor(Function() Line(f, 9).StartsWith("*>"))
            Assert.Contains("VALUE = 2", Texts(f.JTasks1.Controls(0)))
        Finally
            ' Killing socat in Finally stops the device and removes its pty even when a wait times
            ' out.
            device.Kill()
            f.Close()
        End Try
    End Sub

    <Fact>
    Public Sub OptionsReadTheShippedSettings()
        Dim options As New ApplicationOptions
        ' The shipped settings hold one source path, the example folder, followed by a Nothing
        ' entry.
        Assert.Equal(New String() {zApp.AppPath() & "\..\stubs\example\", Nothing}, options.getSourcePath())
        Assert.Equal(5, options.getComm())
        Assert.Equal(57600, options.getBaud())
    End Sub
End Class
