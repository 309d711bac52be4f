Imports System.Xml

Namespace editor

    ''' <summary>
    ''' The debugger XML as a tree (each element with its attributes as "name = value"), beside
    ''' an immediate window of the uVM's debug text.
    ''' </summary>
    Public Class JTasks
        Inherits System.Windows.Forms.UserControl

        Private tree As New TreeView
        Private immediate As New TextBox

        Public Sub New()
            tree.Dock = DockStyle.Fill
            immediate.Dock = DockStyle.Right
            immediate.Width = 320
            immediate.Multiline = True
            immediate.ReadOnly = True
            immediate.ScrollBars = ScrollBars.Vertical
            Controls.Add(tree)
            Controls.Add(immediate)
        End Sub

        Public Sub RefreshXML(ByVal xml As String)
            Dim debuggerXML As New XmlDocument
            debuggerXML.LoadXml(xml)
            tree.BeginUpdate()
            tree.Nodes.Clear()
            addElement(tree.Nodes, debuggerXML.DocumentElement)
            tree.ExpandAll()
            tree.EndUpdate()
        End Sub

        ' An element shows as its NAME attribute, when it has one, else as its tag.
        Private Sub addElement(ByVal nodes As TreeNodeCollection, ByVal element As XmlElement)
            Dim node As TreeNode = nodes.Add(If(element.HasAttribute("NAME"), element.GetAttribute("NAME"), element.Name))
            For Each a As XmlAttribute In element.Attributes
                If a.Name <> "NAME" Then node.Nodes.Add(a.Name & " = " & a.Value)
            Next
            For Each child As XmlNode In element.ChildNodes
                If TypeOf child Is XmlElement Then addElement(node.Nodes, CType(child, XmlElement))
            Next
        End Sub

        Public Sub printImmediate(ByVal text As String)
            immediate.AppendText(text & Environment.NewLine)
        End Sub
    End Class

End Namespace
