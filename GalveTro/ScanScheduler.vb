' Runs the scheduled-scan settings dialog. On load it fills the combo boxes with fixed, translated
' entries, applies localized resources, and reads the Schedule section of Settings.ini to restore
' the previous choices. The enabled check box writes its state to the file at once and turns the
' other inputs on or off, while the repeat box disables the day box for Daily. OK maps each box's
' selected index back to a fixed English word, writes the section, asks Form1 to save and
' refreshes one cell of Form1's setup grid. The form is dragged with the bMoving, DX and DY
' fields, which the mouse handlers share.
Imports WriteReadKey
Imports System.Globalization

Public Class ScanScheduler
    'Moving Form Variables
    Private bMoving As Boolean = False ' Is dragging taking place?
    ''' <summary>
    ''' Both offsets are in the form's client coordinates, so together they hold the point inside
    ''' the form that was grabbed.
    ''' </summary>
    Private DX As Single ' Offset from mouse cursor, X-axis
    Private DY As Single ' Offset from mouse cursor, Y-axis

    ''' <summary>
    ''' A click closes the dialog without going through OKSchedule_Click, so the box values are not
    ''' written; the three handlers below only swap the button image between pressed, hover and
    ''' normal states.
    ''' </summary>
    Private Sub MinimizeButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MinimizeButton.Click
        On Error Resume Next
        Me.Close()
    End Sub

    Private Sub MinimizeButton_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles MinimizeButton.MouseDown
        On Error Resume Next
        'sets the new background image when the mouse Is down on the minimize button
        MinimizeButton.BackgroundImage = My.Resources.closefinalclick
    End Sub

    Private Sub MinimizeButton_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles MinimizeButton.MouseEnter
        On Error Resume Next
        'sets the new background image when the mouse enters the minimize button
        MinimizeButton.BackgroundImage = My.Resources.closeMouOvr
    End Sub

    Private Sub MinimizeButton_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles MinimizeButton.MouseLeave
        On Error Resume Next
        'sets the new background image when the mouse leaves the minimize button
        MinimizeButton.BackgroundImage = My.Resources.x_smallregularbutton
    End Sub

    ''' <summary>
    ''' Lists 24 hourly entries, starting at 1 PM and wrapping through midnight to 12 PM. An empty
    ''' language or es-ES gets 12-hour AM/PM strings and any other language gets 24-hour strings.
    ''' The chosen text is saved as the Time value unchanged, so the stored format depends on the
    ''' language active when OK is pressed.
    ''' </summary>
    Public Sub PopulateTimesBox()
        On Error Resume Next
        '//Populates the times combo box
        If Form1.Language = "" Or Form1.Language = "es-ES" Then
            TheTimeBox.Items.Clear()
            TheTimeBox.Items.Add("1 PM")
            TheTimeBox.Items.Add("2 PM")
            TheTimeBox.Items.Add("3 PM")
            TheTimeBox.Items.Add("4 PM")

            TheTimeBox.Items.Add("5 PM")
            TheTimeBox.Items.Add("6 PM")
            TheTimeBox.Items.Add("7 PM")
            TheTimeBox.Items.Add("8 PM")

            TheTimeBox.Items.Add("9 PM")
            TheTimeBox.Items.Add("10 PM")
            TheTimeBox.Items.Add("11 PM")
            TheTimeBox.Items.Add("12 AM")
            TheTimeBox.Items.Add("1 AM")
            TheTimeBox.Items.Add("2 AM")
            TheTimeBox.Items.Add("3 AM")
            TheTimeBox.Items.Add("4 AM")
            TheTimeBox.Items.Add("5 AM")
            TheTimeBox.Items.Add("6 AM")
            TheTimeBox.Items.Add("7 AM")
            TheTimeBox.Items.Add("8 AM")
            TheTimeBox.Items.Add("9 AM")
            TheTimeBox.Items.Add("10 AM")
            TheTimeBox.Items.Add("11 AM")
            TheTimeBox.Items.Add("12 PM")
        Else
            TheTimeBox.Items.Clear()
            TheTimeBox.Items.Add("13:00")
            TheTimeBox.Items.Add("14:00")
            TheTimeBox.Items.Add("15:00")
            TheTimeBox.Items.Add("16:00")

            TheTimeBox.Items.Add("17:00")
            TheTimeBox.Items.Add("18:00")
            TheTimeBox.Items.Add("19:00")
            TheTimeBox.Items.Add("20:00")

            TheTimeBox.Items.Add("21:00")
            TheTimeBox.Items.Add("22:00")
            TheTimeBox.Items.Add("23:00")
            TheTimeBox.Items.Add("24:00")
            TheTimeBox.Items.Add("01:00")
            TheTimeBox.Items.Add("02:00")
            TheTimeBox.Items.Add("03:00")
            TheTimeBox.Items.Add("04:00")
            TheTimeBox.Items.Add("05:00")
            TheTimeBox.Items.Add("06:00")
            TheTimeBox.Items.Add("07:00")
            TheTimeBox.Items.Add("08:00")
            TheTimeBox.Items.Add("09:00")
            TheTimeBox.Items.Add("10:00")
            TheTimeBox.Items.Add("11:00")
            TheTimeBox.Items.Add("12:00")
        End If
    End Sub

    ''' <summary>
    ''' OKSchedule_Click relies on this item order: index 0, 1 and 2 are saved as Daily, Weekly and
    ''' Monthly whatever language the text is shown in, and index 0 is also what disables the day
    ''' box.
    ''' </summary>
    Private Sub PopulateTimeIntervalBox()
        On Error Resume Next
        TheRepeatBox.Items.Clear()
        TheRepeatBox.Items.Add(Form1.LanguageConversionForImagePaths("System.String", "Daily", ""))
        TheRepeatBox.Items.Add(Form1.LanguageConversionForImagePaths("System.String", "Weekly", ""))
        TheRepeatBox.Items.Add(Form1.LanguageConversionForImagePaths("System.String", "Monthly", ""))
    End Sub

    ''' <summary>
    ''' The order matters in the same way: index 0 is saved as Monday, up to index 6 as Sunday.
    ''' </summary>
    Private Sub PopulateDayBox()
        On Error Resume Next
        TheDateBox.Items.Clear()
        TheDateBox.Items.Add(Form1.LanguageConversionForImagePaths("System.String", "Monday", ""))
        TheDateBox.Items.Add(Form1.LanguageConversionForImagePaths("System.String", "Tuesday", ""))
        TheDateBox.Items.Add(Form1.LanguageConversionForImagePaths("System.String", "Wednesday", ""))
        TheDateBox.Items.Add(Form1.LanguageConversionForImagePaths("System.String", "Thursday", ""))
        TheDateBox.Items.Add(Form1.LanguageConversionForImagePaths("System.String", "Friday", ""))
        TheDateBox.Items.Add(Form1.LanguageConversionForImagePaths("System.String", "Saturday", ""))
        TheDateBox.Items.Add(Form1.LanguageConversionForImagePaths("System.String", "Sunday", ""))
    End Sub

    ''' <summary>
    ''' Index 0 is saved as Quick Scan and index 1 as Complete Scan.
    ''' </summary>
    Private Sub PopulateScanTypeBox()
        On Error Resume Next
        TheScanBox.Items.Clear()
        TheScanBox.Items.Add(Form1.LanguageConversionForImagePaths("System.String", "Quick Scan", ""))
        TheScanBox.Items.Add(Form1.LanguageConversionForImagePaths("System.String", "Complete Scan", ""))
    End Sub

    Private Sub ScanScheduler_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        CenterFormOnParent.CenterOnParentForm(Form1, Me)
        'load times into the combo box
        Try
            PopulateTimesBox()
            PopulateTimeIntervalBox()
            PopulateDayBox()
            PopulateScanTypeBox()
        Catch

        End Try

        'update language to current UI settings
        Dim resources As New System.ComponentModel.ComponentResourceManager(GetType(ScanScheduler))
        ' Only the form's direct child controls receive localized resources; a control placed
        ' inside a container is not reached by this loop. An empty Language gives the invariant
        ' culture. A failure on one control is swallowed so the rest are still processed, and
        ' DoEvents lets the UI repaint between them.
        For Each ctrl As Control In Me.Controls
            Try
                resources.ApplyResources(ctrl, ctrl.Name, New System.Globalization.CultureInfo(Form1.Language))
            Catch ex As Exception

            End Try
            Application.DoEvents()
        Next

        Try
            ' The transparency key is set to this same colour, so every pixel the form paints in
            ' it shows through and only the images and controls stay visible.
            Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(50, Byte), Integer), CType(CType(4, Byte), Integer), CType(CType(4, Byte), Integer))
            Me.TransparencyKey = System.Drawing.Color.FromArgb(CType(CType(50, Byte), Integer), CType(CType(4, Byte), Integer), CType(CType(4, Byte), Integer))
            Me.TopMost = True
        Catch
        End Try

        Dim SettingsIni As New IniFile(Application.StartupPath & "\Settings.ini")

        Try
            ' Index 1 (Complete Scan, Tuesday) is a fallback selection; the Text assignments
            ' further down replace it when the saved value matches an entry.
            TheScanBox.SelectedIndex = 1
            TheDateBox.SelectedIndex = 1

            ' The two tests are separate, so a stored value other than exactly True or False
            ' leaves the controls as the designer set them. A missing key reads as False, which
            ' starts the schedule disabled.
            If SettingsIni.GetString("Schedule", "Enabled", "False") = "False" Then
                ScheduleEnabled.CheckState = CheckState.Unchecked
                TheScanBox.Enabled = False
                TheTimeBox.Enabled = False
                TheRepeatBox.Enabled = False
                TheDateBox.Enabled = False
                RemoveThreats.Enabled = False
            End If
            If SettingsIni.GetString("Schedule", "Enabled", "False") = "True" Then
                ScheduleEnabled.CheckState = CheckState.Checked
                TheScanBox.Enabled = True
                TheTimeBox.Enabled = True
                TheRepeatBox.Enabled = True
                TheDateBox.Enabled = True
                RemoveThreats.Enabled = True
            End If
        Catch
        End Try

        Try
            ' Saved values are fixed English words, converted to the current display language
            ' before they are assigned. Assigning Text to a combo box selects the item whose text
            ' matches exactly; for example, a stored Repeat of Weekly becomes the translated
            ' Weekly entry at index 1.
            TheScanBox.Text = Form1.LanguageConversionForImagePaths("System.String", CType(SettingsIni.GetString("Schedule", "Type", "Quick Scan"), String), "")
            ' The default time is "1 AM" when Language is empty or "es-ES". Otherwise it is "04:00".
            If Form1.Language = "" Or Form1.Language = "es-ES" Then
                TheTimeBox.Text = SettingsIni.GetString("Schedule", "Time", "1 AM")
            Else
                TheTimeBox.Text = SettingsIni.GetString("Schedule", "Time", "04:00")
            End If
            TheRepeatBox.Text = Form1.LanguageConversionForImagePaths("System.String", CType(SettingsIni.GetString("Schedule", "Repeat", "Weekly"), String), "")
            TheDateBox.Text = Form1.LanguageConversionForImagePaths("System.String", CType(SettingsIni.GetString("Schedule", "Date", ""), String), "")
            ' OK writes Remove as the number of the CheckState, 1 for Checked and 0 for Unchecked,
            ' and that number is converted back to the enum here.
            RemoveThreats.CheckState = CType(SettingsIni.GetString("Schedule", "Remove", CType(True, String)), CheckState)
        Catch
        End Try
    End Sub

    ''' <summary>
    ''' Both this handler and ScanScheduler_MouseUp handle the form's MouseUp, and each one ends the
    ''' drag on a left release.
    ''' </summary>
    Private Sub okschedule_MouseUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseUp
        On Error Resume Next
        If e.Button = System.Windows.Forms.MouseButtons.Left Then
            bMoving = False
        End If
    End Sub

    Private Sub okschedule_MouseLeave(ByVal sender As System.Object, ByVal e As System.EventArgs)
        On Error Resume Next
        OKSchedule.BackgroundImage = My.Resources.OkRegBttn
    End Sub

    ''' <summary>
    ''' Starts a drag on a left press on the form's own surface. Because e.X and e.Y are relative to
    ''' the form, they record where inside it the cursor grabbed.
    ''' </summary>
    Private Sub ScanScheduler_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseDown
        On Error Resume Next
        If bMoving = False And e.Button = MouseButtons.Left Then ' If not moving and the mouse button is down INITIATE DRAG SEQUENCE and
            DX = CSng(e.X) ' Record the X offset
            DY = CSng(e.Y) ' Record the Y offset
            bMoving = True ' ... set Moving state to TRUE
        End If
    End Sub

    Private Sub ScanScheduler_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseUp
        On Error Resume Next
        If e.Button = MouseButtons.Left Then '// If mouse button is up TERMINATE DRAG SEQUENCE and ...
            bMoving = False '// ... set Moving state to FALSE
        End If
    End Sub


    Private Sub ScanScheduler_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseMove
        On Error Resume Next
        ' Moves the form by how far the cursor has drifted from the grab point. Example: grabbed
        ' at (10, 5) with the cursor now at (14, 5) gives Left + 4 and Top + 0. After the move the
        ' cursor is again at (10, 5) within the form, so it stays on the grabbed spot.
        If bMoving = True And (e.X <> DX Or e.Y <> DY) Then
            Me.Left = CInt(CSng(Me.Left + (e.X - DX)))
            Me.Top = CInt(CSng(Me.Top + (e.Y - DY)))
        End If
    End Sub

    ''' <summary>
    ''' Writes Enabled to Settings.ini as soon as the box is released, without waiting for OK, so
    ''' cancelling the dialog afterwards keeps the new state. Every input follows the check state;
    ''' the day box is then checked again, because enabling all of them would otherwise switch it on
    ''' for a Daily schedule.
    ''' </summary>
    Private Sub ScheduleEnabled_MouseUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles ScheduleEnabled.MouseUp
        On Error Resume Next
        Dim SettingsIni As New IniFile(Application.StartupPath & "\Settings.ini")

        If ScheduleEnabled.CheckState = CheckState.Checked Then
            TheScanBox.Enabled = True
            TheTimeBox.Enabled = True
            TheRepeatBox.Enabled = True
            TheDateBox.Enabled = True
            RemoveThreats.Enabled = True
            SettingsIni.WriteString("Schedule", "Enabled", "True")
        Else
            TheScanBox.Enabled = False
            TheTimeBox.Enabled = False
            TheRepeatBox.Enabled = False
            TheDateBox.Enabled = False
            RemoveThreats.Enabled = False
            SettingsIni.WriteString("Schedule", "Enabled", "False")
        End If

        If ScheduleEnabled.CheckState = CheckState.Checked Then
            ' The day box is disabled only when the first (Daily) item is selected.
            If TheRepeatBox.SelectedIndex = 0 Then
                TheDateBox.Enabled = False
            Else
                TheDateBox.Enabled = True
            End If
        End If
        SettingsIni = Nothing
    End Sub

    ''' <summary>
    ''' Keeps the day box in step with the repeat choice while the schedule is on. When the schedule
    ''' is off, ScheduleEnabled_MouseUp has already disabled every input.
    ''' </summary>
    Private Sub TheRepeatBox_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TheRepeatBox.SelectedIndexChanged
        On Error Resume Next
        If ScheduleEnabled.CheckState = CheckState.Checked Then
            If TheRepeatBox.SelectedIndex = 0 Then
                TheDateBox.Enabled = False
            Else
                TheDateBox.Enabled = True
            End If
        End If
    End Sub

    Private Sub OKSchedule_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OKSchedule.Click
        On Error Resume Next
        Dim SettingsIni As New IniFile(Application.StartupPath & "\Settings.ini")

        TheDateBox.Items.Add(Form1.LanguageConversionForImagePaths("System.String", "Monday", ""))
        TheDateBox.Items.Add(Form1.LanguageConversionForImagePaths("System.String", "Tuesday", ""))
        TheDateBox.Items.Add(Form1.LanguageConversionForImagePaths("System.String", "Wednesday", ""))
        TheDateBox.Items.Add(Form1.LanguageConversionForImagePaths("System.String", "Thursday", ""))
        TheDateBox.Items.Add(Form1.LanguageConversionForImagePaths("System.String", "Friday", ""))
        TheDateBox.Items.Add(Form1.LanguageConversionForImagePaths("System.String", "Saturday", ""))
        TheDateBox.Items.Add(Form1.LanguageConversionForImagePaths("System.String", "Sunday", ""))

        ' What is stored is each box's selected index mapped to a word, not its translated text,
        ' so the values stay English whatever the display language. With nothing selected (index
        ' -1) no branch matches and the value saved earlier is kept.
        If TheDateBox.SelectedIndex = 0 Then
            SettingsIni.WriteString("Schedule", "Date", "Monday")
        End If
        If TheDateBox.SelectedIndex = 1 Then
            SettingsIni.WriteString("Schedule", "Date", "Tuesday")
        End If
        If TheDateBox.SelectedIndex = 2 Then
            SettingsIni.WriteString("Schedule", "Date", "Wednesday")
        End If
        If TheDateBox.SelectedIndex = 3 Then
            SettingsIni.WriteString("Schedule", "Date", "Thursday")
        End If
        If TheDateBox.SelectedIndex = 4 Then
            SettingsIni.WriteString("Schedule", "Date", "Friday")
        End If
        If TheDateBox.SelectedIndex = 5 Then
            SettingsIni.WriteString("Schedule", "Date", "Saturday")
        End If
        If TheDateBox.SelectedIndex = 6 Then
            SettingsIni.WriteString("Schedule", "Date", "Sunday")
        End If

        If TheRepeatBox.SelectedIndex = 0 Then
            SettingsIni.WriteString("Schedule", "Repeat", "Daily")
        End If
        If TheRepeatBox.SelectedIndex = 1 Then
            SettingsIni.WriteString("Schedule", "Repeat", "Weekly")
        End If
        If TheRepeatBox.SelectedIndex = 2 Then
            SettingsIni.WriteString("Schedule", "Repeat", "Monthly")
        End If

        If TheScanBox.SelectedIndex = 0 Then
            SettingsIni.WriteString("Schedule", "Type", "Quick Scan")
        End If
        If TheScanBox.SelectedIndex = 1 Then
            SettingsIni.WriteString("Schedule", "Type", "Complete Scan")
        End If

        ' Time is stored as the displayed text, for example 1 AM or 04:00, with no conversion.
        SettingsIni.WriteString("Schedule", "Time", TheTimeBox.Text)
        ' Converting an enum to String gives its number, so Checked is stored as 1; the load path
        ' converts it back.
        SettingsIni.WriteString("Schedule", "Remove", CType(RemoveThreats.CheckState, String))


        ' This runs only after every schedule key has been written.
        Form1.SaveAllSettings()

        ' Reads back the values just written rather than the boxes, and translates Repeat for
        ' display. The grid cell then shows, for example, the translated Weekly followed by 1 AM.
        Dim trunning As String = CType(Form1.LanguageConversionForImagePaths("System.String", SettingsIni.GetString("Schedule", "Repeat", ""), ""), String)
        Dim ttime As String = CType(SettingsIni.GetString("Schedule", "Time", ""), String)

        'next line says Repeat combined with time not as language codes stored with timevalues
        If Not trunning = "" And Not ttime = "" Then
            Form1.SetupGrid(5, 1) = trunning & " " & ttime
        Else
            ' If either value is empty, the cell falls back to the translated Scheduled value from
            ' the Scanning section.
            Form1.SetupGrid(5, 1) = Form1.LanguageConversionForImagePaths("System.String", SettingsIni.GetString("Scanning", "Scheduled", ""), "")
        End If


        Me.Close()
    End Sub

    ''' <summary>
    ''' Closes without writing the boxes; only a change made through the enabled check box has
    ''' already reached the file.
    ''' </summary>
    Private Sub CancelNow_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CancelNow.Click
        On Error Resume Next
        Me.Close()
    End Sub
End Class
