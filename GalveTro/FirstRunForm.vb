''' <summary>
''' Runs the program's first-time setup: it localizes the form, lets the user drag the borderless
''' window, and waits for a notification choice. AllowAppNotify_Click then drives the whole setup in
''' order: it saves the choice to Settings.ini, fills Form1's extension and gateway collections, and
''' stops a Windows service. It then waits for connectivity, runs Form1's quick scan, restarts the
''' service, and hands off to either the threat view or RebootPop. Other code reports progress
''' through the shared TheOfSteps and TheMax fields, and ProgTimer copies them to the screen. Label5
''' sets ContinueNow to release the no-internet wait loop.
''' </summary>
Public Class FirstRunForm
    ''' <summary>
    ''' Set True when the setup sequence starts; shared so other code can read it without a form
    ''' reference.
    ''' </summary>
    Public Shared FirstRunBool As Boolean
    Dim bMoving As Boolean = False ' True when the form is moving.
    ''' <summary>
    ''' Grab offset recorded at mouse down; each move shifts the form by the pointer's distance from
    ''' this point.
    ''' </summary>
    Dim DX, DY As Single ' Location of the mouse on the form or button.
    ''' <summary>
    ''' Status text written by other code; an empty value leaves the label as it is.
    ''' </summary>
    Public Shared TheOfSteps As String
    Public Shared TheMax As Integer = 0
    ''' <summary>
    ''' Wait-loop release flag, set by Label5 and reset to False each time the loop consumes it.
    ''' </summary>
    Public Shared ContinueNow As Boolean

    ''' <summary>
    ''' ApplyResources is run over Me.Controls and over each panel separately because Me.Controls
    ''' holds only direct children. A control whose resource fails keeps its designer values, since
    ''' the exception is swallowed.
    ''' </summary>
    Private Sub FirstRunForm_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        'change language of all controls
        Dim resources As New System.ComponentModel.ComponentResourceManager(GetType(FirstRunForm))
        For Each ctl As Control In Me.Controls
            Try
                resources.ApplyResources(ctl, ctl.Name, New System.Globalization.CultureInfo(Form1.Language))
            Catch ex As Exception

            End Try
            ' Lets queued window messages run between controls so the UI stays responsive while
            ' resources load.
            Application.DoEvents()
        Next

        resources = New System.ComponentModel.ComponentResourceManager(GetType(FirstRunForm))
        For Each ctl As Control In Me.FirstRunMainPanel.Controls

            Try
                resources.ApplyResources(ctl, ctl.Name, New System.Globalization.CultureInfo(Form1.Language))
            Catch ex As Exception

            End Try
            Application.DoEvents()
        Next

        resources = New System.ComponentModel.ComponentResourceManager(GetType(FirstRunForm))
        For Each ctl As Control In Me.OptionPanel.Controls

            Try
                resources.ApplyResources(ctl, ctl.Name, New System.Globalization.CultureInfo(Form1.Language))
            Catch ex As Exception

            End Try
            Application.DoEvents()
        Next


        resources = New System.ComponentModel.ComponentResourceManager(GetType(FirstRunForm))
        For Each ctl As Control In Me.NoInternetPanel.Controls

            Try
                resources.ApplyResources(ctl, ctl.Name, New System.Globalization.CultureInfo(Form1.Language))
            Catch ex As Exception

            End Try
            Application.DoEvents()
        Next

        Me.FirstRunProgress.GradientColor1 = Color.FromArgb(108, 181, 228)
        Me.FirstRunProgress.GradientColor2 = Color.FromArgb(0, 89, 169)

        Me.Show()

        ' BackColor equals TransparencyKey, so every pixel of that color is drawn see-through and
        ' only the background image shows.
        Me.BackColor = Color.FromArgb(50, 4, 4)
        Me.TransparencyKey = Color.FromArgb(50, 4, 4)
        Me.ShowInTaskbar = True
        Application.DoEvents()
        Me.Refresh()
    End Sub

    ''' <summary>
    ''' The form, NoInternetPanel and FirstRunMainPanel handlers share bMoving, DX and DY, so
    ''' dragging any of them moves the whole form.
    ''' </summary>
    Private Sub FirstRunForm_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles MyBase.MouseDown
        On Error Resume Next
        ' Ignore double clicks.
        If bMoving Then Exit Sub

        ' See if this is the left mouse button.
        If Not (e.Button = Windows.Forms.MouseButtons.Left) Then Exit Sub

        ' Remember this point.
        DX = e.X
        DY = e.Y
        bMoving = True
    End Sub

    Private Sub FirstRunForm_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles MyBase.MouseMove
        On Error Resume Next
        ' Move the Form to this location.
        If (bMoving) And _
         ((e.X <> DX) Or (e.Y <> DY)) Then
            ' Example: grabbed at (10,20) and the pointer moves to (15,18), so the form moves
            ' right 5 and up 2. The pointer then sits at (10,20) relative to the form again.
            Me.Left = Me.Left + e.X - DX
            Me.Top = Me.Top + e.Y - DY
        End If
    End Sub

    Private Sub FirstRunForm_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles MyBase.MouseUp
        On Error Resume Next
        ' Only a left release ends the drag, matching the left-only start in MouseDown.
        If (e.Button = Windows.Forms.MouseButtons.Left) Then _
            bMoving = False
    End Sub

    ''' <summary>
    ''' Polls shared state rather than being called by the worker code; Form1.OnCount supplies the
    ''' current value and TheMax the maximum. Any error inside a tick is skipped.
    ''' </summary>
    Private Sub ProgTimer_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ProgTimer.Tick
        On Error Resume Next
        Me.FirstRunProgress.MaxValue = TheMax

        ' The label is written only when the text differs and is non-empty, so an empty TheOfSteps
        ' never clears it.
        If Not Me.TheSteps.Text = TheOfSteps And Not TheOfSteps = "" Then

            Me.TheSteps.Text = TheOfSteps
        End If
        Me.FirstRunProgress.Value = Form1.OnCount
    End Sub

    Private Sub MinimizeButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        On Error Resume Next
        Me.WindowState = FormWindowState.Minimized
    End Sub

    ''' <summary>
    ''' Hides the form to the taskbar while setup keeps running, since the wait loop and scan pump
    ''' messages with DoEvents.
    ''' </summary>
    Private Sub BackgroundContinue_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles BackgroundContinue.LinkClicked
        On Error Resume Next
        Me.ShowInTaskbar = True
        Me.WindowState = FormWindowState.Minimized
        Me.ShowInTaskbar = True
        Me.Refresh()
    End Sub

    Private Sub NoInstall_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        End
    End Sub

    ''' <summary>
    ''' Same drag logic as the form handlers. Panel coordinates work because only differences from
    ''' DX and DY are used.
    ''' </summary>
    Private Sub NoInternetPanel_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles NoInternetPanel.MouseDown
        On Error Resume Next
        ' Ignore double clicks.
        If bMoving Then Exit Sub

        ' See if this is the left mouse button.
        If Not (e.Button = Windows.Forms.MouseButtons.Left) Then Exit Sub

        ' Remember this point.
        DX = e.X
        DY = e.Y
        bMoving = True
    End Sub

    Private Sub NoInternetPanel_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles NoInternetPanel.MouseMove
        On Error Resume Next
        ' Move the Form to this location.
        If (bMoving) And _
         ((e.X <> DX) Or (e.Y <> DY)) Then
            Me.Left = Me.Left + e.X - DX
            Me.Top = Me.Top + e.Y - DY
        End If
    End Sub

    Private Sub NoInternetPanel_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles NoInternetPanel.MouseUp
        On Error Resume Next
        If (e.Button = Windows.Forms.MouseButtons.Left) Then _
            bMoving = False
    End Sub

    Private Sub FirstRunMainPanel_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles FirstRunMainPanel.MouseDown
        On Error Resume Next
        ' Ignore double clicks.
        If bMoving Then Exit Sub

        ' See if this is the left mouse button.
        If Not (e.Button = Windows.Forms.MouseButtons.Left) Then Exit Sub

        ' Remember this point.
        DX = e.X
        DY = e.Y
        bMoving = True
    End Sub

    Private Sub FirstRunMainPanel_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles FirstRunMainPanel.MouseMove
        On Error Resume Next
        ' Move the Form to this location.
        If (bMoving) And _
         ((e.X <> DX) Or (e.Y <> DY)) Then
            Me.Left = Me.Left + e.X - DX
            Me.Top = Me.Top + e.Y - DY
        End If
    End Sub

    Private Sub FirstRunMainPanel_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles FirstRunMainPanel.MouseUp
        On Error Resume Next
        If (e.Button = Windows.Forms.MouseButtons.Left) Then _
            bMoving = False
    End Sub

    ''' <summary>
    ''' Requires one of YesDisplay or NoDisplay to be checked, otherwise it warns and returns before
    ''' any setting is written.
    ''' </summary>
    Private Sub AllowAppNotify_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AllowAppNotify.Click
        On Error Resume Next
        If Me.YesDisplay.Checked = False And Me.NoDisplay.Checked = False Then
            MsgBox(Form1.LanguageConversionForImagePaths("System.String", "Please choose an option before continuing", ""), MsgBoxStyle.Exclamation)
            Exit Sub
        End If

        Me.OptionPanel.Visible = False
        Me.FirstRunMainPanel.Visible = True
        Me.FirstRunMainPanel.BringToFront()

        ' Stores the choice under Notifications/Display and mirrors it into cell (16,1) of
        ' Form1.SetupGrid.
        Dim TheSettings As New WriteReadKey.IniFile(Application.StartupPath & "\Settings.ini")
        If Me.YesDisplay.Checked = True Then
            TheSettings.WriteString("Notifications", "Display", "True")
            Form1.SetupGrid.Item(16, 1) = "True"
        Else
            TheSettings.WriteString("Notifications", "Display", "False")
            Form1.SetupGrid.Item(16, 1) = "False"
        End If
        TheSettings = Nothing


        Me.BackgroundImage = My.Resources.PopUpLong3B

        ContinueNow = False
        Me.BackColor = Color.FromArgb(50, 4, 4)
        Me.TransparencyKey = Color.FromArgb(50, 4, 4)
        FirstRunBool = True
        Me.Show()
        Me.Refresh()
        Me.TopMost = True
        Dim cur As Boolean = False

        ' Adding a key that already exists raises an error, which On Error Resume Next skips, so
        ' repeated runs leave the entries unchanged.
        Form1.ExecutableFiles.Add(".exe", ".exe")
        Form1.ExecutableFiles.Add(".com", ".com")
        Form1.ExecutableFiles.Add(".vbs", ".vbs")
        Form1.ExecutableFiles.Add(".bat", ".bat")
        Form1.ExecutableFiles.Add(".scr", ".scr")
        Form1.ExecutableFiles.Add(".cmd", ".cmd")
        Form1.ScanGateways.Add("mercury.gateway.example", "mercury.gateway.example")
        Form1.ScanGateways.Add("venus.gateway.example", "venus.gateway.example")
        Form1.ScanGateways.Add("terra.gateway.example", "terra.gateway.example")
        Form1.ScanGateways.Add("mars.gateway.example", "mars.gateway.example")
        Form1.ScanGateways.Add("jupiter.gateway.example", "jupiter.gateway.example")
        Form1.ScanGateways.Add("saturn.gateway.example", "saturn.gateway.example")
        Form1.ScanGateways.Add("neptune.gateway.example", "neptune.gateway.example")
        Form1.ScanGateways.Add("pluto.gateway.example", "pluto.gateway.example")

        ' The service is stopped for the duration of setup and started again after the quick scan.
        ' If Stop fails, execution simply continues.
        Dim MelleDorService As New System.ServiceProcess.ServiceController("MelleDor Personal Edition")
        MelleDorService.Stop()

        SecurityCenterMOD.MelleDorON()

        ' When offline, this shows NoInternetPanel and spins, sleeping about 3 ms per pass with
        ' DoEvents so the Label5 click can be delivered. Each release re-checks connectivity, and
        ' GoTo Waitone waits again until Form1.CheckForConnectivity is True.
        Form1.CheckInternet()
        If Form1.CheckForConnectivity = False Then
            Me.NoInternetPanel.Visible = True
            Me.NoInternetPanel.BringToFront()
Waitone:
            Do While Not ContinueNow
                Application.DoEvents()
                System.Threading.Thread.Sleep(3)
            Loop
            ContinueNow = False

            Form1.CheckInternet()
            If Form1.CheckForConnectivity = False Then GoTo Waitone
            Me.NoInternetPanel.Visible = False
        End If
        SecurityCenterMOD.MelleDorON()

        ' Records setup completion by writing FirstRun = 0 under IsFirstRun.
        Dim NoFirst As New WriteReadKey.IniFile(Application.StartupPath & "\Settings.ini")
        NoFirst.WriteString("IsFirstRun", "FirstRun", "0")
        Me.BackgroundContinue.Visible = True
        ' BackgroundContinue is made visible first so the user can minimize during the scan, which
        ' is started by calling Form1's button handler directly.
        Call Form1.QuickScanButton_Click(Me, Nothing)
        MelleDorService.Start()
        MelleDorService = Nothing
        ' Threats found open the notifier view; otherwise the main form is minimized and RebootPop
        ' is shown.
        If Form1.ThreatsArray.Count > 0 Then
            Call Form1.NotifierMain_MouseDoubleClick(Me, Nothing)

        Else
            Form1.WindowState = FormWindowState.Minimized
            RebootPop.Show()
        End If
        Form1.NotifierMain.Visible = True
        ' The form closes itself and releases its resources once the hand-off is done.
        Me.Close()
        Me.Dispose()
    End Sub

    ''' <summary>
    ''' Sets ContinueNow, ending one pass of the no-internet wait loop.
    ''' </summary>
    Private Sub Label5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label5.Click
        ContinueNow = True
    End Sub
End Class
