Imports System.IO
Imports System.Linq
Imports com.lornedex.uVMStudio
Imports Xunit

' The Options dialog through its own handlers, and the settings it keeps.
<Collection("uVM")>
Public Class OptionsTests
    Implements IDisposable

    ' The next test starts from the shipped settings and a new dialog.
    Public Sub Dispose() Implements IDisposable.Dispose
        ' The dialog and the stored settings are dropped before zApp.options is rebuilt. Done in
        ' this order, the new options read nothing this test saved.
        frmOptions.DefInstance.Dispose()
        SavedSettings.Forget()
        zApp.options = New ApplicationOptions
    End Sub

    <Fact>
    Public Sub DebugChannelShowsTheSettingsAndOkAppliesAndSavesThem()
        ' With no COM5 file in the working folder, the only link there is the COM3 link that
        ' WithFarEnd makes.
        File.Delete("COM5")
        WithFarEnd(3, Example, Sub(f, far)
                                   Dim d As frmOptions = frmOptions.DefInstance
                                   d.Show()
                                   ' The dialog starts from the shipped values, port 5 and 57600
                                   ' baud, which OptionsReadTheShippedSettings also checks.
                                   Assert.Equal("COM5", d.lstCOMM.Text)
                                   Assert.Equal("57600", d.lstBaud.Text)
                                   d.lstCOMM.SelectedItem = "COM3"
                                   d.lstBaud.SelectedItem = "9600"
                                   d.btnOK.PerformClick()
                                   ' A fresh ApplicationOptions reads what was stored, so these
                                   ' checks show that OK saved the choice and did not merely apply
                                   ' it.
                                   Dim saved As New ApplicationOptions
                                   Assert.Equal(3, saved.getComm())
                                   Assert.Equal(9600, saved.getBaud())
                                   ' The "r" arriving at COM6, socat's other end of COM3, shows
                                   ' that OK reopened the link on the newly chosen port.
                                   Click(f, f.Play)
                                   Assert.Equal("r", ReadUntil(far, "r"))
                               End Sub)
    End Sub

    <Fact>
    Public Sub CancelKeepsTheSettings()
        Dim d As frmOptions = frmOptions.DefInstance
        d.Show()
        d.lstCOMM.SelectedItem = "COM3"
        d.btnCancel.PerformClick()
        Assert.False(d.Visible)
        ' After Cancel, the options still hold the shipped port 5, not the COM3 chosen in the
        ' list.
        Assert.Equal(5, zApp.options.getComm())
    End Sub

    <Fact>
    Public Sub SourcePathTakesOnlyFoldersMovesThemAndOkStoresThem()
        Dim d As frmOptions = frmOptions.DefInstance
        Dim example As String = zApp.AppPath() & "\..\stubs\example\"
        Dim folder As String = zApp.AppPath()
        d.Show()
        Assert.Equal(New Object() {example}, d.lstIncludes.Items.Cast(Of Object).ToArray())
        ' ADD asks for the folder; a missing one is refused with a message.
        Answer(Sub(input)
                   ' The outer handler arms a second answer before it clicks OK on "nowhere", so
                   ' the refusal message that follows is dismissed too.
                   Answer(Sub(message) Accept(message, ""))
                   Accept(input, "nowhere")
               End Sub)
        d.btnAdd.PerformClick()
        Assert.Equal(1, d.lstIncludes.Items.Count)
        ' The program's own folder exists, so it is accepted and appended after the example
        ' folder.
        Answer(Sub(input) Accept(input, folder))
        d.btnAdd.PerformClick()
        ' Up and Down move the selected path, which stays selected and shows in full below.
        d.lstIncludes.SelectedIndex = 1
        d.btnUp.PerformClick()
        Assert.Equal(New Object() {folder, example}, d.lstIncludes.Items.Cast(Of Object).ToArray())
        Assert.Equal(folder, d.lblInclude.Text)
        ' Down moves the folder back below the example folder, giving the order that OK then
        ' stores.
        d.btnDown.PerformClick()
        Assert.Equal(1, d.lstIncludes.SelectedIndex)
        d.btnOK.PerformClick()
        ' Stored paths end in "\", which is added where missing, and the array ends with a Nothing
        ' entry.
        Assert.Equal(New String() {example, folder & "\", Nothing}, zApp.options.getSourcePath())
        Assert.Equal(New String() {example, folder & "\", Nothing}, New ApplicationOptions().getSourcePath())
    End Sub
End Class
