''' <summary>
''' An XML document whose nodes are named by paths below its root element, so "SMS/IsEnabled" is
''' the IsEnabled child of SMS under the root. Func keeps the settings file in one; frm_SMS keeps
''' its settings record (sysPara) in one. A missing node reads as "".
''' </summary>
Public Class XMLFunc
    Friend Doc As New Xml.XmlDocument

    ''' <summary>
    ''' Empty or invalid text gives an empty document with the root element Func.ConfigRoot.
    ''' </summary>
    Public Sub New(ByVal XmlText As String)
        Try
            If Not String.IsNullOrEmpty(XmlText) Then Doc.LoadXml(XmlText)
        Catch ex As Exception
            Doc = New Xml.XmlDocument
        End Try
        If Doc.DocumentElement Is Nothing Then Doc.AppendChild(Doc.CreateElement(Func.ConfigRoot))
    End Sub

    Public Function GetNodeValue(ByVal Path As String) As String
        Dim Node As Xml.XmlNode = Doc.DocumentElement.SelectSingleNode(Path)
        If Node Is Nothing Then Return String.Empty
        Return Node.InnerText
    End Function

    ''' <summary>
    ''' The text of each child element in document order; an empty list when the node is missing.
    ''' </summary>
    Public Function GetNodeChildrenValues(ByVal Path As String) As List(Of String)
        Dim Rs As New List(Of String)
        Dim Node As Xml.XmlNode = Doc.DocumentElement.SelectSingleNode(Path)
        If Node IsNot Nothing Then
            For Each Child As Xml.XmlNode In Node.ChildNodes
                If TypeOf Child Is Xml.XmlElement Then Rs.Add(Child.InnerText)
            Next
        End If
        Return Rs
    End Function

    ''' <summary>
    ''' Creates the node and any missing parent on the way.
    ''' </summary>
    Public Sub WriteConfig(ByVal Path As String, ByVal Value As String)
        GetOrCreateNode(Path).InnerText = Value
    End Sub

    ''' <summary>
    ''' Writes ParentPath/key for each entry; other children of ParentPath stay.
    ''' </summary>
    Public Sub WriteConfig(ByVal Values As Dictionary(Of String, String), ByVal ParentPath As String)
        For Each Kv As KeyValuePair(Of String, String) In Values
            WriteConfig(ParentPath & "/" & Kv.Key, Kv.Value)
        Next
    End Sub

    ''' <summary>
    ''' Replaces all children of Path with one element per entry. Only the values are read back,
    ''' so a key that is no XML name (such as an event code "12") is encoded into one.
    ''' </summary>
    Public Sub WriteConfigChildrenValue(ByVal Values As Dictionary(Of String, String), ByVal Path As String)
        Dim Node As Xml.XmlNode = GetOrCreateNode(Path)
        Node.RemoveAll()
        For Each Kv As KeyValuePair(Of String, String) In Values
            Node.AppendChild(Doc.CreateElement(Xml.XmlConvert.EncodeLocalName(Kv.Key))).InnerText = Kv.Value
        Next
    End Sub

    ''' <summary>
    ''' UTF-8 without a byte order mark, so Tools.GetStringFromBytes gives text that loads again.
    ''' </summary>
    Public Function ToByteArray() As Byte()
        Return New Text.UTF8Encoding(False).GetBytes(Doc.OuterXml)
    End Function

    Private Function GetOrCreateNode(ByVal Path As String) As Xml.XmlNode
        Dim Node As Xml.XmlNode = Doc.DocumentElement
        For Each Name As String In Path.Split("/"c)
            Dim Child As Xml.XmlNode = Node.SelectSingleNode(Name)
            If Child Is Nothing Then Child = Node.AppendChild(Doc.CreateElement(Name))
            Node = Child
        Next
        Return Node
    End Function
End Class
