' Lets the user pick text and background colors from the named system colors and preview them on a
' sample panel before applying them to every other open form. On load, both combo boxes are filled
' with the same color names, and each list is preset to the color its owner form currently uses.
' The change handler is then run once with no sender to paint the preview. The Save button copies
' the preview panel's colors to the other open forms only when the two chosen entries differ.
Option Explicit On
Imports System.Drawing
Imports KissDejaVu.Data
Imports System.Windows.Forms
Imports System.Reflection

Public Class frmFormPainter
#Region "Control Handlers"
    Private Sub frmThemePainter_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The form must be shown with an owner, since the starting colors are read from Owner.
        Dim cFg As Color = CType(sender, Form).Owner.ForeColor
        Dim cBg As Color = CType(sender, Form).Owner.BackColor
        Dim fgFound As Boolean = False
        Dim bgFound As Boolean = False
        BuildThemeList()

        Dim tFg As String
        ' Colors are compared by ARGB value, not by name, so the first listed name whose value
        ' matches is selected.
        For Each tFg In fgColor.Items

            If cFg.ToArgb = Color.FromName(tFg).ToArgb Then
                fgColor.SelectedItem = tFg
                fgFound = True
                Exit For
            End If
        Next
        Dim tBg As String
        For Each tBg In bgColor.Items

            If cBg.ToArgb = Color.FromName(tBg).ToArgb Then
                bgColor.SelectedItem = tBg
                bgFound = True
                Exit For
            End If
        Next
        If Not bgFound Then
            bgColor.SelectedItem = "Silver"
        End If
        If Not fgFound Then
            fgColor.SelectedItem = "Black"
        End If
        ' A Nothing sender makes the handler update both the text and background colors of the
        ' preview at once.
        fgColor_SelectionChangeCommitted(Nothing, e)
    End Sub
    Private Sub BuildThemeList()
        fgColor.Font = New Font("Arial", 10, FontStyle.Regular)
        bgColor.Font = fgColor.Font
        Dim oTyp As Type = Color.AliceBlue.GetType
        If Not oTyp Is Nothing Then
            ' Reading the public static properties of Color yields the predefined named colors
            ' such as Red or AliceBlue.
            Dim aryProps As PropertyInfo() = oTyp.GetProperties(BindingFlags.Public Or BindingFlags.DeclaredOnly Or BindingFlags.Static)
            Dim n As Integer
            For n = 0 To aryProps.Length - 1
                Dim pi As PropertyInfo = aryProps(n)
                ' Only Color.Transparent equals its own named lookup here, so it is the one name
                ' left out of both lists.
                If Color.FromName(pi.Name) <> Color.Transparent Then
                    fgColor.Items.Add(pi.Name)
                    bgColor.Items.Add(pi.Name)
                End If
            Next

        End If
    End Sub
    ''' <summary>
    ''' Handles both combo boxes and tells them apart by control name, so only the changed color is
    ''' reapplied.
    ''' </summary>
    Private Sub fgColor_SelectionChangeCommitted(ByVal sender As Object, ByVal e As EventArgs) Handles _
            fgColor.SelectionChangeCommitted, _
            bgColor.SelectionChangeCommitted
        If IsNothing(sender) Then
            pnlSample.ForeColor = Color.FromName(fgColor.Text)
            pnlSample.BackColor = Color.FromName(bgColor.Text)
        Else
            Dim cBo As ComboBox = CType(sender, ComboBox)
            Select Case cBo.Name
                Case fgColor.Name
                    pnlSample.ForeColor = Color.FromName(fgColor.Text)
                Case bgColor.Name
                    pnlSample.BackColor = Color.FromName(bgColor.Text)
            End Select
        End If
    End Sub
    
    Private Sub cBox_DrawItem(ByVal sender As Object, ByVal e As System.Windows.Forms.DrawItemEventArgs) Handles fgColor.DrawItem, bgColor.DrawItem
        Dim cBo As ComboBox = CType(sender, ComboBox)
        ' An index below zero means there is no item to draw, so nothing is painted.
        If e.Index < 0 Then Return
        Dim sLabel As String = CStr(cBo.Items(e.Index))
        Using brsh As Brush = New SolidBrush(Color.FromName(cBo.Items(e.Index).ToString))
            e.DrawBackground()
            ' The swatch is inset 2 pixels and is a seventh of the item width. For example, a
            ' 140-pixel-wide item gives a 20-pixel swatch with its label starting just to the
            ' right.
            Dim rct As New Rectangle(e.Bounds.X + 2, e.Bounds.Y + 2, CInt(e.Bounds.Width / 7), e.Bounds.Height - 4)
            With e.Graphics
                .FillRectangle(brsh, rct)
                .DrawRectangle(Pens.Black, rct)
                ' White text keeps the label readable on the selection highlight.
                If (e.State And DrawItemState.Selected) = DrawItemState.Selected Then
                    .DrawString(sLabel, cBo.Font, Brushes.White, rct.Right + 2, CSng(e.Bounds.Top))
                Else
                    .DrawString(sLabel, cBo.Font, Brushes.Black, rct.Right + 2, CSng(e.Bounds.Top))
                End If
            End With
        End Using

    End Sub
    Private Sub cmdSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSave.Click
        ' Both lists hold the same string object for each color name, so Is is true when the same
        ' name is chosen in both.
        Dim sameColors As Boolean = fgColor.SelectedItem Is bgColor.SelectedItem
        Dim frm As Form
        For Each frm In My.Application.OpenForms
            If frm IsNot Me AndAlso sameColors = False Then
                frm.BackColor = pnlSample.BackColor
                frm.ForeColor = pnlSample.ForeColor
            End If
        Next
        If sameColors Then
            MessageBox.Show("Text color and background color cannot be same!", "Color", MessageBoxButtons.OK, MessageBoxIcon.Information)
        End If
    End Sub

    Private Sub cmdClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdClose.Click
        Me.Close()
    End Sub

#End Region

End Class
