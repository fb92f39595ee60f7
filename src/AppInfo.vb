Imports System.Reflection
Imports System.Runtime.InteropServices
''' <summary>
''' Supplies the running application's identity (assembly GUID, product name and version), looking
''' each up again on every read.
''' </summary>
Public Module AppInfo
  Public ReadOnly Property GUID() As String
    Get
      ' Inherited attributes are skipped, and only the first match is read.
      Dim attributes As Object() = Assembly.GetExecutingAssembly() _
         .GetCustomAttributes(GetType(GuidAttribute), False)
      Return CType(attributes(0), GuidAttribute).Value
    End Get
  End Property
  Public ReadOnly Property Name() As String
    Get
      Return My.Application.Info.ProductName
    End Get
  End Property
  Public ReadOnly Property version() As Version
    Get
      Return My.Application.Info.Version
    End Get
  End Property
End Module
