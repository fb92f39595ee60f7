' Setup dialog that collects the application's optional features when it is constructed. Build
' recreates the shared Features list and creates the video download feature, and each Feature
' registers itself in that list.
Imports System.ComponentModel
Imports System.Windows.Forms

Public NotInheritable Class frmSetup
    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Call BuildFeatures.Build()
    End Sub

    Private Sub cmdOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOk.Click
        Me.Close()
    End Sub
End Class
Public Module BuildFeatures
    Public uTubeKey As Feature
    Public Features As List(Of Feature)

    Public Sub Build()
        ' This must come first, because the Feature constructor adds itself to Features.
        Features = New List(Of Feature)
        uTubeKey = New Feature("Video Download", Mods.uTubeDownloadEnabled(), KissDejaVu.Data.KissData.GetSetting(KissDejaVu.Data.KissData.eSetting.uTubeDownloadTargetDirectory).Value)

    End Sub
End Module
Public Class Feature
    Private iName As String
    Private iEnabled As Boolean
    Private iKey As String

    Public Sub New(ByVal name As String, ByVal Enabled As Boolean, ByVal Key As String)
        iName = name
        iEnabled = Enabled
        iKey = Key
        Features.Add(Me)
    End Sub
    Public ReadOnly Property Name() As String
        Get
            Name = iName
        End Get
    End Property
    Public ReadOnly Property Enabled() As Boolean
        Get
            Enabled = iEnabled
        End Get
    End Property
    Public ReadOnly Property Key() As String
        Get
            ' While the feature is disabled, the stored key is hidden and an empty string is
            ' returned.
            If iEnabled Then
                Return iKey
            End If
            Return ""
        End Get
    End Property
End Class
