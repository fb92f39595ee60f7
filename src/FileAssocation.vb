Imports Microsoft.Win32

''' <summary>
''' Sets or removes a file type's association for the current user: the extension key names a
''' file type key that holds the description, the icon and the open command. All the work is
''' done in the constructor.
''' </summary>
Public Class FileAssocation
    Const ClassesKey As String = "Software\Classes"

    Public Sub New(ByVal extension As String, ByVal description As String, ByVal exePath As String, ByVal iconPath As String, ByVal remove As Boolean)
        Dim classes As RegistryKey = Registry.CurrentUser.CreateSubKey(ClassesKey)
        Try
            If remove Then
                Dim extKey As RegistryKey = classes.OpenSubKey(extension)
                If extKey IsNot Nothing Then
                    Dim fileType As String = CStr(extKey.GetValue(""))
                    extKey.Close()
                    classes.DeleteSubKeyTree(extension)
                    If Not String.IsNullOrEmpty(fileType) AndAlso classes.OpenSubKey(fileType) IsNot Nothing Then classes.DeleteSubKeyTree(fileType)
                End If
            Else
                Dim fileType As String = My.Application.Info.AssemblyName & extension
                classes.CreateSubKey(extension).SetValue("", fileType)
                Dim typeKey As RegistryKey = classes.CreateSubKey(fileType)
                typeKey.SetValue("", description)
                typeKey.CreateSubKey("DefaultIcon").SetValue("", iconPath)
                typeKey.CreateSubKey("shell\open\command").SetValue("", """" & exePath & """ ""%1""")
                typeKey.Close()
            End If
        Finally
            classes.Close()
        End Try
        Try
            Mods.RefreshDeskTop()
        Catch ex As Exception When TypeOf ex Is DllNotFoundException OrElse TypeOf ex Is EntryPointNotFoundException
            ' The shell's notify exists only on Windows; the keys are written all the same.
        End Try
    End Sub
End Class
