' A small notification form for the subscription state. It appears near the bottom-right corner of
' the primary screen, localizes its controls, and fades in. It shows either an expired warning or
' the remaining time, both taken from Form1's subscription text. Its links close it and then
' either open SignupForm ready for serial entry or launch the purchase page in the browser.
Imports System.Net.Mail
Imports System.Runtime.InteropServices
Imports System.Drawing.Drawing2D
Imports System.Threading
Imports System.ComponentModel
Imports System.Globalization
Imports System.Diagnostics
Imports System.Web
Imports Microsoft.Win32
Imports System.Math

Public Class Subscription

    Private Sub Subscription_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Subscription))
        ' Each control gets its resources for Form1.Language on its own, so an exception on one
        ' control is swallowed and the loop still continues to the rest.
        For Each cnt As Control In Controls
            Try
                resources.ApplyResources(cnt, cnt.Name, New System.Globalization.CultureInfo(Form1.Language))
            Catch ex As Exception

            End Try
            Application.DoEvents()
        Next

        ' Subtracting 302 and 245 from the primary screen's width and height puts the form near
        ' the bottom-right corner; FadeIN sets the same position again.
        Me.Location = New Point(System.Windows.Forms.Screen.PrimaryScreen.Bounds.Width - 302, System.Windows.Forms.Screen.PrimaryScreen.Bounds.Height - 245)

        ' Using the same color for BackColor and TransparencyKey makes the form's background
        ' see-through, so only its images and controls show.
        Me.BackColor = Color.FromArgb(50, 4, 4)
        Me.TransparencyKey = Color.FromArgb(50, 4, 4)

        ' When the text is not the localized "EXPIRED", the localized "Expires in " prefix is
        ' removed and the rest is wrapped. For example, "Expires in 5 days" becomes "Your computer
        ' will not be protected in 5 days!".
        If Form1.SubscriptTimeText.Text = Form1.LanguageConversionForImagePaths("System.String", "EXPIRED", "") Then
            SubStatsPic.BackgroundImage = My.Resources.red_X_38
            SubTimeLeft.Text = "Your computer is not protected, subscription expired!"
        Else
            SubStatsPic.BackgroundImage = My.Resources.alert38
            SubTimeLeft.Text = Form1.LanguageConversionForImagePaths("System.String", "Your computer will not be protected in ", "") & Replace(Form1.SubscriptTimeText.Text, Form1.LanguageConversionForImagePaths("System.String", "Expires in ", ""), Nothing) & "!"
        End If

        HaveAKey.Text = Form1.LanguageConversionForImagePaths("System.String", "Already have a serial number?", "")
        IHaveASerial.Text = Form1.LanguageConversionForImagePaths("System.String", "Click Here", "")

        Me.TopMost = True
        Me.Focus()
        FadeIN()
    End Sub

    Sub FadeIN()
        On Error Resume Next
        Dim intStepper As Integer

        ' The loop runs with intStepper from 1 to 9, so opacity goes from 0.1 to 1.0 in nine steps
        ' of 0.1. Rounding stops floating-point drift from building up over the steps, and it
        ' blocks the UI thread for about 135 ms plus paint time.
        Opacity = 0.1
        Me.Location = New Point(System.Windows.Forms.Screen.PrimaryScreen.Bounds.Width - 302, System.Windows.Forms.Screen.PrimaryScreen.Bounds.Height - 245)

        Dim dblOpacityStepper As Double

        dblOpacityStepper = 0.1
        intStepper = 1
        'Use a Do loop to fade the opacity in increments of 0.1
        Do Until intStepper >= 10
            Opacity = Opacity + dblOpacityStepper
            'Round decimal to 1 space
            Opacity = Round(Opacity, 1)
            'Pause for .015 seconds
            System.Threading.Thread.Sleep(15)
            'Refresh the screen so fading will be visible
            Me.Refresh()
            ' Pumping messages after each Refresh lets the new opacity be painted before the next
            ' Sleep.
            System.Windows.Forms.Application.DoEvents()
            intStepper = intStepper + 1
        Loop
    End Sub

    Private Sub SubscribeNow_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        On Error Resume Next
    End Sub

    Private Sub SubscribeNow_MouseEnter(ByVal sender As System.Object, ByVal e As System.EventArgs)
        On Error Resume Next
    End Sub

    Private Sub SubscribeNow_MouseLeave(ByVal sender As System.Object, ByVal e As System.EventArgs)
        On Error Resume Next
    End Sub

    ''' <summary>
    ''' Pressed, hover and normal images are swapped to show the button's state; clicking it closes
    ''' the form.
    ''' </summary>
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

    Private Sub MinimizeButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MinimizeButton.Click
        On Error Resume Next
        Me.Close()
    End Sub

    ''' <summary>
    ''' This form closes first, and then SignupForm is shown for key entry: purchase is preselected,
    ''' trial is disabled, remind-later is hidden and focus goes to the key field. IHaveASerial
    ''' repeats these same steps.
    ''' </summary>
    Private Sub SubscriptTimeText_LinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles SubscriptTimeText.LinkClicked
        Me.Close()
        SignupForm.Show()
        SignupForm.ShowingFromKeyRequest = True
        SignupForm.RemindLater.Visible = False
        SignupForm.CloseButton.Visible = True
        SignupForm.Trial.Enabled = False
        SignupForm.Purchase.Checked = True
        SignupForm.KeyField.Focus()
        Exit Sub

End Sub

    ''' <summary>
    ''' The product page opens in the default browser before this form closes; with On Error Resume
    ''' Next, a failed launch still closes the form.
    ''' </summary>
    Private Sub BuyNow_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BuyNow.Click
        On Error Resume Next
        Process.Start("http://www.vendor.example/products/personal")
        Me.Close()
        Exit Sub
    End Sub

    Private Sub Label3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Later.Click
        On Error Resume Next
        Me.Close()
    End Sub

    Private Sub IHaveASerial_LinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles IHaveASerial.LinkClicked
        Me.Close()
        SignupForm.Show()
        SignupForm.ShowingFromKeyRequest = True
        SignupForm.RemindLater.Visible = False
        SignupForm.CloseButton.Visible = True
        SignupForm.Trial.Enabled = False
        SignupForm.Purchase.Checked = True
        SignupForm.KeyField.Focus()
        Exit Sub
    End Sub
End Class
