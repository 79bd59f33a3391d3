' Startup and display logic for the main form: deciding between the first-run signup flow and
' normal tray operation, filling the detections grid from a saved file, and restoring the hidden
' window from the tray icon. FirstRun reads Settings.ini under InstallDirIS to choose its path.
' BuildDetectedEvents creates its grid styles, loads Detected.dat, then styles every data row by
' its column values. The tray double-click handler can require a password dialog before it fades
' the window in.
Imports System.Threading
Imports C1.Win.C1FlexGrid

Partial Public Class Form1
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' When the FirstRun key reads "1", the tray icon is hidden and only the signup form is shown,
    ''' with its Remind Later and Close buttons hidden so it cannot be dismissed that way.
    ''' </summary>
    Public Sub FirstRun()
        On Error Resume Next

        Dim Inifile As New IniFile(InstallDirIS & "Settings.ini")

        If Inifile.GetString("IsFirstRun", "FirstRun", "1") = "1" Then

            NotifierMain.Visible = False
            FirstRunForm.FirstRunBool = True
            SignupForm.Show()

            ' The signup flags are set after Show, so they are already in place when the user
            ' starts interacting with the form.
            SignupForm.ShowingFromKeyRequest = True

            SignupForm.RemindLater.Visible = False
            SignupForm.CloseButton.Visible = False

        Else
            NotifierMain.Visible = True

            Dim Settings As New IniFile(InstallDirIS & "Settings.ini")
            ' NeedReboot is only checked on non-first runs, and it only enables LockdownTimer.
            If Settings.GetString("NeedReboot", "NeedReboot", "0") = "1" Then
                LockdownTimer.Enabled = True
            End If
        End If
    End Sub


    Public Sub BuildEvents()
        On Error Resume Next

    End Sub

    Public Sub BuildDetectedEvents()
        ' The grid is hidden and its redraw suspended while it is rebuilt. Both lines run before
        ' On Error Resume Next, so a failure here still raises.
        DetectedGrid.Redraw = False
        DetectedGrid.Visible = False
        On Error Resume Next

        Dim RegLFont As CellStyle = DetectedGrid.Styles.Add("RegFont")
        RegLFont.DataType = System.Type.GetType("System.String")
        RegLFont.ImageAlign = C1.Win.C1FlexGrid.ImageAlignEnum.LeftCenter
        RegLFont.TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.LeftCenter
        RegLFont.ForeColor = System.Drawing.Color.Black
        RegLFont.Trimming = StringTrimming.EllipsisWord
        RegLFont.Font = New Font("Arial", 8, FontStyle.Regular, GraphicsUnit.Point, 0)

        Dim HeaderFont As CellStyle
        Dim ImageOnly As CellStyle = DetectedGrid.Styles.Add("ImageOnly")
        ImageOnly.ImageAlign = C1.Win.C1FlexGrid.ImageAlignEnum.LeftCenter
        ImageOnly.Display = C1.Win.C1FlexGrid.DisplayEnum.ImageOnly
        Dim i As Integer
        With DetectedGrid
            ' Reset to just the header row and five columns, so a missing Detected.dat leaves an
            ' empty grid rather than stale rows.
            .Clear()
            .Rows.Count = 1
            .Cols.Count = 5

        End With
        WhitelistGrid.Styles.NewRow.Trimming = StringTrimming.EllipsisCharacter
        WhitelistGrid.Styles.Normal.Trimming = StringTrimming.EllipsisCharacter
        ' The saved binary grid replaces the row contents, so the loop below runs once per loaded
        ' row.
        If Dir(InstallDirIS & "Detected.dat", FileAttribute.Normal) <> "" Then DetectedGrid.LoadGrid(InstallDirIS & "Detected.dat", FileFormatEnum.Binary, FileFlags.None)

        DetectedGrid.Rows(0).Height = 22

        HeaderFont = DetectedGrid.Styles.Add("Header")
        HeaderFont.DataType = System.Type.GetType("System.String")
        HeaderFont.ImageAlign = C1.Win.C1FlexGrid.ImageAlignEnum.CenterCenter
        HeaderFont.TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.LeftCenter
        HeaderFont.Font = New Font(Font, FontStyle.Bold)
        DetectedGrid.SetCellStyle(0, 0, "Header")
        DetectedGrid.SetCellStyle(0, 1, "Header")
        DetectedGrid.SetCellStyle(0, 2, "Header")
        DetectedGrid.SetCellStyle(0, 3, "Header")
        DetectedGrid.SetCellStyle(0, 4, "Header")
        With DetectedGrid
            .Item(0, 0) = LanguageConversionForImagePaths("System.String", "Type", "")
            .Cols(0).Width = 90
            .Item(0, 1) = LanguageConversionForImagePaths("System.String", "Action Taken", "")
            .Cols(1).Width = 80
            .Item(0, 2) = LanguageConversionForImagePaths("System.String", "Threat", "")
            .Cols(2).Width = 290
            .Item(0, 3) = LanguageConversionForImagePaths("System.String", "Location", "")
            ' A width of 0 keeps Location as data but hides it from view.
            .Cols(3).Width = 0
            .Item(0, 4) = LanguageConversionForImagePaths("System.String", "Rating", "")
            .Cols(4).Width = 45


            ' Row 0 is the header, so styling starts at row 1.
            For i = 1 To DetectedGrid.Rows.Count - 1
                DetectedGrid.SetCellStyle(i, 0, "RegFont")
                DetectedGrid.SetCellStyle(i, 1, "RegFont")
                DetectedGrid.SetCellStyle(i, 2, "RegFont")
                DetectedGrid.SetCellStyle(i, 4, "ImageOnly")
                ' Rows with an empty Action Taken cell stay in the grid but are hidden.
                If DetectedGrid(i, 1) = "" Or DetectedGrid(i, 1) = Nothing Then
                    DetectedGrid.Rows(i).Visible = False
                End If

                ' Only the exact text "Virus" gets the bug icon; every other type gets the
                ' suspicious icon.
                If DetectedGrid(i, 0) = "Virus" Then
                    .SetCellImage(i, 0, My.Resources.smallFoundBug)
                Else
                    .SetCellImage(i, 0, My.Resources.suspicious)
                End If
                ' The Rating text picks the icon: for example "3" shows med_3_. Both "7" and "8"
                ' show severe_7_, and any other value leaves the cell without an image.
                Dim RatingString As String = .Item(i, 4).ToString
                If RatingString = "1" Then .SetCellImage(i, 4, My.Resources.low_1_)
                If RatingString = "2" Then DetectedGrid.SetCellImage(i, 4, My.Resources.low_2_)
                If RatingString = "3" Then DetectedGrid.SetCellImage(i, 4, My.Resources.med_3_)
                If RatingString = "4" Then DetectedGrid.SetCellImage(i, 4, My.Resources.med_4_)
                If RatingString = "5" Then DetectedGrid.SetCellImage(i, 4, My.Resources.high_5_)
                If RatingString = "6" Then DetectedGrid.SetCellImage(i, 4, My.Resources.high_6_)
                If RatingString = "7" Then DetectedGrid.SetCellImage(i, 4, My.Resources.severe_7_)
                If RatingString = "8" Then DetectedGrid.SetCellImage(i, 4, My.Resources.severe_7_)
                ' Pumps messages for each row so the UI stays responsive during long loads.
                Application.DoEvents()
            Next i

            .Styles.Highlight.BackColor = Color.Silver
            .SelectionMode = SelectionModeEnum.Row
            .FocusRect = FocusRectEnum.None
        End With
        DetectedGrid.Visible = True
        DetectedGrid.Redraw = True
        DetectedGrid.Refresh()
    End Sub

    ''' <summary>
    ''' Restores the main window from the tray icon.
    ''' </summary>
    Public Sub NotifierMain_MouseDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles NotifierMain.MouseDoubleClick
        On Error Resume Next
        Dim Iternum As Integer
        Dim percent As Double
        If IsPassEnabled.IsPasswordEnabled = True And PasswordVerified = False Then
            EnterPassword.Show()
            ' Polls until the password dialog hides, then checks PasswordVerified to decide
            ' whether to go on. Leaving the handler early keeps the window hidden.
            While EnterPassword.Visible = True
                Application.DoEvents()
                Thread.Sleep(1)
                Application.DoEvents()
            End While
            If PasswordVerified = False Then
                Exit Sub
            Else
                PasswordVerified = False
            End If
        End If
        ' Cleared after every open, so the next double-click asks for the password again.
        PasswordVerified = False
        ' The form is shown at zero size and zero opacity so it appears without flicker, and is
        ' then resized and faded in.
        Me.Size = New Size(0, 0)
        Me.Opacity = 0.0
        Me.Show()
        Me.Focus()
        Me.WindowState = FormWindowState.Normal
        Me.Show()
        Me.Focus()
        Me.TopMost = True
        Me.TopMost = False
        Me.BringToFront()
        percent = 0.1

        Me.Size = New Size(778, 493)


        ' Ten steps of 0.1 take opacity from 0.0 to 1.0. Rounding each step to one decimal keeps
        ' repeated additions from drifting, so after three steps it reads 0.3.
        For Iternum = 1 To 10
            Me.Opacity += percent
            Me.Opacity = Math.Round(Me.Opacity, 1)
            Thread.Sleep(5)
            Application.DoEvents()
        Next
        ColorizeObjects()
        ' If the updates panel was left open while no update is running, the view switches back to
        ' the status panel.
        If UpdateRunning = False And UpdatesPanel.Visible = True Then
            HideAllPanels(StatusPanel)
            MainUpdateButton.BackgroundImage = LanguageConversionForImagePaths("System.Drawing.Bitmap", "MainUpdateButton", "Normal")
        End If

        ' An unregistered user in the AreWePerm state gets the signup form with Trial disabled and
        ' Purchase preselected.
        If HasRegistered.HasUserRegistered = False Then
            If HasRegistered.AreWePerm = True Then
                SignupForm.Show()
                SignupForm.Trial.Enabled = False
                SignupForm.Purchase.Checked = True
                SignupForm.KeyField.Focus()
                SignupForm.ShowingFromKeyRequest = False
            End If
        End If

    End Sub
End Class
