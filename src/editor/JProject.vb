Imports System.Collections.Generic
Imports System.IO
Imports System.Xml

Namespace editor

    ''' <summary>
    ''' The package's classes as a tree, by package. Choosing a class opens its source, found under
    ''' the source search paths, in the source editor.
    ''' </summary>
    Public Class JProject
        Inherits System.Windows.Forms.UserControl

        Private WithEvents tree As New TreeView
        ' Class name to its SOURCE, relative to a search path.
        Private sources As New Dictionary(Of String, String)
        Private paths() As String = New String() {}
        Private editor As JSourceEditor

        Public Sub New()
            tree.Dock = DockStyle.Fill
            tree.HideSelection = False
            Controls.Add(tree)
        End Sub

        ''' <summary>
        ''' Shows the CLASS elements of classFilesXML and opens the first class's source.
        ''' </summary>
        Public Sub loadProject(ByVal classFilesXML As String, ByVal sourcePath() As String, ByVal sourceEditor As JSourceEditor)
            Dim classFiles As New XmlDocument
            classFiles.LoadXml(classFilesXML)
            paths = sourcePath
            editor = sourceEditor
            sources.Clear()
            tree.Nodes.Clear()
            For Each c As XmlElement In classFiles.SelectNodes("/CLASSFILES/CLASS")
                Dim name As String = c.GetAttribute("NAME")
                Dim dot As Integer = name.LastIndexOf(".")
                Dim packageName As String = name.Substring(0, Math.Max(dot, 0))
                sources(name) = c.GetAttribute("SOURCE")
                If tree.Nodes(packageName) Is Nothing Then tree.Nodes.Add(packageName, packageName)
                tree.Nodes(packageName).Nodes.Add(name, name.Substring(dot + 1))
            Next
            tree.ExpandAll()
            If tree.Nodes.Count > 0 Then tree.SelectedNode = tree.Nodes(0).Nodes(0) : openClass(tree.SelectedNode.Name)
        End Sub

        Private Function openClass(ByVal className As String) As Boolean
            Dim file As String = findSource(className)
            If file Is Nothing Then Return False
            If file <> editor.filename Then editor.filename = file
            Return True
        End Function

        ' The class's source under the first search path that holds it; Nothing when none does.
        Private Function findSource(ByVal className As String) As String
            If Not sources.ContainsKey(className) Then Return Nothing
            For Each p As String In paths
                If p IsNot Nothing AndAlso File.Exists(p & sources(className)) Then Return p & sources(className)
            Next
            Return Nothing
        End Function

        Public Sub setCurrentSourceLine(ByVal className As String, ByVal line As Integer)
            If openClass(className) Then editor.setCurrentLine(line)
        End Sub

        ' Marks the line without sending it back to the uVM.
        Public Sub setCurrentBreakPoint(ByVal className As String, ByVal line As Integer)
            Dim file As String = findSource(className)
            If file IsNot Nothing Then editor.setBreakPoint(file, line)
        End Sub

        Private Sub tree_AfterSelect(ByVal sender As Object, ByVal e As TreeViewEventArgs) Handles tree.AfterSelect
            If e.Node.Parent IsNot Nothing Then openClass(e.Node.Name)
        End Sub
    End Class

End Namespace
