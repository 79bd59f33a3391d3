' A borderless popup asks the user to restart now or later, and the user can drag it by its body.
' On load it applies localized resources to each control for the culture named by Form1.Language.
' It then makes its background colour the transparency key. The three form mouse handlers share
' bMoving, DX and DY: MouseDown records the grab point, MouseMove shifts the form by the cursor's
' offset from it, and MouseUp ends the drag.
Imports System.Threading.Thread
Imports System.Net.Dns
Imports System.Management
Public Class RebootPop

    ''' <summary>
    ''' True only between a left-button MouseDown and the next left-button MouseUp, so MouseMove
    ''' only moves the form during that drag.
    ''' </summary>
    Dim bMoving As Boolean = False
    Dim DX As Single
    Dim DY As Single

    ''' <summary>
    ''' This handler closes the popup without restarting, the same as Later.
    ''' </summary>
    Private Sub MinimizeButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MinimizeButton.Click
        On Error Resume Next

        Me.Close()

    End Sub

    Private Sub MinimizeButton_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles MinimizeButton.MouseDown

        On Error Resume Next

        Me.MinimizeButton.BackgroundImage = My.Resources.closefinalclick

    End Sub

    Private Sub MinimizeButton_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles MinimizeButton.MouseEnter

        On Error Resume Next

        Me.MinimizeButton.BackgroundImage = My.Resources.closeMouOvr

    End Sub

    Private Sub MinimizeButton_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles MinimizeButton.MouseLeave

        On Error Resume Next

        Me.MinimizeButton.BackgroundImage = My.Resources.x_smallregularbutton

    End Sub
    Private Sub RebootPop_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(RebootPop))
        For Each ctl As Control In Me.Controls
            Try
                ' A failure for one control is swallowed, so the remaining controls still get
                ' their resources.
                resources.ApplyResources(ctl, ctl.Name, New System.Globalization.CultureInfo(Form1.Language))
            Catch ex As Exception

            End Try
            Application.DoEvents()
        Next

        Me.BackColor = Color.FromArgb(50, 4, 4)
        ' This matches BackColor, so every background pixel is drawn transparent and only controls
        ' and images stay visible.
        Me.TransparencyKey = Color.FromArgb(50, 4, 4)
    End Sub


    Private Sub RebootPop_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles MyBase.MouseDown
        'Holding down the left mouse button starts moving the form
        On Error Resume Next

        If bMoving = False And e.Button = Windows.Forms.MouseButtons.Left Then
            DX = e.X
            DY = e.Y
            bMoving = True
        End If


    End Sub


    Private Sub RebootPop_MouseMove(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles MyBase.MouseMove
        'Moving the mouse moves the form
        On Error Resume Next
        ' Each move puts the grab point back under the cursor: grabbed at (10,5) with the mouse
        ' now at (13,5), the form moves 3 pixels right.
        If bMoving = True And (e.X <> DX Or e.Y <> DY) Then

            Me.Left = Me.Left + (e.X - DX)
            Me.Top = Me.Top + (e.Y - DY)

        End If

    End Sub


    Private Sub RebootPop_MouseUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles MyBase.MouseUp
        'Lifting up the left mouse button removes the movement flag so the
        'form stops moving with the mouse
        On Error Resume Next
        If e.Button = Windows.Forms.MouseButtons.Left Then bMoving = False


    End Sub

    Private Sub OK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK.Click
        ' The prompt is hidden before Restart runs, and Close follows only after Restart returns.
        Me.Hide()
        modToken.Restart()
        Me.Close()

    End Sub

    Private Sub Later_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Later.Click
        Me.Close()

    End Sub
End Class
