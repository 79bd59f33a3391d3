' Runs a small localized dialog whose window background is made see-through and which the user can
' drag by any bare part of the form. On load, each top-level control gets its text and layout from
' the form's resources for the culture named in Form1.Language. A close button swaps its image on
' hover and press. Both that button and OK close the form. Three mouse handlers share the bMoving,
' DX and DY fields to carry out the drag.
Imports System.ComponentModel
Imports System.Globalization
Public Class InfoForm
    Inherits Form


    Private Sub MinimizeButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MinimizeButton.Click
        Me.Close()

    End Sub
    Private Sub MinimizeButton_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles MinimizeButton.MouseDown
        On Error Resume Next
        MinimizeButton.BackgroundImage = My.Resources.closefinalclick
    End Sub
    Private Sub MinimizeButton_MouseEnter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MinimizeButton.MouseEnter
        On Error Resume Next

        MinimizeButton.BackgroundImage = My.Resources.closeMouOvr
    End Sub

    Private Sub MinimizeButton_MouseLeave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MinimizeButton.MouseLeave
        On Error Resume Next
        MinimizeButton.BackgroundImage = My.Resources.x_smallregularbutton
    End Sub

    Private Sub InfoForm_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim resources As ComponentModel.ComponentResourceManager = New ComponentModel.ComponentResourceManager(GetType(InfoForm))
        Dim c As Control


        For Each c In Me.Controls


            Try
                ' An unknown culture name or a missing resource throws here. The empty Catch skips
                ' only that control, which keeps its designer values.
                resources.ApplyResources(c, c.Name, New System.Globalization.CultureInfo(Form1.Language))

            Catch ex As Exception

            End Try
            Application.DoEvents()

        Next



        ' Using the same color as TransparencyKey makes the whole background transparent, so only
        ' controls and any non-matching pixels remain visible.
        Me.BackColor = Color.FromArgb(50, 4, 4)
        Me.TransparencyKey = Color.FromArgb(50, 4, 4)
    End Sub
    ''' <summary>
    ''' Drag state: DX and DY hold the grab point in client coordinates while bMoving is True.
    ''' </summary>
    Dim bMoving As Boolean = False
    Dim DX As Single
    Dim DY As Single
    Private Sub okprotected_MouseDown(ByVal sender As Object, ByVal e As MouseEventArgs) Handles Me.MouseDown
        On Error Resume Next
        If bMoving = False And e.Button = MouseButtons.Left Then
            DX = e.X
            DY = e.Y
            bMoving = True
        End If
    End Sub

    Private Sub okprotected_MouseMove(ByVal sender As Object, ByVal e As MouseEventArgs) Handles Me.MouseMove
        On Error Resume Next
        ' Moving the form by the cursor's offset keeps the grab point under the cursor. For
        ' example, grabbing at (10,5) and moving to (14,5) adds 4 to Left. The next event then
        ' reports X near 10 again.
        If bMoving = True And (e.X <> DX Or e.Y <> DY) Then
            Me.Left += e.X - DX
            Me.Top += e.Y - DY
        End If
    End Sub

    Private Sub okprotected_MouseUp(ByVal sender As Object, ByVal e As MouseEventArgs) Handles Me.MouseUp
        On Error Resume Next
        If e.Button = MouseButtons.Left Then bMoving = False
    End Sub

    Private Sub OK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK.Click
        Me.Close()
    End Sub
End Class
