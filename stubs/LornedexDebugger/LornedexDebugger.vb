' STAND-IN: the maker's debugger engine can't be had. This small replacement reads the plain XML
' package format of the README (CLASS with LINE NO/PC, FIELD NAME/ADDRESS) and answers only the
' calls that uVM-Studio makes.
Imports System.Xml

Public Class LornedexDebugger
    Private package As XmlDocument

    ' A missing or malformed package throws.
    Public Sub createDebugger(ByVal packageFile As String)
        package = New XmlDocument
        package.Load(packageFile)
    End Sub

    Public Function getClassFilesXML() As String
        Dim result As New XmlDocument
        result.AppendChild(result.CreateElement("CLASSFILES"))
        For Each c As XmlElement In package.SelectNodes("/UVM/CLASS")
            Dim e As XmlElement = result.CreateElement("CLASS")
            e.SetAttribute("NAME", c.GetAttribute("NAME"))
            e.SetAttribute("SOURCE", c.GetAttribute("SOURCE"))
            result.DocumentElement.AppendChild(e)
        Next
        Return result.OuterXml
    End Function

    ' "Class.line" of the line with the greatest PC not above pc; "" below every line.
    Public Function getSourceLocation(ByVal pc As Integer) As String
        Dim best As XmlElement = Nothing
        For Each l As XmlElement In package.SelectNodes("/UVM/CLASS/LINE")
            Dim linePc As Integer = CInt(l.GetAttribute("PC"))
            If linePc <= pc AndAlso (best Is Nothing OrElse linePc > CInt(best.GetAttribute("PC"))) Then best = l
        Next
        If best Is Nothing Then Return ""
        Return CType(best.ParentNode, XmlElement).GetAttribute("NAME") & "." & best.GetAttribute("NO")
    End Function

    ' The PC of the line in className or a class nested in it (className$...); 0 where the line has no code.
    Public Function getPCLocation(ByVal className As String, ByVal line As Integer) As Integer
        For Each l As XmlElement In package.SelectNodes("/UVM/CLASS/LINE")
            If (CType(l.ParentNode, XmlElement).GetAttribute("NAME") & "$").StartsWith(className & "$") AndAlso CInt(l.GetAttribute("NO")) = line Then
                Return CInt(l.GetAttribute("PC"))
            End If
        Next
        Return 0
    End Function

    Public Function getDebuggerXML(ByVal image() As Integer, ByVal pc As Integer) As String
        Dim result As New XmlDocument
        Dim root As XmlElement = result.CreateElement("DEBUGGER")
        result.AppendChild(root)
        root.SetAttribute("PC", pc.ToString())
        root.SetAttribute("LOCATION", getSourceLocation(pc))
        For Each f As XmlElement In package.SelectNodes("/UVM/FIELD")
            Dim e As XmlElement = result.CreateElement("FIELD")
            e.SetAttribute("NAME", f.GetAttribute("NAME"))
            e.SetAttribute("ADDRESS", f.GetAttribute("ADDRESS"))
            e.SetAttribute("VALUE", image(CInt(f.GetAttribute("ADDRESS"))).ToString())
            root.AppendChild(e)
        Next
        Return result.OuterXml
    End Function
End Class
