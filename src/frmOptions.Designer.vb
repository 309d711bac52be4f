Partial Class frmOptions
#Region "Windows Form Designer generated code "
	Public Sub New()
		MyBase.New()
		If m_vb6FormDefInstance Is Nothing Then
			If m_InitializingDefInstance Then
				m_vb6FormDefInstance = Me
			Else
				Try
					'For the start-up form, the first instance created is the default instance.
					If System.Reflection.Assembly.GetExecutingAssembly.EntryPoint.DeclaringType Is Me.GetType Then
						m_vb6FormDefInstance = Me
					End If
				Catch
				End Try
			End If
		End If
		'This call is required by the Windows Form Designer.
		InitializeComponent()
	End Sub
	'Form overrides dispose to clean up the component list.
	Protected Overloads Overrides Sub Dispose(ByVal Disposing As Boolean)
		If Disposing Then
			If Not components Is Nothing Then
				components.Dispose()
			End If
		End If
		MyBase.Dispose(Disposing)
	End Sub
	'Required by the Windows Form Designer
	Private components As System.ComponentModel.IContainer
	Public ToolTip1 As System.Windows.Forms.ToolTip
	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.
	'Do not modify it using the code editor.
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Me.components = New System.ComponentModel.Container
		Me.ToolTip1 = New System.Windows.Forms.ToolTip(components)
		Me.btnHelp = New System.Windows.Forms.Button
		Me.btnCancel = New System.Windows.Forms.Button
		Me.btnOK = New System.Windows.Forms.Button
		Me.tabOptions = New System.Windows.Forms.TabControl
		Me._tabOptions_TabPage0 = New System.Windows.Forms.TabPage
		Me.lblInclude = New System.Windows.Forms.Label
		Me.Label1 = New System.Windows.Forms.Label
		Me.btnDown = New System.Windows.Forms.Button
		Me.btnUp = New System.Windows.Forms.Button
		Me.lstIncludes = New System.Windows.Forms.ListBox
		Me.btnDel = New System.Windows.Forms.Button
		Me.btnAdd = New System.Windows.Forms.Button
		Me._tabOptions_TabPage1 = New System.Windows.Forms.TabPage
		Me.Label2 = New System.Windows.Forms.Label
		Me.Label3 = New System.Windows.Forms.Label
		Me.lstCOMM = New System.Windows.Forms.ComboBox
		Me.lstBaud = New System.Windows.Forms.ComboBox
		Me._tabOptions_TabPage2 = New System.Windows.Forms.TabPage
		Me.Frame1 = New System.Windows.Forms.GroupBox
		Me._optRunDefault_2 = New System.Windows.Forms.RadioButton
		Me._optRunDefault_1 = New System.Windows.Forms.RadioButton
		Me._optRunDefault_0 = New System.Windows.Forms.RadioButton
		Me.tabOptions.SuspendLayout()
		Me._tabOptions_TabPage0.SuspendLayout()
		Me._tabOptions_TabPage1.SuspendLayout()
		Me._tabOptions_TabPage2.SuspendLayout()
		Me.Frame1.SuspendLayout()
		Me.SuspendLayout()
		Me.btnHelp.BackColor = System.Drawing.SystemColors.Control
		Me.btnHelp.Cursor = System.Windows.Forms.Cursors.Default
		Me.btnHelp.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.btnHelp.ForeColor = System.Drawing.SystemColors.ControlText
		Me.btnHelp.Location = New System.Drawing.Point(346, 244)
		Me.btnHelp.Name = "btnHelp"
		Me.btnHelp.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.btnHelp.Size = New System.Drawing.Size(67, 21)
		Me.btnHelp.TabIndex = 3
		Me.btnHelp.Text = "HELP"
		Me.btnCancel.BackColor = System.Drawing.SystemColors.Control
		Me.btnCancel.Cursor = System.Windows.Forms.Cursors.Default
		Me.btnCancel.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.btnCancel.ForeColor = System.Drawing.SystemColors.ControlText
		Me.btnCancel.Location = New System.Drawing.Point(268, 244)
		Me.btnCancel.Name = "btnCancel"
		Me.btnCancel.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.btnCancel.Size = New System.Drawing.Size(73, 21)
		Me.btnCancel.TabIndex = 2
		Me.btnCancel.Text = "CANCEL"
		Me.btnOK.BackColor = System.Drawing.SystemColors.Control
		Me.btnOK.Cursor = System.Windows.Forms.Cursors.Default
		Me.btnOK.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.btnOK.ForeColor = System.Drawing.SystemColors.ControlText
		Me.btnOK.Location = New System.Drawing.Point(190, 244)
		Me.btnOK.Name = "btnOK"
		Me.btnOK.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.btnOK.Size = New System.Drawing.Size(73, 21)
		Me.btnOK.TabIndex = 1
		Me.btnOK.Text = "OK"
		Me.tabOptions.Appearance = System.Windows.Forms.TabAppearance.FlatButtons
		Me.tabOptions.Controls.AddRange(New System.Windows.Forms.Control() {Me._tabOptions_TabPage0, Me._tabOptions_TabPage1, Me._tabOptions_TabPage2})
		Me.tabOptions.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.tabOptions.ItemSize = New System.Drawing.Size(42, 18)
		Me.tabOptions.Location = New System.Drawing.Point(2, 4)
		Me.tabOptions.Name = "tabOptions"
		Me.tabOptions.SelectedIndex = 0
		Me.tabOptions.Size = New System.Drawing.Size(409, 233)
		Me.tabOptions.TabIndex = 0
		Me._tabOptions_TabPage0.Controls.AddRange(New System.Windows.Forms.Control() {Me.lblInclude, Me.Label1, Me.btnDown, Me.btnUp, Me.lstIncludes, Me.btnDel, Me.btnAdd})
		Me._tabOptions_TabPage0.Location = New System.Drawing.Point(4, 22)
		Me._tabOptions_TabPage0.Name = "_tabOptions_TabPage0"
		Me._tabOptions_TabPage0.Size = New System.Drawing.Size(401, 207)
		Me._tabOptions_TabPage0.TabIndex = 0
		Me._tabOptions_TabPage0.Text = "Source Path"
		Me.lblInclude.BackColor = System.Drawing.SystemColors.Control
		Me.lblInclude.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
		Me.lblInclude.Cursor = System.Windows.Forms.Cursors.Default
		Me.lblInclude.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lblInclude.ForeColor = System.Drawing.SystemColors.ControlText
		Me.lblInclude.Location = New System.Drawing.Point(8, 170)
		Me.lblInclude.Name = "lblInclude"
		Me.lblInclude.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lblInclude.Size = New System.Drawing.Size(393, 51)
		Me.lblInclude.TabIndex = 9
		Me.Label1.BackColor = System.Drawing.SystemColors.Control
		Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label1.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label1.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label1.Location = New System.Drawing.Point(8, 32)
		Me.Label1.Name = "Label1"
		Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label1.Size = New System.Drawing.Size(167, 17)
		Me.Label1.TabIndex = 10
		Me.Label1.Text = "Include Source Search Paths"
		Me.btnDown.BackColor = System.Drawing.SystemColors.Control
		Me.btnDown.Cursor = System.Windows.Forms.Cursors.Default
		Me.btnDown.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.btnDown.ForeColor = System.Drawing.SystemColors.ControlText
		Me.btnDown.Location = New System.Drawing.Point(346, 32)
		Me.btnDown.Name = "btnDown"
		Me.btnDown.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.btnDown.Size = New System.Drawing.Size(53, 17)
		Me.btnDown.TabIndex = 4
		Me.btnDown.Text = "Down"
		Me.btnUp.BackColor = System.Drawing.SystemColors.Control
		Me.btnUp.Cursor = System.Windows.Forms.Cursors.Default
		Me.btnUp.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.btnUp.ForeColor = System.Drawing.SystemColors.ControlText
		Me.btnUp.Location = New System.Drawing.Point(290, 32)
		Me.btnUp.Name = "btnUp"
		Me.btnUp.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.btnUp.Size = New System.Drawing.Size(53, 17)
		Me.btnUp.TabIndex = 5
		Me.btnUp.Text = "Up"
		Me.lstIncludes.BackColor = System.Drawing.SystemColors.Window
		Me.lstIncludes.Cursor = System.Windows.Forms.Cursors.Default
		Me.lstIncludes.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lstIncludes.ForeColor = System.Drawing.SystemColors.WindowText
		Me.lstIncludes.ItemHeight = 14
		Me.lstIncludes.Location = New System.Drawing.Point(8, 54)
		Me.lstIncludes.Name = "lstIncludes"
		Me.lstIncludes.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lstIncludes.Size = New System.Drawing.Size(393, 102)
		Me.lstIncludes.TabIndex = 6
		Me.btnDel.BackColor = System.Drawing.SystemColors.Control
		Me.btnDel.Cursor = System.Windows.Forms.Cursors.Default
		Me.btnDel.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.btnDel.ForeColor = System.Drawing.SystemColors.ControlText
		Me.btnDel.Location = New System.Drawing.Point(234, 32)
		Me.btnDel.Name = "btnDel"
		Me.btnDel.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.btnDel.Size = New System.Drawing.Size(53, 17)
		Me.btnDel.TabIndex = 7
		Me.btnDel.Text = "DEL"
		Me.btnAdd.BackColor = System.Drawing.SystemColors.Control
		Me.btnAdd.Cursor = System.Windows.Forms.Cursors.Default
		Me.btnAdd.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.btnAdd.ForeColor = System.Drawing.SystemColors.ControlText
		Me.btnAdd.Location = New System.Drawing.Point(178, 32)
		Me.btnAdd.Name = "btnAdd"
		Me.btnAdd.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.btnAdd.Size = New System.Drawing.Size(53, 17)
		Me.btnAdd.TabIndex = 8
		Me.btnAdd.Text = "ADD"
		Me._tabOptions_TabPage1.Controls.AddRange(New System.Windows.Forms.Control() {Me.Label2, Me.Label3, Me.lstCOMM, Me.lstBaud})
		Me._tabOptions_TabPage1.Location = New System.Drawing.Point(4, 22)
		Me._tabOptions_TabPage1.Name = "_tabOptions_TabPage1"
		Me._tabOptions_TabPage1.Size = New System.Drawing.Size(401, 207)
		Me._tabOptions_TabPage1.TabIndex = 1
		Me._tabOptions_TabPage1.Text = "Debug Channel"
		Me.Label2.BackColor = System.Drawing.SystemColors.Control
		Me.Label2.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label2.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label2.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label2.Location = New System.Drawing.Point(8, 40)
		Me.Label2.Name = "Label2"
		Me.Label2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label2.Size = New System.Drawing.Size(65, 25)
		Me.Label2.TabIndex = 15
		Me.Label2.Text = "Comm:"
		Me.Label3.BackColor = System.Drawing.SystemColors.Control
		Me.Label3.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label3.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label3.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label3.Location = New System.Drawing.Point(8, 72)
		Me.Label3.Name = "Label3"
		Me.Label3.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label3.Size = New System.Drawing.Size(65, 25)
		Me.Label3.TabIndex = 16
		Me.Label3.Text = "Baud:"
		Me.lstCOMM.BackColor = System.Drawing.SystemColors.Window
		Me.lstCOMM.Cursor = System.Windows.Forms.Cursors.Default
		Me.lstCOMM.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me.lstCOMM.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lstCOMM.ForeColor = System.Drawing.SystemColors.WindowText
		Me.lstCOMM.Location = New System.Drawing.Point(72, 40)
		Me.lstCOMM.Name = "lstCOMM"
		Me.lstCOMM.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lstCOMM.Size = New System.Drawing.Size(137, 22)
		Me.lstCOMM.TabIndex = 17
		Me.lstBaud.BackColor = System.Drawing.SystemColors.Window
		Me.lstBaud.Cursor = System.Windows.Forms.Cursors.Default
		Me.lstBaud.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me.lstBaud.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lstBaud.ForeColor = System.Drawing.SystemColors.WindowText
		Me.lstBaud.Location = New System.Drawing.Point(72, 72)
		Me.lstBaud.Name = "lstBaud"
		Me.lstBaud.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lstBaud.Size = New System.Drawing.Size(137, 22)
		Me.lstBaud.TabIndex = 18
		Me._tabOptions_TabPage2.Controls.AddRange(New System.Windows.Forms.Control() {Me.Frame1})
		Me._tabOptions_TabPage2.Location = New System.Drawing.Point(4, 22)
		Me._tabOptions_TabPage2.Name = "_tabOptions_TabPage2"
		Me._tabOptions_TabPage2.Size = New System.Drawing.Size(401, 207)
		Me._tabOptions_TabPage2.TabIndex = 2
		Me._tabOptions_TabPage2.Text = "Scripts"
		Me.Frame1.BackColor = System.Drawing.SystemColors.Control
		Me.Frame1.Controls.AddRange(New System.Windows.Forms.Control() {Me._optRunDefault_2, Me._optRunDefault_1, Me._optRunDefault_0})
		Me.Frame1.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Frame1.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Frame1.Location = New System.Drawing.Point(8, 32)
		Me.Frame1.Name = "Frame1"
		Me.Frame1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Frame1.Size = New System.Drawing.Size(225, 93)
		Me.Frame1.TabIndex = 11
		Me.Frame1.TabStop = False
		Me.Frame1.Text = "When starts with Default Script"
		Me._optRunDefault_2.BackColor = System.Drawing.SystemColors.Control
		Me._optRunDefault_2.Cursor = System.Windows.Forms.Cursors.Default
		Me._optRunDefault_2.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me._optRunDefault_2.ForeColor = System.Drawing.SystemColors.ControlText
		Me._optRunDefault_2.Location = New System.Drawing.Point(10, 62)
		Me._optRunDefault_2.Name = "_optRunDefault_2"
		Me._optRunDefault_2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._optRunDefault_2.Size = New System.Drawing.Size(173, 25)
		Me._optRunDefault_2.TabIndex = 14
		Me._optRunDefault_2.TabStop = True
		Me._optRunDefault_2.Text = "Prompt"
		Me._optRunDefault_1.BackColor = System.Drawing.SystemColors.Control
		Me._optRunDefault_1.Cursor = System.Windows.Forms.Cursors.Default
		Me._optRunDefault_1.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me._optRunDefault_1.ForeColor = System.Drawing.SystemColors.ControlText
		Me._optRunDefault_1.Location = New System.Drawing.Point(10, 40)
		Me._optRunDefault_1.Name = "_optRunDefault_1"
		Me._optRunDefault_1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._optRunDefault_1.Size = New System.Drawing.Size(213, 25)
		Me._optRunDefault_1.TabIndex = 13
		Me._optRunDefault_1.TabStop = True
		Me._optRunDefault_1.Text = "Run previous Default Script if available"
		Me._optRunDefault_0.BackColor = System.Drawing.SystemColors.Control
		Me._optRunDefault_0.Cursor = System.Windows.Forms.Cursors.Default
		Me._optRunDefault_0.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me._optRunDefault_0.ForeColor = System.Drawing.SystemColors.ControlText
		Me._optRunDefault_0.Location = New System.Drawing.Point(10, 18)
		Me._optRunDefault_0.Name = "_optRunDefault_0"
		Me._optRunDefault_0.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._optRunDefault_0.Size = New System.Drawing.Size(205, 25)
		Me._optRunDefault_0.TabIndex = 12
		Me._optRunDefault_0.TabStop = True
		Me._optRunDefault_0.Text = "Always Record new Default Script"
		Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
		Me.ClientSize = New System.Drawing.Size(416, 269)
		Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.btnHelp, Me.btnCancel, Me.btnOK, Me.tabOptions})
		Me.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
		Me.Location = New System.Drawing.Point(3, 22)
		Me.MaximizeBox = False
		Me.MinimizeBox = False
		Me.Name = "frmOptions"
		Me.ShowInTaskbar = False
		Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
		Me.Text = "Options"
		Me.tabOptions.ResumeLayout(False)
		Me._tabOptions_TabPage0.ResumeLayout(False)
		Me._tabOptions_TabPage1.ResumeLayout(False)
		Me._tabOptions_TabPage2.ResumeLayout(False)
		Me.Frame1.ResumeLayout(False)
		Me.ResumeLayout(False)
	End Sub
	Public WithEvents tabOptions As System.Windows.Forms.TabControl
	Public WithEvents _tabOptions_TabPage2 As System.Windows.Forms.TabPage
	Public WithEvents btnHelp As System.Windows.Forms.Button
	Public WithEvents Frame1 As System.Windows.Forms.GroupBox
	Public WithEvents btnCancel As System.Windows.Forms.Button
	Public WithEvents btnOK As System.Windows.Forms.Button
	Public WithEvents lblInclude As System.Windows.Forms.Label
	Public WithEvents _optRunDefault_0 As System.Windows.Forms.RadioButton
	Public WithEvents Label1 As System.Windows.Forms.Label
	Public WithEvents btnDown As System.Windows.Forms.Button
	Public WithEvents btnUp As System.Windows.Forms.Button
	Public WithEvents _optRunDefault_1 As System.Windows.Forms.RadioButton
	Public WithEvents lstIncludes As System.Windows.Forms.ListBox
	Public WithEvents btnDel As System.Windows.Forms.Button
	Public WithEvents btnAdd As System.Windows.Forms.Button
	Public WithEvents _tabOptions_TabPage0 As System.Windows.Forms.TabPage
	Public WithEvents _optRunDefault_2 As System.Windows.Forms.RadioButton
	Public WithEvents Label2 As System.Windows.Forms.Label
	Public WithEvents Label3 As System.Windows.Forms.Label
	Public WithEvents lstCOMM As System.Windows.Forms.ComboBox
	Public WithEvents _tabOptions_TabPage1 As System.Windows.Forms.TabPage
	Public WithEvents lstBaud As System.Windows.Forms.ComboBox
#End Region 
End Class
