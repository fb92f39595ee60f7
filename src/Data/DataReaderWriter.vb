' Reads and writes a flat XML list of name/value settings: a root element whose child elements
' each carry a "name" attribute and hold the value as text. DataWriter builds the document in
' memory with a declaration and a root, appends one child per Add, and SaveTo writes the result to
' a file, a stream, a string or an FTP upload. DataReader loads such a document from the same
' kinds of source and turns the children of its second top-level node into DataItem pairs. An
' ftpServer value carries the address, file name and credentials that both classes join into one
' URI.
Imports System.IO
Imports System.Net
Imports System.Xml

Imports System.Xml.XPath

Namespace Data
Public Structure ftpServer
    Public Address As String
    Public Filename As String
    Public Credentials As NetworkCredential

    ''' <summary>
    ''' Every constructor goes through here, so Credentials always holds a new NetworkCredential.
    ''' Empty user name and password are used when none are given.
    ''' </summary>
    Private Sub Builder(ByVal address As String, ByVal fileName As String, Optional ByVal Username As String = "", Optional ByVal Password As String = "")
        Me.Address = address
        Me.Filename = fileName
        Me.Credentials = New System.Net.NetworkCredential(Username, Password)
    End Sub

    ''' <summary>
    ''' Only UserName and Password are copied into a fresh NetworkCredential, so the caller's object
    ''' is not kept; passing Nothing throws a NullReferenceException.
    ''' </summary>
    Public Sub New(ByVal address As String, ByVal fileName As String, ByVal Credentials As System.Net.NetworkCredential)
        Builder(address, fileName, Credentials.UserName, Credentials.Password)
    End Sub

    Public Sub New(ByVal address As String, ByVal fileName As String, ByVal Username As String, ByVal Password As String)
        Builder(address, fileName, Username, Password)
    End Sub

    Public Sub New(ByVal address As String, ByVal fileName As String)
        Builder(address, fileName, "", "")
    End Sub
End Structure
Public Structure DataItem
    Public Name As String
    Public Value As String

    ''' <summary>
    ''' GetDataItem matches on a member's name as text, so ProductVersion finds the element whose
    ''' name attribute is exactly "ProductVersion".
    ''' </summary>
    Public Enum ItemIDs As Byte
        ProductGUID
        ProductVersion
        ProductBuildDate
        ProductName
        ProductDownloadUri
        ProductChangeLog
    End Enum

    Public Sub New(ByVal name As String, ByVal value As String)
        Me.Name = name
        Me.Value = value
    End Sub

End Structure
Public Class DataReader
    Dim xmlDoc As XmlDocument

    Public Sub New(ByVal file As FileInfo)
        xmlDoc = New XmlDocument()
        xmlDoc.Load(file.FullName)
    End Sub

    Public Sub New(ByVal data As String)
        xmlDoc = New XmlDocument()
        xmlDoc.LoadXml(data)
    End Sub

    Public Sub New(ByVal dataStream As Stream)
        xmlDoc = New XmlDocument()
        xmlDoc.Load(dataStream)
    End Sub

    Public Sub New(ByVal ftp_Server As ftpServer)
        xmlDoc = New XmlDocument()

        ' The URI is Address and Filename joined by one slash, so an Address that already ends in
        ' a slash gives a doubled slash.
        Dim URI As New Uri(String.Format("{0}/{1}", ftp_Server.Address, ftp_Server.Filename))
        ' The result is narrowed implicitly to FtpWebRequest, so a URI whose scheme is not ftp
        ' fails here with an InvalidCastException.
        Dim reqFTP As System.Net.FtpWebRequest = WebRequest.Create(URI)
        reqFTP.Credentials = ftp_Server.Credentials
        ' Revalidate uses a cached copy only after the server confirms that it is current.
        reqFTP.CachePolicy = New System.Net.Cache.RequestCachePolicy(System.Net.Cache.RequestCacheLevel.Revalidate)

        ' No Method is set, so the request uses FtpWebRequest's default, DownloadFile.
        Using response As System.Net.FtpWebResponse = reqFTP.GetResponse
            Using responseStream As Stream = response.GetResponseStream()
                xmlDoc.Load(responseStream)
            End Using
        End Using
    End Sub

    Public Function GetDataItem(ByVal ItemID As String) As DataItem
        ' Enum.Parse is case-sensitive here and throws an ArgumentException for an unknown name; a
        ' numeric string also parses, so "1" gives ProductVersion.
        Return GetDataItem(CType([Enum].Parse(GetType(DataItem.ItemIDs), ItemID), DataItem.ItemIDs))
    End Function

    Public Function GetDataItem(ByVal ItemID As DataItem.ItemIDs) As DataItem
        ' Every call rebuilds the whole list; the first match wins when names repeat, and no match
        ' gives a DataItem with empty Name and Value.
        For Each nextitem As DataItem In GetDataItems()
            If nextitem.Name = ItemID.ToString Then
                Return nextitem
            End If
        Next
        Return New DataItem("", "")
    End Function

    Public Function GetDataItems() As DataItem()
        Dim newList As New List(Of DataItem)
        ' Index 1 is the root only when one node, such as the declaration DataWriter writes, comes
        ' before it.
        For Each childNode As XmlNode In xmlDoc.ChildNodes(1)
            ' The first attribute is taken as the name whatever it is called.
            newList.Add(New DataItem(childNode.Attributes(0).Value, childNode.InnerText))
        Next
        Return newList.ToArray
    End Function
End Class
Public Class DataWriter
    Dim xmlDoc As XmlDocument
    Dim childNode, rootNode As XmlElement
    Dim RootNodeName As String = "Settings"
    Dim ChildNodeName As String = "Setting"

    Public Sub New()
        CreateXml(RootNodeName, ChildNodeName)
    End Sub

    ''' <summary>
    ''' The parameters share the fields' names, so Me. is needed to set the fields.
    ''' </summary>
    Public Sub New(ByVal RootNodeName As String, ByVal ChildNodeName As String)
        Me.RootNodeName = RootNodeName
        Me.ChildNodeName = ChildNodeName

        CreateXml(RootNodeName, ChildNodeName)
    End Sub

    ''' <summary>
    ''' Each call replaces the document, and rootNode then refers to the new root.
    ''' </summary>
    Private Sub CreateXml(ByVal RootNodeName As String, ByVal ChildNodeName As String)
        'I.Create a new XmlDocument.
        xmlDoc = New XmlDocument()

        Dim xmlDeclaration As XmlDeclaration
        xmlDeclaration = xmlDoc.CreateXmlDeclaration("1.0", "utf-8", Nothing)
        xmlDoc.AppendChild(xmlDeclaration)

        'II.a Create a new Root XmlElement and append it to the XmlDocument
        rootNode = xmlDoc.CreateElement(RootNodeName)
        xmlDoc.AppendChild(rootNode)
    End Sub

    Private Function CreateChildNode(ByVal itemName As String, ByVal itemValue As String) As XmlElement
        Dim xChild As XmlElement
        'II.b  Create a new Child XmlElement, set its atributes(name, value) and text value, and add it as a child to the RootNode
        xChild = CType(rootNode.AppendChild(xmlDoc.CreateElement(ChildNodeName)), XmlElement)
        'III. Set attributes on XmlNodee.
        xChild.SetAttribute("name", itemName)
        ' InnerText escapes markup characters, so any text round-trips as a value.
        xChild.InnerText = itemValue

        Return xChild
    End Function

    Public Sub Add(ByVal itemName As String, ByVal itemValue As String)
        CreateChildNode(itemName, itemValue)
    End Sub

    Public Sub Add(ByVal DataItem As DataItem)
        CreateChildNode(DataItem.Name, DataItem.Value)
    End Sub

    Public Sub SaveTo(ByVal file As FileInfo)
        xmlDoc.Save(file.FullName)
    End Sub

    Public Sub SaveTo(ByVal dataStream As Stream)
        xmlDoc.Save(dataStream)
    End Sub

    ''' <summary>
    ''' The text comes back through the ByRef argument; the InnerXml of the document includes the
    ''' declaration, so DataReader's string constructor can load it.
    ''' </summary>
    Public Sub SaveTo(ByRef xmlText As String)
        xmlText = xmlDoc.InnerXml
    End Sub

    Public Sub SaveTo(ByVal ftpserver As ftpServer)

        Dim URI As New Uri(String.Format("{0}/{1}", ftpserver.Address, ftpserver.Filename))
        Dim reqFTP As System.Net.FtpWebRequest = WebRequest.Create(URI)
        reqFTP.Method = WebRequestMethods.Ftp.UploadFile
        reqFTP.CachePolicy = New System.Net.Cache.RequestCachePolicy(System.Net.Cache.RequestCacheLevel.Revalidate)
        reqFTP.Credentials = ftpserver.Credentials

        ' End Using closes the request stream, which ends the upload.
        Using requestStream As Stream = reqFTP.GetRequestStream
            SaveTo(requestStream)
        End Using
    End Sub

End Class
End Namespace
