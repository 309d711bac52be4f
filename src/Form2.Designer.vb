Partial Public Class Form2
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents tmrRS232 As System.Windows.Forms.Timer
    Friend WithEvents StepInto As System.Windows.Forms.ToolBarButton
    Friend WithEvents StepOut As System.Windows.Forms.ToolBarButton
    Friend WithEvents StepOver As System.Windows.Forms.ToolBarButton
    Friend WithEvents Options As System.Windows.Forms.ToolBarButton
    Friend WithEvents Pause As System.Windows.Forms.ToolBarButton
    Friend WithEvents StopRun As System.Windows.Forms.ToolBarButton
    Friend WithEvents JProject1 As com.lornedex.uVMStudio.editor.JProject
    Friend WithEvents Play As System.Windows.Forms.ToolBarButton
    Friend WithEvents JTasks1 As com.lornedex.uVMStudio.editor.JTasks
    Friend WithEvents ToolBarButton11 As System.Windows.Forms.ToolBarButton
    Friend WithEvents JSourceEditor1 As com.lornedex.uVMStudio.editor.JSourceEditor
    Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents ToolBarButton4 As System.Windows.Forms.ToolBarButton
    Friend WithEvents Open As System.Windows.Forms.ToolBarButton
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents Splitter1 As System.Windows.Forms.Splitter
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Splitter2 As System.Windows.Forms.Splitter
    Friend WithEvents Panel4 As System.Windows.Forms.Panel
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents ToolBar1 As System.Windows.Forms.ToolBar

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer. 
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(Form2))
        Me.JSourceEditor1 = New com.lornedex.uVMStudio.editor.JSourceEditor
        Me.Panel2 = New System.Windows.Forms.Panel
        Me.JTasks1 = New com.lornedex.uVMStudio.editor.JTasks
        Me.Splitter1 = New System.Windows.Forms.Splitter
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.ToolBar1 = New System.Windows.Forms.ToolBar
        Me.Open = New System.Windows.Forms.ToolBarButton
        Me.ToolBarButton11 = New System.Windows.Forms.ToolBarButton
        Me.Play = New System.Windows.Forms.ToolBarButton
        Me.Pause = New System.Windows.Forms.ToolBarButton
        Me.StopRun = New System.Windows.Forms.ToolBarButton
        Me.ToolBarButton4 = New System.Windows.Forms.ToolBarButton
        Me.StepInto = New System.Windows.Forms.ToolBarButton
        Me.StepOver = New System.Windows.Forms.ToolBarButton
        Me.StepOut = New System.Windows.Forms.ToolBarButton
        Me.Options = New System.Windows.Forms.ToolBarButton
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.Panel3 = New System.Windows.Forms.Panel
        Me.JProject1 = New com.lornedex.uVMStudio.editor.JProject
        Me.Splitter2 = New System.Windows.Forms.Splitter
        Me.Panel4 = New System.Windows.Forms.Panel
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog
        Me.tmrRS232 = New System.Windows.Forms.Timer(Me.components)
        Me.Panel2.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.Panel3.SuspendLayout()
        Me.Panel4.SuspendLayout()
        Me.SuspendLayout()
        '
        'JSourceEditor1
        '
        Me.JSourceEditor1.btnBoxDown = Nothing
        Me.JSourceEditor1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.JSourceEditor1.filename = Nothing
        Me.JSourceEditor1.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.JSourceEditor1.Name = "JSourceEditor1"
        Me.JSourceEditor1.Size = New System.Drawing.Size(496, 253)
        Me.JSourceEditor1.TabIndex = 0
        Me.JSourceEditor1.TabSpaces = 4
        '
        'Panel2
        '
        Me.Panel2.Controls.AddRange(New System.Windows.Forms.Control() {Me.JTasks1})
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel2.Location = New System.Drawing.Point(0, 309)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(776, 280)
        Me.Panel2.TabIndex = 1
        '
        'JTasks1
        '
        Me.JTasks1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.JTasks1.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.JTasks1.Name = "JTasks1"
        Me.JTasks1.Size = New System.Drawing.Size(776, 280)
        Me.JTasks1.TabIndex = 0
        '
        'Splitter1
        '
        Me.Splitter1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Splitter1.Location = New System.Drawing.Point(0, 301)
        Me.Splitter1.Name = "Splitter1"
        Me.Splitter1.Size = New System.Drawing.Size(776, 8)
        Me.Splitter1.TabIndex = 2
        Me.Splitter1.TabStop = False
        '
        'Panel1
        '
        Me.Panel1.Controls.AddRange(New System.Windows.Forms.Control() {Me.ToolBar1})
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(776, 48)
        Me.Panel1.TabIndex = 3
        '
        'ToolBar1
        '
        Me.ToolBar1.Appearance = System.Windows.Forms.ToolBarAppearance.Flat
        Me.ToolBar1.Buttons.AddRange(New System.Windows.Forms.ToolBarButton() {Me.Open, Me.ToolBarButton11, Me.Play, Me.Pause, Me.StopRun, Me.ToolBarButton4, Me.StepInto, Me.StepOver, Me.StepOut, Me.Options})
        Me.ToolBar1.DropDownArrows = True
        Me.ToolBar1.ImageList = Me.ImageList1
        Me.ToolBar1.Name = "ToolBar1"
        Me.ToolBar1.ShowToolTips = True
        Me.ToolBar1.Size = New System.Drawing.Size(776, 25)
        Me.ToolBar1.TabIndex = 0
        '
        'Open
        '
        Me.Open.ImageIndex = 6
        '
        'ToolBarButton11
        '
        Me.ToolBarButton11.Style = System.Windows.Forms.ToolBarButtonStyle.Separator
        '
        'Play
        '
        Me.Play.ImageIndex = 0
        '
        'Pause
        '
        Me.Pause.ImageIndex = 1
        '
        'StopRun
        '
        Me.StopRun.ImageIndex = 2
        '
        'ToolBarButton4
        '
        Me.ToolBarButton4.Style = System.Windows.Forms.ToolBarButtonStyle.Separator
        '
        'StepInto
        '
        Me.StepInto.ImageIndex = 3
        '
        'StepOver
        '
        Me.StepOver.ImageIndex = 4
        '
        'StepOut
        '
        Me.StepOut.ImageIndex = 5
        '
        'Options
        '
        Me.Options.ImageIndex = 7
        Me.Options.ToolTipText = "Options"
        '
        'ImageList1
        '
        Me.ImageList1.ColorDepth = System.Windows.Forms.ColorDepth.Depth24Bit
        Me.ImageList1.ImageSize = New System.Drawing.Size(16, 16)
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Maroon
        '
        'Panel3
        '
        Me.Panel3.Controls.AddRange(New System.Windows.Forms.Control() {Me.JProject1})
        Me.Panel3.Dock = System.Windows.Forms.DockStyle.Left
        Me.Panel3.Location = New System.Drawing.Point(0, 48)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(272, 253)
        Me.Panel3.TabIndex = 4
        '
        'JProject1
        '
        Me.JProject1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.JProject1.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.JProject1.Name = "JProject1"
        Me.JProject1.Size = New System.Drawing.Size(272, 253)
        Me.JProject1.TabIndex = 0
        '
        'Splitter2
        '
        Me.Splitter2.Location = New System.Drawing.Point(272, 48)
        Me.Splitter2.Name = "Splitter2"
        Me.Splitter2.Size = New System.Drawing.Size(8, 253)
        Me.Splitter2.TabIndex = 5
        Me.Splitter2.TabStop = False
        '
        'Panel4
        '
        Me.Panel4.Controls.AddRange(New System.Windows.Forms.Control() {Me.JSourceEditor1})
        Me.Panel4.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel4.Location = New System.Drawing.Point(280, 48)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(496, 253)
        Me.Panel4.TabIndex = 6
        '
        'tmrRS232
        '
        Me.tmrRS232.Enabled = True
        '
        'Form2
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(776, 589)
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.Panel4, Me.Splitter2, Me.Panel3, Me.Panel1, Me.Splitter1, Me.Panel2})
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "Form2"
        Me.Text = "uVM-Studio [Debugger]"
        Me.Panel2.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.Panel3.ResumeLayout(False)
        Me.Panel4.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
