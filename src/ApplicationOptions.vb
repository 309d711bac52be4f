Imports System.Xml

Friend Class ApplicationOptions
    Private myXML As XmlDocument

    Private Sub Class_Initialize_Renamed()
        myXML = New XmlDocument
        ' The document that save stored, when there is one. Else the file: a missing or malformed
        ' file makes New throw.
        Dim saved As String = GetSetting("uVMStudio", "options", "options")
        If saved <> "" Then myXML.LoadXml(saved) Else myXML.Load(AppPath() & "\uVM-Studio.xml")
    End Sub

    Public Sub New()
        MyBase.New()
        Class_Initialize_Renamed()
    End Sub

    Public Function getSourcePath() As String()
        Dim paths As Xml.XmlNodeList = myXML.DocumentElement.SelectNodes("//SOURCEPATH/PATH")
        Dim i As Integer
        ' Has one more slot than there are paths. The last slot stays Nothing, including when no
        ' paths exist.
        Dim s(paths.Count) As String

        For i = 0 To paths.Count - 1
            s(i) = paths.Item(i).FirstChild.Value
            s(i) = s(i).Replace("/", "\")
            If Right(s(i), 1) <> "\" Then s(i) = s(i) & "\"
            ' Example: "./src" becomes ".\src\", then AppPath & "\src\".
            If s(i).startsWith(".") Then s(i) = AppPath() & s(i).Substring(1)
        Next
        Return s
    End Function

    Public Function getComm() As Integer
        Dim commSetting As String
        commSetting = myXML.DocumentElement.SelectSingleNode("//COMM").FirstChild.Value
        ' Val reads leading digits, so non-numeric text gives 0. A missing COMM node throws.
        Return CInt(Val(commSetting))
    End Function

    Public Function getBaud() As Integer
        Dim baudSetting As String = myXML.DocumentElement.SelectSingleNode("//BAUD").FirstChild.Value
        Return CInt(Val(baudSetting))
    End Function

    ''' <summary>
    ''' Changes only the in-memory document until save is called.
    ''' </summary>
    Public Function setComm(ByRef comm As String)
        myXML.DocumentElement.SelectSingleNode("//COMM").FirstChild.Value = comm
    End Function

    Public Function setBaud(ByRef baud As String) As String
        myXML.DocumentElement.SelectSingleNode("//BAUD").FirstChild.Value = baud
    End Function

    ''' <summary>
    ''' Replaces the SOURCEPATH list; like setComm, only in memory until save is called.
    ''' </summary>
    Public Sub setSourcePath(ByVal paths As System.Collections.IEnumerable)
        Dim list As Xml.XmlNode = myXML.DocumentElement.SelectSingleNode("//SOURCEPATH")
        list.RemoveAll()
        For Each path As String In paths
            list.AppendChild(myXML.CreateElement("PATH")).InnerText = path
        Next
    End Sub

    Public Sub save()
        ' Stores the whole document in the per-user VB settings under uVMStudio/options, which New
        ' reads back. The XML file loaded at start is not rewritten.
        SaveSetting("uVMStudio", "options", "options", myXML.OuterXml)
    End Sub
End Class
