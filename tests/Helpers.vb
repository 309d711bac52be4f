Imports System.Diagnostics
Imports System.IO
Imports System.Linq
Imports System.Reflection
Imports System.Threading
Imports System.Windows.Forms
Imports com.lornedex.uVMStudio
Imports LornedexDebugger
Imports Xunit

' The tests share the program's Shared state (zApp) and the window system: they run one at a time.
<CollectionDefinition("uVM")>
Public Class UvmCollection
    Implements ICollectionFixture(Of SavedSettings)
End Class

' Sets the user's saved settings aside while the tests run, and puts them back after.
Public Class SavedSettings
    Implements IDisposable
    Private ReadOnly saved As String = GetSetting("uVMStudio", "options", "options")

    Public Sub New()
        Forget()
    End Sub

    Public Shared Sub Forget()
        Try
            DeleteSetting("uVMStudio")
        Catch
        End Try
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Forget()
        If saved <> "" Then SaveSetting("uVMStudio", "options", "options", saved)
    End Sub
End Class

Friend Module Ui
    Public ReadOnly Example As String = zApp.AppPath() & "\..\stubs\example\blink.uvm"

    ' The main window as Main starts it.
    Public Function OpenWindow(ByVal package As String) As Form2
        Dim f As New Form2
        f.setStartupPackage(package)
        f.Show()
        Return f
    End Function

    ' The window on the example, its link to the uVM being the file COM7, which the test fills.
    Public Function OpenOnFile() As Form2
        File.WriteAllBytes("COM7", New Byte() {})
        Dim f As Form2 = OpenWindow(Example)
        zApp.debugger.wire.openComm(57600, 7)
        Return f
    End Function

    ' Bytes arriving from the uVM, on the file that stands as COM7.
    Public Sub Arrive(ByVal ParamArray bytes() As Byte)
        Using s As New FileStream("COM7", FileMode.Append, FileAccess.Write, FileShare.ReadWrite)
            s.Write(bytes, 0, bytes.Length)
        End Using
    End Sub

    ' Clicks a toolbar button as the mouse does.
    Public Sub Click(ByVal f As Form2, ByVal button As ToolBarButton)
        GetType(ToolBar).GetMethod("OnButtonClick", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(f.ToolBar1, New Object() {New ToolBarButtonClickEventArgs(button)})
    End Sub

    Public Function Lines(ByVal f As Form2) As ListBox
        Return CType(f.JSourceEditor1.Controls(0), ListBox)
    End Function

    ' A source line as the editor shows it: breakpoint mark, current-line mark, number, text.
    Public Function Line(ByVal f As Form2, ByVal n As Integer) As String
        Return CStr(Lines(f).Items(n - 1))
    End Function

    ' Selects the line and presses F9.
    Public Sub ToggleBreakPoint(ByVal f As Form2, ByVal n As Integer)
        Lines(f).SelectedIndex = n - 1
        GetType(Control).GetMethod("OnKeyDown", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(Lines(f), New Object() {New KeyEventArgs(Keys.F9)})
    End Sub

    ' Chooses the n-th class of the first package in the project tree, as a click does.
    Public Sub ChooseClass(ByVal f As Form2, ByVal n As Integer)
        Dim tree As TreeView = CType(f.JProject1.Controls(0), TreeView)
        tree.SelectedNode = tree.Nodes(0).Nodes(n)
    End Sub

    ' A tree's node texts, each followed by its children in brackets.
    Public Function Texts(ByVal tree As Control) As String
        Return Texts(CType(tree, TreeView).Nodes)
    End Function

    Private Function Texts(ByVal nodes As TreeNodeCollection) As String
        Dim s As String = ""
        For Each n As TreeNode In nodes
            s &= n.Text & "(" & Texts(n.Nodes) & ")"
        Next
        Return s
    End Function

    ' Runs socat with the link COM<port> in the working folder as its first end.
    Public Function Socat(ByVal port As Integer, ByVal other As String) As Process
        File.Delete("COM" & port)
        Dim p As Process = Process.Start(New ProcessStartInfo("socat", "pty,raw,echo=0,link=COM" & port & " " & other) With {.UseShellExecute = False})
        WaitFor(Function() File.Exists("COM" & port))
        Return p
    End Function

    ' Runs the test with a window on package and a socat pty pair: the program's COM<port>, and
    ' the far end COM6, which the test reads.
    Public Sub WithFarEnd(ByVal port As Integer, ByVal package As String, ByVal test As Action(Of Form2, rs232))
        File.Delete("COM6")
        Dim link As Process = Socat(port, "pty,raw,echo=0,link=COM6")
        WaitFor(Function() File.Exists("COM6"))
        Dim far As New rs232
        far.Open(6, 57600, 8, rs232.DataParity.Parity_None, rs232.DataStopBit.StopBit_1, 0)
        Dim f As Form2 = OpenWindow(package)
        Try
            test(f, far)
        Finally
            link.Kill()
            f.Close()
        End Try
    End Sub

    ' Reads at the far end until the text received ends with last.
    Public Function ReadUntil(ByVal far As rs232, ByVal last As String) As String
        Dim s As String = ""
        WaitFor(Function()
                    Dim n As Integer = far.Read(0)
                    s &= System.Text.Encoding.ASCII.GetString(far.InputStream, 0, n)
                    Return s.EndsWith(last)
                End Function)
        Return s
    End Function

    ' When the next modal dialog shows, hands it to the handler, as a user answers it.
    Public Sub Answer(ByVal handler As Action(Of Form))
        Dim t As New System.Windows.Forms.Timer With {.Interval = 50}
        AddHandler t.Tick, Sub()
                               Dim dialog As Form = Application.OpenForms.Cast(Of Form).LastOrDefault(Function(d) d.Modal AndAlso d.Visible)
                               If dialog IsNot Nothing Then
                                   t.Stop()
                                   handler(dialog)
                               End If
                           End Sub
        t.Start()
    End Sub

    ' Types into the dialog's text box, where it has one, and clicks its first button: OK, or Yes.
    Public Sub Accept(ByVal dialog As Form, ByVal typed As String)
        For Each box As TextBox In dialog.Controls.OfType(Of TextBox)()
            box.Text = typed
        Next
        dialog.Controls.OfType(Of Button)().First().PerformClick()
    End Sub

    ' Polls the link as the window's timer does until the condition holds, for 10 seconds at most.
    Public Sub WaitFor(ByVal condition As Func(Of Boolean))
        Dim deadline As Date = Date.Now.AddSeconds(10)
        While Not condition()
            Assert.True(Date.Now < deadline, "timed out")
            Thread.Sleep(20)
            If zApp.debugger IsNot Nothing AndAlso zApp.debugger.wire IsNot Nothing Then zApp.debugger.wire.pollTick()
            Application.DoEvents()
        End While
    End Sub
End Module
