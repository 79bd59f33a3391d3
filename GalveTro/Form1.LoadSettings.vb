' Fills the form's settings grid, home-page counters, switches and labels from Settings.ini in the
' install directory, and builds the whitelist and quarantine grids from binary grid files saved in
' that same directory. LoadAllSettings reads keys through IniFile and stores most values as
' strings in column 1 of SetupGrid; the row visibility and the notification timer at its end
' depend on what it wrote. LoadWhitelistGrid and BuildQuarantinedEvents each reset their grid to a
' header row, load the saved file if present, then restyle every data row and fill the headers
' with text from LanguageConversionForImagePaths. Each method runs under On Error Resume Next, so
' a failing statement is skipped rather than ending the load.
Option Strict Off
Option Explicit On
Imports System
Imports System.IO
Imports System.Threading
Imports System.Net.Sockets
Imports System.Runtime.Remoting.Messaging
Imports System.Runtime.Remoting
Imports System.Runtime.Remoting.Channels
Imports System.Runtime.Remoting.Channels.Tcp
Imports System.Security.Permissions


Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    Public Sub LoadAllSettings()
        ' Any runtime error below jumps to the next statement, so a failed read leaves the
        ' affected cell or label holding whatever it had before.
        On Error Resume Next

        Dim MyIni As New IniFile(InstallDirIS & "Settings.ini")

        SetupGrid.Item(4, 1) = MyIni.GetString("Scanning", "Exclusions", "English")

        ' Only the grid cell is normalised here; Lang below is read again from the file and still
        ' holds "Not Configured" in that case.
        If SetupGrid.Item(4, 1) = "Not Configured" Then SetupGrid.Item(4, 1) = "English"

        Dim Lang As String = MyIni.GetString("Scanning", "Exclusions", "English")

        ' Both Spanish entries map to the same es-ES setting, and "English" passes an empty string
        ' to ChangeLanguage. Any other value, including "Not Configured", leaves Language as it
        ' was and does not call ChangeLanguage.
        If Lang = "English" Then
            Language = "English"
            ChangeLanguage("")
        End If

        If Lang = "Spanish (LA)" Then
            Language = "es-ES"
            ChangeLanguage("es-ES")
        End If

        If Lang = "Spanish (Spain)" Then
            Language = "es-ES"
            ChangeLanguage("es-ES")
        End If

        SetupGrid.Item(1, 1) = LanguageConversionForImagePaths("System.String", MyIni.GetString("Scanning", "FileTypesToScan", "Executables"), "")

        SetupGrid.Item(2, 1) = MyIni.GetString("Scanning", "Heuristics", True)

        SetupGrid.Item(3, 1) = MyIni.GetString("Scanning", "Compressed", True)

        Dim Day As String = LanguageConversionForImagePaths("System.String", MyIni.GetString("Schedule", "Repeat", ""), "")

        Dim Time As String = MyIni.GetString("Schedule", "Time", "")

        ' The schedule is shown as day plus time only when both keys are non-empty. For example,
        ' Repeat "Daily" and Time "12:00" give "Daily 12:00"; otherwise the Scanning/Scheduled
        ' value is shown.
        If Day <> "" And Time <> "" Then

            SetupGrid.Item(5, 1) = Day & " " & Time

        Else

            SetupGrid.Item(5, 1) = LanguageConversionForImagePaths("System.String", MyIni.GetString("Scanning", "Scheduled", ""), "")

        End If

        Dim Enabled As String = MyIni.GetString("Schedule", "Enabled", "")

        ' Runs after the schedule text is chosen, so an Enabled value of exactly "False" overrides
        ' whatever row 5 was given above.
        If Enabled = "False" Then SetupGrid.Item(5, 1) = LanguageConversionForImagePaths("System.String", "Disabled", "")

        SetupGrid.Item(7, 1) = MyIni.GetString("General", "Tamper", 0)

        SetupGrid.Item(8, 1) = LanguageConversionForImagePaths("System.String", MyIni.GetString("Protection", "Password", "Not Configured"), "")

        SetupGrid.Item(9, 1) = MyIni.GetString("General", "Splash", True)

        SetupGrid.Item(11, 1) = MyIni.GetString("Protection", "Realtime", True)

        ' Row 12 comes from IsPasswordEnabled rather than from the ini file, unlike row 8, which
        ' shows the stored Protection/Password value.
        If IsPassEnabled.IsPasswordEnabled() = False Then
            SetupGrid.Item(12, 1) = LanguageConversionForImagePaths("System.String", "Not Configured", "")
        Else
            SetupGrid.Item(12, 1) = LanguageConversionForImagePaths("System.String", "Enabled", "")
        End If


        SetupGrid.Item(14, 1) = MyIni.GetString("Updates", "Automatic", True)

        SetupGrid.Item(16, 1) = MyIni.GetString("Notifications", "Display", True)

        ' Only the unit word is swapped for the text returned by LanguageConversionForImagePaths.
        ' For example, "100 Percent" keeps "100 " and gets that returned text in place of
        ' "Percent".
        SetupGrid.Item(17, 1) = Replace(MyIni.GetString("Notifications", "Transparent", "100 Percent"), "Percent", LanguageConversionForImagePaths("System.String", "Percent", ""))

        SetupGrid.Item(18, 1) = Replace(MyIni.GetString("Notifications", "Duration", "45 Seconds"), "Seconds", LanguageConversionForImagePaths("System.String", "Seconds", ""))

        ' The timer is chosen from the raw stored string, not from the converted text shown in row
        ' 18.
        Dim timer As String = MyIni.GetString("Notifications", "Duration", "45 Seconds")

        ' Interval is in milliseconds, so "30 Seconds" gives 30000. A value outside the five
        ' listed strings falls back to 45000, the same as the default.
        Select Case timer
            Case "60 Seconds"
                HideNF.Interval = 60000
            Case "45 Seconds"
                HideNF.Interval = 45000
            Case "30 Seconds"
                HideNF.Interval = 30000
            Case "15 Seconds"
                HideNF.Interval = 15000
            Case "10 Seconds"
                HideNF.Interval = 10000
            Case Else
                HideNF.Interval = 45000
        End Select


        ' FormatNumber rounds to whole numbers, so "12.7" shows "13". A non-numeric value makes
        ' FormatNumber raise, the assignment is skipped, and the label keeps its previous text;
        ' the check below only catches an empty label.
        QuarFilesTextHome.Text = FormatNumber(MyIni.GetString("Home", "Quar", "0"), 0, TriState.False)

        If QuarFilesTextHome.Text = "" Then QuarFilesTextHome.Text = "0"

        RemovedFilesTextHome.Text = FormatNumber(MyIni.GetString("Home", "Deleted", "0"), 0, TriState.False)

        If RemovedFilesTextHome.Text = "" Then RemovedFilesTextHome.Text = "0"

        ThreatsDetectedHome.Text = FormatNumber(MyIni.GetString("Home", "Detected", "0"), 0, TriState.False)

        If ThreatsDetectedHome.Text = "" Then ThreatsDetectedHome.Text = "0"

        CloudSwitchLabel.Text = MyIni.GetString("Protection", "Cloud", "On")

        ' Only the exact text "On" shows the on image; any other stored value shows the off
        ' switch.
        If CloudSwitchLabel.Text = "On" Then CloudSwitch.BackgroundImage = My.Resources.OnSwitch Else CloudSwitch.BackgroundImage = My.Resources.OffSwitch

        LastUpdate.Text = MyIni.GetString("LastUp", "Date", LanguageConversionForImagePaths("System.String", "Never", ""))

        LastScanText.Text = MyIni.GetString("LastScan", "Date", LanguageConversionForImagePaths("System.String", "Never", ""))

        MyIni = Nothing

        ' Rows 17 and 18 hold the transparency and duration set above, so they are shown only when
        ' the Display value is the string "True".
        If SetupGrid.Item(16, 1) = "True" Then

            SetupGrid.Rows(17).Visible = True
            SetupGrid.Rows(18).Visible = True

        Else

            SetupGrid.Rows(17).Visible = False
            SetupGrid.Rows(18).Visible = False


        End If

    End Sub

    Public Sub LoadWhitelistGrid()
        On Error Resume Next

        With WhitelistGrid
            ' Resets the grid to a lone header row with five columns before loading, so a missing
            ' wl.dat leaves an empty list.
            .Clear()
            .Rows.Count = 1
            .Cols.Count = 5
        End With

        If Dir(InstallDirIS & "wl.dat", FileAttribute.Normal) <> "" Then
            ' Redraw is turned off while the binary file loads, so the grid is not repainted for
            ' each row it reads.
            WhitelistGrid.Redraw = False
            WhitelistGrid.LoadGrid(InstallDirIS & "wl.dat", C1.Win.C1FlexGrid.FileFormatEnum.Binary, C1.Win.C1FlexGrid.FileFlags.None)
            WhitelistGrid.Redraw = True
            WhitelistGrid.Refresh()
        End If

        ' The pipe-separated ComboList gives the Status cells a drop-down of the two returned
        ' texts. The second Font assignment below replaces the first, so the style ends up in
        ' Arial 8.
        Dim ComboStyle As C1.Win.C1FlexGrid.CellStyle = WhitelistGrid.Styles.Add("Combo")

        ComboStyle.DataType = GetType(System.String)
        ComboStyle.ImageAlign = C1.Win.C1FlexGrid.ImageAlignEnum.LeftCenter
        ComboStyle.TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.LeftCenter
        ComboStyle.ForeColor = Color.Black
        ComboStyle.BackColor = Color.Gray
        ComboStyle.Font = New Font(Me.Font, FontStyle.Regular)
        ComboStyle.ComboList = LanguageConversionForImagePaths("System.String", "Allow", "") & "|" & LanguageConversionForImagePaths("System.String", "Deny", "")
        ComboStyle.Font = New Font("Arial", 8, FontStyle.Regular, GraphicsUnit.Point, 0)

        Dim RegTextStyle As C1.Win.C1FlexGrid.CellStyle = WhitelistGrid.Styles.Add("RegFont")

        RegTextStyle.DataType = GetType(System.String)
        RegTextStyle.ImageAlign = C1.Win.C1FlexGrid.ImageAlignEnum.LeftCenter
        RegTextStyle.TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.LeftCenter
        RegTextStyle.ForeColor = Color.Black
        RegTextStyle.Trimming = StringTrimming.EllipsisCharacter
        RegTextStyle.Font = New Font("Arial", 8, FontStyle.Regular, GraphicsUnit.Point, 0)

        Dim PathStyle As C1.Win.C1FlexGrid.CellStyle = WhitelistGrid.Styles.Add("PathStyle")

        PathStyle.DataType = GetType(System.String)
        PathStyle.ImageAlign = C1.Win.C1FlexGrid.ImageAlignEnum.LeftCenter
        PathStyle.TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.LeftCenter
        PathStyle.ForeColor = Color.Black
        ' EllipsisPath shortens long directory paths in the middle, while the other text columns
        ' are cut at the end.
        PathStyle.Trimming = StringTrimming.EllipsisPath
        PathStyle.Font = New Font("Arial", 8, FontStyle.Regular, GraphicsUnit.Point, 0)

        Dim HeaderStyle As C1.Win.C1FlexGrid.CellStyle = WhitelistGrid.Styles.Add("Header")

        HeaderStyle.DataType = GetType(System.String)
        HeaderStyle.ImageAlign = C1.Win.C1FlexGrid.ImageAlignEnum.CenterCenter
        HeaderStyle.TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.LeftCenter
        HeaderStyle.Font = New Font(Me.Font, FontStyle.Bold)

        WhitelistGrid.Styles.NewRow.Trimming = StringTrimming.EllipsisCharacter
        WhitelistGrid.Styles.Normal.Trimming = StringTrimming.EllipsisCharacter

        With WhitelistGrid
            ' The column count is set to five again because the loaded file may have brought a
            ' different layout.
            .Cols.Count = 5
            .SetCellStyle(0, 0, "Header")
            .SetCellStyle(0, 1, "Header")
            .SetCellStyle(0, 2, "Header")
            .SetCellStyle(0, 3, "Header") 'Date 
            .SetCellStyle(0, 4, "Header") 'Status

            With .Cols(0)
                .Width = 120
            End With
            .Item(0, 0) = LanguageConversionForImagePaths("System.String", "File", "")

            With .Cols(1)
                .Width = 120
            End With
            .Item(0, 1) = LanguageConversionForImagePaths("System.String", "Directory", "")

            With .Cols(2)
                .Width = 100
            End With
            .Item(0, 2) = LanguageConversionForImagePaths("System.String", "Fingerprint", "")

            With .Cols(3)
                .Width = 130
            End With
            .Item(0, 3) = LanguageConversionForImagePaths("System.String", "Date & Time", "")

            ' ExtendLastCol stretches the Status column to fill the remaining width; the width set
            ' below is its minimum.
            .ExtendLastCol = True

            ' Above 13 rows, a header plus 12 entries, the Status column gets a narrower base
            ' width.
            If .Rows.Count > 13 Then
                .Cols(4).Width = 65
            Else
                .Cols(4).Width = 82
            End If

            .Item(0, 4) = LanguageConversionForImagePaths("System.String", "Status", "")
            .Styles.Highlight.BackColor = Color.Silver
            .SelectionMode = C1.Win.C1FlexGrid.SelectionModeEnum.Row
            .FocusRect = C1.Win.C1FlexGrid.FocusRectEnum.None

        End With

        WhitelistGrid.Rows(0).Height = 22

        ' Styles are applied per data row, starting after the header. DoEvents lets the form
        ' process messages during the loop, so events can run before the grid is finished.
        For CurRow As Int32 = 1 To WhitelistGrid.Rows.Count - 1
            With WhitelistGrid
                .SetCellStyle(CurRow, 4, "Combo")
                .SetCellStyle(CurRow, 0, "RegFont")
                .SetCellStyle(CurRow, 1, "PathStyle")
                .SetCellStyle(CurRow, 2, "RegFont")
                .SetCellStyle(CurRow, 3, "RegFont")

            End With
            Application.DoEvents()
        Next CurRow

        With WhitelistGrid
            ' Only the Status column can be edited, through the combo style given to its cells.
            .Cols(0).AllowEditing = False
            .Cols(1).AllowEditing = False
            .Cols(2).AllowEditing = False
            .Cols(3).AllowEditing = False
            .Cols(4).AllowEditing = True


        End With

        ' The drag-and-drop background image is shown only when the grid holds no data rows. It is
        ' the Bitmap returned by LanguageConversionForImagePaths, cast to Image.
        If WhitelistGrid.Rows.Count > 1 Then
            Me.WhitelistGrid.BackgroundImage = Nothing
        Else
            Me.WhitelistGrid.BackgroundImage = CType(LanguageConversionForImagePaths("System.Drawing.Bitmap", "DragDrop1", ""), System.Drawing.Image)
        End If

        ' Overrides the Row mode set in the With block above, so the grid ends up allowing a range
        ' of rows to be selected.
        WhitelistGrid.SelectionMode = C1.Win.C1FlexGrid.SelectionModeEnum.RowRange

    End Sub

    Public Sub BuildQuarantinedEvents()
        On Error Resume Next

        ' The grid is frozen and hidden while it is rebuilt, and the end of the method reverses
        ' both steps.
        QuarantinedGrid.Redraw = False
        Me.QuarantinedGrid.Visible = False

        Dim RegTextStyle As C1.Win.C1FlexGrid.CellStyle = QuarantinedGrid.Styles.Add("RegFont")

        RegTextStyle.DataType = GetType(System.String)
        RegTextStyle.ImageAlign = C1.Win.C1FlexGrid.ImageAlignEnum.LeftCenter
        RegTextStyle.TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.LeftCenter
        RegTextStyle.ForeColor = Color.Black
        RegTextStyle.Trimming = StringTrimming.EllipsisPath
        RegTextStyle.Font = New Font("Arial", 8, FontStyle.Regular, GraphicsUnit.Point, 0)

        Dim ImageOnly As C1.Win.C1FlexGrid.CellStyle = QuarantinedGrid.Styles.Add("ImageOnly")

        ImageOnly.ImageAlign = C1.Win.C1FlexGrid.ImageAlignEnum.LeftCenter
        ' ImageOnly makes the rating column draw only the picture set per row below, not the
        ' stored number.
        ImageOnly.Display = C1.Win.C1FlexGrid.DisplayEnum.ImageOnly


        With QuarantinedGrid
            .Clear()
            .Rows.Count = 1
            .Cols.Count = 4
        End With

        QuarantinedGrid.Styles.NewRow.Trimming = StringTrimming.EllipsisCharacter
        QuarantinedGrid.Styles.Normal.Trimming = StringTrimming.EllipsisCharacter

        If Dir(InstallDirIS & "Quar.dat", FileAttribute.Normal) <> "" Then
            QuarantinedGrid.LoadGrid(InstallDirIS & "Quar.dat", C1.Win.C1FlexGrid.FileFormatEnum.Binary, C1.Win.C1FlexGrid.FileFlags.None)
        End If

        ' When the file is missing or yields only a header, the grid is reset so that it has
        ' exactly four columns again.
        If QuarantinedGrid.Rows.Count = 1 Then

            'If it cant load, set new values.

            With QuarantinedGrid
                .Clear()
                .Rows.Count = 1
                .Cols.Count = 4
            End With

        End If

        Dim HeaderStyle As C1.Win.C1FlexGrid.CellStyle = QuarantinedGrid.Styles.Add("Header")

        HeaderStyle.DataType = GetType(System.String)
        HeaderStyle.ImageAlign = C1.Win.C1FlexGrid.ImageAlignEnum.CenterCenter
        HeaderStyle.TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.LeftCenter
        HeaderStyle.Font = New Font(Me.Font, FontStyle.Bold)

        With QuarantinedGrid
            .SetCellStyle(0, 0, "Header")
            .SetCellStyle(0, 1, "Header")
            .SetCellStyle(0, 2, "Header")

            ' Columns 0 and 3 get zero width, so they keep their data without being seen; only the
            ' file and rating columns are visible.
            With .Cols(0)
                .Width = 0
            End With

            .Item(0, 0) = LanguageConversionForImagePaths("System.String", "File", "")

            With .Cols(1)
                .Width = 460
            End With

            .Item(0, 1) = LanguageConversionForImagePaths("System.String", "File", "")

            With .Cols(2)
                .Width = 45
            End With

            .Item(0, 2) = LanguageConversionForImagePaths("System.String", "Rating", "")

            With .Cols(3)
                .Width = 0
            End With

            .Styles.Highlight.BackColor = Color.Silver

            .SelectionMode = C1.Win.C1FlexGrid.SelectionModeEnum.Row

            .FocusRect = C1.Win.C1FlexGrid.FocusRectEnum.None

        End With

        QuarantinedGrid.Rows(0).Height = 22

        Dim ImageText As String

        For CurRow As Int32 = 1 To QuarantinedGrid.Rows.Count - 1

            With QuarantinedGrid
                .SetCellStyle(CurRow, 0, "RegFont")
                .SetCellStyle(CurRow, 1, "RegFont")
                .SetCellStyle(CurRow, 2, "ImageOnly")

                ' Column 2 holds the rating as text; it is read before any image is set.
                ImageText = .Item(CurRow, 2).ToString

                ' Rows whose file column is empty are hidden but stay in the grid.
                If .Item(CurRow, 1).ToString = "" Or .Item(CurRow, 1).ToString = Nothing Then .Rows(CurRow).Visible = False

                ' Ratings 1 to 8 pick an image; 8 reuses the severe_7_ picture, and any other
                ' value leaves the cell with no image.
                If ImageText = "1" Then .SetCellImage(CurRow, 2, My.Resources.low_1_)

                If ImageText = "2" Then .SetCellImage(CurRow, 2, My.Resources.low_2_)

                If ImageText = "3" Then .SetCellImage(CurRow, 2, My.Resources.med_3_)

                If ImageText = "4" Then .SetCellImage(CurRow, 2, My.Resources.med_4_)

                If ImageText = "5" Then .SetCellImage(CurRow, 2, My.Resources.high_5_)

                If ImageText = "6" Then .SetCellImage(CurRow, 2, My.Resources.high_6_)

                If ImageText = "7" Then .SetCellImage(CurRow, 2, My.Resources.severe_7_)

                If ImageText = "8" Then .SetCellImage(CurRow, 2, My.Resources.severe_7_)

            End With

            Application.DoEvents()

        Next CurRow

        QuarantinedGrid.Redraw = True

        QuarantinedGrid.Refresh()

        Me.QuarantinedGrid.Visible = True

    End Sub

End Class
