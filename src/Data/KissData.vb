' Keeps the program's settings and users in one XML document held in shared fields. The document
' is read from pData.dto in the working directory on first use and written back whole after
' changes. Its shape is AppData/Settings/Setting[@name] and AppData/Users/User[@name], and each
' stored value is a child element named after its key. Every AppSettings and AppUsers constructor
' calls LoadXml first, so the document exists before any query runs. Setting and user objects hold
' only a name and look up their element on each read or write, so every object with the same name
' sees the same live data.
Imports System.IO
Imports System.Xml

Namespace Data
Public Class KissData
    ''' <summary>
    ''' Shared by every instance and nested class. Once set it stays for the life of the process, so
    ''' LoadXml reads the file only once.
    ''' </summary>
    Protected Shared xDoc As XmlDocument
    ''' <summary>
    ''' Set by both GetXmlFromDisk and CreateXml, so the Add methods can append straight to the
    ''' Settings and Users elements without another query.
    ''' </summary>
    Protected Shared SettingsNode As XmlElement
    Protected Shared UsersNode As XmlElement

    ''' <summary>
    ''' XPath strings used for queries; the bare names below are used when elements are created.
    ''' </summary>
    Const cAppDataNode As String = "//AppData"
    Const cSettingsNode As String = cAppDataNode & "/Settings"
    Const cSettingNode As String = cSettingsNode & "/Setting"
    Const cUsersNode As String = cAppDataNode & "/Users"
    Const cUserNode As String = cUsersNode & "/User"

    Const cAppData As String = "AppData"
    Const cSetting As String = "Setting"
    Const cSettings As String = "Settings"
    Const cUsers As String = "Users"
    Const cUser As String = "User"

    Public Sub New()
        LoadXml()
    End Sub

    ''' <summary>
    ''' Runs the file text through DeCryptStr and parses it, and any failure surfaces in LoadXml's
    ''' catch. A file without a Settings or Users element leaves the matching shared field Nothing.
    ''' </summary>
    Protected Shared Function GetXmlFromDisk() As XmlDocument
        Dim xDoc = New XmlDocument
        xDoc.LoadXml(DeCryptStr(System.IO.File.ReadAllText("pData.dto")))
        SettingsNode = xDoc.SelectSingleNode(cSettingsNode)
        UsersNode = xDoc.SelectSingleNode(cUsersNode)

        Return xDoc
    End Function

    ''' <summary>
    ''' Builds an empty document with a UTF-8 declaration and an AppData root that holds empty
    ''' Settings and Users elements. Nothing is written to disk here.
    ''' </summary>
    Protected Shared Function CreateXml() As XmlDocument
        Dim xDoc = New XmlDocument
        Dim xDeclaration = xDoc.CreateXmlDeclaration("1.0", "utf-8", String.Empty)
        xDoc.AppendChild(xDeclaration)

        Dim rootElement As XmlElement = xDoc.CreateElement(cAppData)
        xDoc.AppendChild(rootElement)

        SettingsNode = xDoc.CreateElement(cSettings)
        rootElement.AppendChild(SettingsNode)

        UsersNode = xDoc.CreateElement(cUsers)
        rootElement.AppendChild(UsersNode)

        Return xDoc
    End Function

    ''' <summary>
    ''' Does nothing when the document is already loaded. With no file it starts empty. If reading,
    ''' decoding or parsing fails, the error is logged and an empty document is used instead, which
    ''' the next SaveToDisk writes over the file.
    ''' </summary>
    Protected Shared Sub LoadXml()
        If xDoc Is Nothing Then
            Try
                If System.IO.File.Exists("pData.dto") Then
                    xDoc = GetXmlFromDisk()
                Else
                    xDoc = CreateXml()
                End If
            Catch ex As Exception
                ErrorLogger(ex, "")
                xDoc = CreateXml()
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Writes the whole document through EnCryptStr and replaces the file each time. Every method
    ''' that saves ends up here, so each saved change rewrites the full file.
    ''' </summary>
    Protected Shared Sub SaveToDisk()
        If (xDoc IsNot Nothing) Then
            Try
                System.IO.File.WriteAllText("pData.dto", EnCryptStr(xDoc.InnerXml))
            Catch ex As UnauthorizedAccessException
                ' Access was refused, for example by a read-only flag, so the attributes are
                ' cleared for one more write and then restored. A second refusal is not caught.
                Dim fi As New FileInfo("pData.dto")
                Dim attr = fi.Attributes
                fi.Attributes = FileAttributes.Normal
                System.IO.File.WriteAllText(fi.FullName, EnCryptStr(xDoc.InnerXml))
                fi.Attributes = attr
            End Try
        End If
    End Sub

#Region "AppSettings"

    ''' <summary>
    ''' Passes Overwrite True, so an existing setting is deleted and recreated as an empty element
    ''' before the save. Its stored Value is lost.
    ''' </summary>
    Public Shared Function AddSetting(ByVal setting As eSetting) As AppSettings.AppSetting
        Dim c As New AppSettings
        AddSetting = c.Add(setting, True)
        KissData.SaveToDisk()
    End Function

    Public Shared Function GetSetting(ByVal setting As eSetting) As AppSettings.AppSetting
        Dim c As New AppSettings
        GetSetting = c(setting)
    End Function

    ''' <summary>
    ''' Enum.Parse is case-sensitive here and throws ArgumentException for any name that is not an
    ''' eSetting member, e.g. "youtubekey".
    ''' </summary>
    Public Shared Function GetSetting(ByVal setting As String) As AppSettings.AppSetting
        Dim c As New AppSettings
        GetSetting = c([Enum].Parse(GetType(eSetting), setting.ToString))
    End Function

    ''' <summary>
    ''' Saves at once. The named setting must exist, because its element is passed straight to
    ''' RemoveChild.
    ''' </summary>
    Public Shared Sub DeleteSetting(ByVal settingName As eSetting)
        Dim c As New AppSettings
        c.Delete(settingName, True)
    End Sub

    ''' <summary>
    ''' Removes every Setting element and saves; the Users element is left as it was.
    ''' </summary>
    Public Shared Sub DeleteAllSettings()
        Dim c As New AppSettings
        c.DeleteAll(True)
    End Sub

    Public Shared Function GetAllSettings() As AppSettings.AppSetting()
        Dim c As New AppSettings
        GetAllSettings = c.GetAllSettings()
    End Function
    ''' <summary>
    ''' Member names are written as the name attribute of Setting elements, so renaming a member
    ''' leaves data stored under the old name unreachable.
    ''' </summary>
    Public Enum eSetting As Byte
        YouTubeKey
        uTubeDownloadTargetDirectory
    End Enum
    ''' <summary>
    ''' Member names are used as child element names under a Setting; Value is the one the
    ''' AppSetting class reads and writes.
    ''' </summary>
    Public Enum eSettingProperty As Byte
        Name
        Value

    End Enum

    ''' <summary>
    ''' Works on the shared document only. Changes stay in memory until a caller saves, through a
    ''' SaveChanges argument or Close.
    ''' </summary>
    Public Class AppSettings
        ''' <summary>
        ''' Index of the name attribute among an element's attributes. It is 0 because Add sets name
        ''' before anything else.
        ''' </summary>
        Const attribSettingName As Byte = 0

        Public Sub New()
            KissData.LoadXml()
        End Sub

        Public Sub Close()
            KissData.SaveToDisk()
        End Sub

        ''' <summary>
        ''' If the name exists and Overwrite is False, the user sees an error box and the method
        ''' returns Nothing. With True, the old element and its values are removed first. The new
        ''' element is appended but not saved.
        ''' </summary>
        Public Function Add(ByVal setting As eSetting, Optional ByVal Overwrite As Boolean = False) As AppSetting
            If SettingExists(setting) = True Then
                If Overwrite = True Then
                    Me.Delete(setting)
                ElseIf Overwrite = False Then
                    MessageBox.Show(String.Format("Setting '{0}' already exists!", setting.ToString), "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Return Nothing
                End If
            End If

            ' AppendChild returns the appended node, so the new element is kept in order to set
            ' its name attribute, e.g. name="YouTubeKey".
            Dim SettingElement As XmlElement = SettingsNode.AppendChild(xDoc.CreateElement(cSetting))
            SettingElement.SetAttribute("name", setting.ToString)
            Return New AppSetting(setting)
        End Function

        Public Sub Delete(ByVal setting As String, Optional ByVal SaveChanges As Boolean = False)
            DeleteSetting(setting, SaveChanges)
        End Sub

        Public Sub Delete(ByVal setting As eSetting, Optional ByVal SaveChanges As Boolean = False)
            DeleteSetting(setting.ToString, SaveChanges)
        End Sub

        Protected Sub DeleteSetting(ByVal setting As String, ByVal SaveChanges As Boolean)
            Dim oAppSettings As XmlNode = xDoc.SelectSingleNode(cSettingsNode)
            Dim oAppSetting As XmlNode = xDoc.SelectSingleNode(String.Format("{0}[@name='{1}']", cSettingNode, setting))
            ' The setting must exist; a missing one gives Nothing in the lookup above.
            oAppSettings.RemoveChild(oAppSetting)
            If SaveChanges = True Then
                KissData.SaveToDisk()
            End If
        End Sub

        ''' <summary>
        ''' Clears every child of Settings in one call, and saves only when asked.
        ''' </summary>
        Public Sub DeleteAll(Optional ByVal SaveChanges As Boolean = False)
            Dim oAppSettings As XmlNode = xDoc.SelectSingleNode(cSettingsNode)
            oAppSettings.RemoveAll()
            If SaveChanges = True Then
                KissData.SaveToDisk()
            End If
        End Sub

        ''' <summary>
        ''' Looks up the name on each call. A missing setting still gives an AppSetting, with an
        ''' empty name, whose Value reads back as an empty string.
        ''' </summary>
        Default Public ReadOnly Property GetSetting(ByVal setting As eSetting) As AppSetting
            Get
                Dim n As XmlNode = xDoc.SelectSingleNode(String.Format("{0}[@name='{1}']", cSettingNode, setting.ToString))
                If n Is Nothing Then
                    Return New AppSetting("")
                Else
                    Return New AppSetting(n.Attributes(AppSettings.attribSettingName).Value)
                End If
            End Get
        End Property

        ''' <summary>
        ''' Builds objects in document order from each child's first attribute. The array is a
        ''' snapshot, but each object still reads its values live.
        ''' </summary>
        Public ReadOnly Property GetAllSettings() As AppSetting()
            Get
                Dim settings As New List(Of AppSetting)
                Dim sts_Node As XmlNode = xDoc.SelectSingleNode(cSettingsNode)
                For Each n As XmlNode In sts_Node.ChildNodes
                    settings.Add(New AppSetting(n.Attributes(AppSettings.attribSettingName).Value))
                Next

                Return settings.ToArray()
            End Get
        End Property

        Protected Function SettingExists(ByVal setting As eSetting) As Boolean
            Dim n As XmlNode = xDoc.SelectSingleNode(String.Format("{0}[@name='{1}']", cSettingNode, setting.ToString()))
            If n Is Nothing Then Return False
            Return True
        End Function

        ''' <summary>
        ''' Holds only a name; values are read from and written to the shared document on demand.
        ''' </summary>
        Public Class AppSetting
            Protected iSettingName As String

            Public Sub New(ByVal setting As eSetting)
                iSettingName = setting.ToString
            End Sub

            Public Sub New(ByVal setting As String)
                iSettingName = setting
            End Sub

            Public ReadOnly Property SettingName As String
                Get
                    Return iSettingName
                End Get
            End Property

            ''' <summary>
            ''' Stored as a Value child element. For example, setting "abc" on YouTubeKey gives
            ''' &lt;Setting name="YouTubeKey"&gt;&lt;Value&gt;abc&lt;/Value&gt;&lt;/Setting&gt;.
            ''' </summary>
            Public Property Value As String
                Get
                    Return GetValue(eSettingProperty.Value.ToString)
                End Get
                Set(value As String)
                    Me.SetValue(eSettingProperty.Value.ToString, value)
                End Set
            End Property
            ''' <summary>
            ''' Gives an empty string when the Setting or its child is missing, so callers cannot
            ''' tell a missing value from an empty one.
            ''' </summary>
            Protected Function GetValue(ByVal SettingName As String) As String
                Dim us As XmlNode = xDoc.SelectSingleNode(String.Format("{0}[@name='{1}']", cSettingNode, iSettingName))
                If Not us Is Nothing Then
                    Dim use As XmlNode = us.SelectSingleNode(SettingName)
                    If Not use Is Nothing Then
                        Return us.SelectSingleNode(SettingName).InnerText
                    End If
                End If
                Return ""
            End Function
            ''' <summary>
            ''' Builds a fresh element and either appends it or swaps it for the existing one, so
            ''' each key keeps a single child. The Setting element must exist, and the change is
            ''' saved at once.
            ''' </summary>
            Protected Sub SetValue(ByVal SettingName As String, ByVal SettingValue As String)
                Dim u As XmlNode = xDoc.SelectSingleNode(cUserNode)

                Dim us As XmlNode = xDoc.SelectSingleNode(String.Format("{0}[@name='{1}']", cSettingNode, iSettingName))
                Dim use As XmlNode = xDoc.CreateElement(SettingName)
                use.InnerText = SettingValue

                If us.SelectSingleNode(SettingName) Is Nothing Then
                    us.AppendChild(use)
                Else
                    us.ReplaceChild(use, us.SelectSingleNode(SettingName))
                End If

                KissData.SaveToDisk()
            End Sub

        End Class
    End Class

#End Region

#Region "Users"

    'Users
    Public Shared Function AddUser(ByVal name As String) As AppUsers.User
        ' The AppUsers instance is local, so no handler is attached to the event it raises. Each
        ' shared wrapper saves right after its change.
        Dim u As New AppUsers
        AddUser = u.Add(name)
        KissData.SaveToDisk()
    End Function

    ''' <summary>
    ''' Only the user's name is copied into a new element; no other values are carried over.
    ''' </summary>
    Public Shared Sub AddUser(ByVal user As AppUsers.User)
        Dim u As New AppUsers
        u.Add(user)
        KissData.SaveToDisk()
    End Sub

    Public Shared Sub DeleteUser(ByVal username As String)
        Dim u As New AppUsers
        u.DeleteUser(username)
        KissData.SaveToDisk()
    End Sub

    Public Shared Sub DeleteAllUser()
        Dim u As New AppUsers
        u.DeleteAllUsers()
        KissData.SaveToDisk()
    End Sub

    Public Shared Function GetAllUsers() As AppUsers.User()
        Dim u As New AppUsers
        GetAllUsers = u.GetAllUsers
    End Function

    Public Shared Function GetUser(ByVal username As String) As AppUsers.User
        Dim u As New AppUsers
        GetUser = u.GetUser(username)
    End Function

    ''' <summary>
    ''' The names Password, Tick and AuthKey are used as child element names under a User element.
    ''' </summary>
    Public Enum UserItems As Byte
        OK = 0
        Username = 1
        Password = 2
        Authorization_Life = 3
        AuthKey = 4
        Tick = 5
    End Enum

    ''' <summary>
    ''' Has no duplicate check. Adding the same name twice yields two User elements, and name
    ''' lookups always reach the first one.
    ''' </summary>
    Public Class AppUsers

        ''' <summary>
        ''' Raised after the document changes but before anything is saved.
        ''' </summary>
        Event UserAdded(ByVal Username As String)
        Event UserDeleted(ByVal Username As String)
        Event AllUsersDeleted()
        Dim UserNode As XmlElement

        Const attribUsername As Byte = 0

        ''' <summary>
        ''' The User element of that name, or Nothing. The name is compared as a value and not written
        ''' into the XPath text, so quote characters in it match as themselves.
        ''' </summary>
        Private Shared Function FindUser(ByVal UserName As String) As XmlNode
            Return xDoc.SelectNodes(cUserNode).Cast(Of XmlNode)().FirstOrDefault(Function(n) n.Attributes(attribUsername).Value = UserName)
        End Function

        Public Sub New()
            KissData.LoadXml()
        End Sub

        Public Sub Close()
            KissData.SaveToDisk()
        End Sub

        Public Overloads Sub Add(ByVal user As User)
            AddUser(user.Username)
        End Sub

        Public Overloads Function Add(ByVal username As String) As User
            Return AddUser(username)
        End Function
        Protected Overloads Function AddUser(ByVal username As String) As User
            ' Appended directly to the Users element cached from the last load.
            Dim UserElement As XmlElement = UsersNode.AppendChild(xDoc.CreateElement(cUser))
            UserElement.SetAttribute("name", username)
            RaiseEvent UserAdded(username)
            Return New User(username)
        End Function

        Public Sub DeleteUser(ByVal UserName As String)
            Dim oUsers As XmlNode = xDoc.SelectSingleNode(cUsersNode)
            Dim oUser As XmlNode = FindUser(UserName)
            ' A name with no User element gives Nothing here, so the user must exist.
            oUsers.RemoveChild(oUser)
            RaiseEvent UserDeleted(UserName)
        End Sub

        ''' <summary>
        ''' Clears every child of Users, and any attributes it has, in one call.
        ''' </summary>
        Public Sub DeleteAllUsers()
            Dim oUsers As XmlNode = xDoc.SelectSingleNode(cUsersNode)
            oUsers.RemoveAll()
            RaiseEvent AllUsersDeleted()
        End Sub

        Default Public ReadOnly Property GetUser(ByVal UserName As String) As User
            Get
                Dim oUser As XmlNode = FindUser(UserName)
                ' An unknown name gives Nothing.
                If oUser Is Nothing Then Return Nothing
                Return New User(oUser.Attributes(AppUsers.attribUsername).Value)
            End Get
        End Property

        ''' <summary>
        ''' Reads each child's first attribute in document order; duplicates appear once per
        ''' element.
        ''' </summary>
        Public ReadOnly Property GetAllUsers() As User()
            Get
                Dim usrs As New List(Of User)
                Dim Usrs_Node As XmlNode = xDoc.SelectSingleNode(cUsersNode)
                For Each n As XmlNode In Usrs_Node.ChildNodes
                    usrs.Add(New User(n.Attributes(AppUsers.attribUsername).Value))
                Next

                Return usrs.ToArray()
            End Get
        End Property

        'Strong Type User Class
        Public Class User
            Protected iusername As String

            Sub New(ByVal Username As String)
                iusername = Username
            End Sub
            Public ReadOnly Property Username As String
                Get
                    Return iusername
                End Get
            End Property
            ''' <summary>
            ''' Stored in its EnCryptStr form, and the getter passes the stored text through
            ''' DeCryptStr on every read.
            ''' </summary>
            Public Property Password As String
                Get
                    Return DeCryptStr(GetValue(UserItems.Password.ToString))
                End Get
                Set(value As String)
                    SetValue(UserItems.Password.ToString, EnCryptStr(value))
                End Set
            End Property

            Public Property Tick As String
                Get
                    Return GetValue(UserItems.Tick.ToString)
                End Get
                Set(value As String)
                    SetValue(UserItems.Tick.ToString, value)
                End Set
            End Property

            ''' <summary>
            ''' Kept under an AuthKey element, not one named AuthString.
            ''' </summary>
            Public Property AuthString As String
                Get
                    Return GetValue(UserItems.AuthKey.ToString)
                End Get
                Set(value As String)
                    SetValue(UserItems.AuthKey.ToString, value)
                End Set
            End Property

            ''' <summary>
            ''' Returns Nothing, not an empty string, when the value is absent. The user's element
            ''' must exist, because the lookup result is used without a check.
            ''' </summary>
            Private Function GetValue(ByVal usersetting As String) As String
                Dim us As XmlNode = FindUser(Username)
                Dim use As XmlNode = us.SelectSingleNode(usersetting)
                If Not use Is Nothing Then
                    Return us.SelectSingleNode(usersetting).InnerText
                End If
                Return Nothing
            End Function

            ''' <summary>
            ''' Follows the same replace-or-append rule as AppSetting.SetValue, keyed by the stored
            ''' user name, and saves at once.
            ''' </summary>
            Private Sub SetValue(ByVal SettingName As String, ByVal SettingValue As String)
                Dim u As XmlNode = xDoc.SelectSingleNode(cUserNode)

                Dim us As XmlNode = FindUser(iusername)
                Dim use As XmlNode = xDoc.CreateElement(SettingName)
                use.InnerText = SettingValue

                If us.SelectSingleNode(SettingName) Is Nothing Then
                    us.AppendChild(use)
                Else
                    us.ReplaceChild(use, us.SelectSingleNode(SettingName))
                End If

                KissData.SaveToDisk()
            End Sub

        End Class

    End Class

#End Region

End Class
End Namespace
