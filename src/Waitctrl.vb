''' <summary>
''' A wait control whose Text property reads and writes the caption label; the two-argument
''' constructor also sets the control's location.
''' </summary>
Public Class WaitCtrl

    <System.ComponentModel.Category("Appearance")> _
    Public Overrides Property Text() As String
        Get
            Return Me.lblCaption.Text
        End Get
        Set(value As String)
            Me.lblCaption.Text = value
        End Set
    End Property

    Public Sub New(ByVal loc As Point, ByVal txt As String)
        InitializeComponent()
        lblCaption.Text = txt
        Me.Location = loc
    End Sub
    Public Sub New()
        InitializeComponent()
    End Sub

End Class
