' Edits the serial link settings (COM port and baud rate) and the ordered list of source search
' paths held in zApp.options. Load fills the controls from the stored options. OK writes them
' back, reopens the debugger's link when a debugger exists, saves the options and closes the form.
' Cancel closes without writing anything. DefInstance hands out one shared form and creates a new
' one once the old one has been disposed.
Option Strict Off
Option Explicit On
Imports System.IO
Friend Class frmOptions
    Inherits System.Windows.Forms.Form
    Dim myScriptDefaultRunSetting As String
#Region "Upgrade Support "
    Private Shared m_vb6FormDefInstance As frmOptions
    Private Shared m_InitializingDefInstance As Boolean
    ''' <summary>
    ''' Reading this creates the form only when none exists or the last one is disposed, so a read
    ''' after Close gets a fresh form. m_InitializingDefInstance is True only while the constructor
    ''' runs.
    ''' </summary>
    Public Shared Property DefInstance() As frmOptions
        Get
            If m_vb6FormDefInstance Is Nothing OrElse m_vb6FormDefInstance.IsDisposed Then
                m_InitializingDefInstance = True
                m_vb6FormDefInstance = New frmOptions()
                m_InitializingDefInstance = False
            End If
            DefInstance = m_vb6FormDefInstance
        End Get
        Set(ByVal value As frmOptions)
            m_vb6FormDefInstance = Value
        End Set
    End Property
#End Region
    Private Sub btnAdd_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btnAdd.Click
        Dim a As String
        ' The default answer is the application folder. Only an existing folder is added, and it
        ' is not checked against paths already in the list.
        a = InputBox("Enter new source search path.", "uVM-Studio", zApp.AppPath)
		If Directory.Exists(a) Then
			lstIncludes.Items.Add(a)
		Else
			MsgBox("Path folder not found", MsgBoxStyle.Information, "uVM-Studio")
		End If
	End Sub

	Private Sub Command1_Click()

	End Sub

	Private Sub btnDel_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btnDel.Click
		If lstIncludes.SelectedIndex <> -1 Then
			If MsgBox("Are you sure you want to remove the path from your includes list", MsgBoxStyle.YesNo, "uVM-Studio") = MsgBoxResult.Yes Then
				lstIncludes.Items.RemoveAt(lstIncludes.SelectedIndex)
			End If
		End If
	End Sub

	Private Sub btnDown_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btnDown.Click
		' With 3 items, index 2 fails this test. With no selection, -1 still passes, hence the
		' second check.
		If lstIncludes.SelectedIndex < lstIncludes.Items.Count - 1 Then
			If lstIncludes.SelectedIndex <> -1 Then moveInclude(1)
		End If
	End Sub

	' Moves the selected path by offset places and keeps it selected.
	Private Sub moveInclude(ByVal offset As Integer)
		' Callers keep i + offset inside the list. For example, with 3 items, i = 1 and offset 1,
		' the removal leaves 2 items and inserting at 2 appends the path at the end.
		Dim i As Integer = lstIncludes.SelectedIndex
		Dim path As Object = lstIncludes.Items(i)
		lstIncludes.Items.RemoveAt(i)
		lstIncludes.Items.Insert(i + offset, path)
		lstIncludes.SelectedIndex = i + offset
	End Sub
	
	Private Sub btnOK_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btnOK.Click
        ' The combo text is stored as typed or chosen, not checked against the listed rates.
        zApp.options.setBaud(lstBaud.Text)
        ' The port is stored as its number: "COM3" gives "3".
        zApp.options.setComm(Mid(lstCOMM.Text, 4))
        ' The list order is passed as is, so the up and down moves decide the search order.
        zApp.options.setSourcePath(lstIncludes.Items)

        If zApp.debugger IsNot Nothing Then
            ' The link is reopened only while a debugger exists, with the values just stored in
            ' options.
            zApp.debugger.wire.openComm(zApp.options.getBaud(), zApp.options.getComm())
        End If
        ' Saving happens after every setter and the link reopen, so the saved file holds the
        ' values just applied.
        zApp.options.save()
        Close()
	End Sub
    
    Private Sub btnUp_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btnUp.Click
        ' Index > 0 rules out both no selection and the first item.
        If lstIncludes.SelectedIndex > 0 Then
            moveInclude(-1)
        End If
    End Sub

    Private Sub btnCancel_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btnCancel.Click
        Close()
    End Sub

    Private Sub frmOptions_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        lstCOMM.Items.Add("COM1")
        lstCOMM.Items.Add("COM2")
        lstCOMM.Items.Add("COM3")
        lstCOMM.Items.Add("COM4")
        lstCOMM.Items.Add("COM5")
        lstCOMM.Items.Add("COM6")
        lstCOMM.Items.Add("COM7")
        lstCOMM.Items.Add("COM8")
        lstCOMM.Items.Add("COM9")
        ' The stored number is rebuilt into "COM" plus number. A port outside 1 to 9 leaves
        ' nothing selected.
        selectMatch(lstCOMM, "COM" & zApp.options.getComm())

        lstBaud.Items.Add("2400")
        lstBaud.Items.Add("4800")
        lstBaud.Items.Add("9600")
        lstBaud.Items.Add("19200")
        lstBaud.Items.Add("28800")
        lstBaud.Items.Add("38400")
        lstBaud.Items.Add("57600")
        lstBaud.Items.Add("115200")
        selectMatch(lstBaud, zApp.options.getBaud)

        For Each path As String In zApp.options.getSourcePath()
            ' The last slot is empty.
            If path IsNot Nothing Then lstIncludes.Items.Add(path)
        Next
    End Sub

    ''' <summary>
    ''' Every item is compared with late-bound =, so the last equal item wins. When nothing matches,
    ''' the current selection is left unchanged.
    ''' </summary>
    Private Sub selectMatch(ByRef lst As ComboBox, ByRef match As String)
        Dim x As Integer
        For x = 0 To lst.Items.Count - 1
            If lst.Items(x) = match Then lst.SelectedIndex = x
        Next
    End Sub
    Private Sub lstIncludes_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles lstIncludes.SelectedIndexChanged
        ' When the selection is cleared, the label keeps the last path it showed.
        If lstIncludes.SelectedIndex <> -1 Then
            lblInclude.Text = lstIncludes.SelectedItem
        End If
    End Sub
	
	
	
	Private Sub _tabOptions_TabPage0_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _tabOptions_TabPage0.Click
		
	End Sub
End Class
