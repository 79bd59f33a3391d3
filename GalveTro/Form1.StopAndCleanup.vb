' Handles the stop, language-change, restart, cleanup and back-paging actions of a threat scan.
' Every handler runs under On Error Resume Next, so a failing statement is skipped instead of
' ending the handler. These handlers share state with the scan code through form fields such as
' StopScan, ScanIsRunning, PauseScan, ThreatsArray and SuspiciousCount. Cleanup first adds the
' found counts to the home-page totals and saves settings, then runs CleanupNOW and reads the
' result counters to fill the summary. Back-paging rebuilds ThreatGrid from ThreatsArray one
' window of indexes at a time, using ThreatOnNum and the OfNumbers label to track its position.
Imports System.Net
Imports System.Math
Imports System.IO.Compression
Imports System.Threading
Imports C1.Win.C1FlexGrid

Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' This handler only sets flags and swaps visuals. The scan is not halted here: StopScan and
    ''' ScanIsRunning are form fields that other code reads. The Down and Normal images mark the
    ''' status button as the selected one, and the status panel is shown so the user sees the
    ''' stopping message.
    ''' </summary>
    Private Sub StopScanButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles StopScanButton.Click
        On Error Resume Next
        MainStatusButton.BackgroundImage = LanguageConversionForImagePaths("System.Drawing.Bitmap", "MainStatusButton", "Down")
        MainScanButton.BackgroundImage = LanguageConversionForImagePaths("System.Drawing.Bitmap", "MainScanButton", "Normal")
        ScanIsRunning = False
        TheStatus.Text = LanguageConversionForImagePaths("System.String", "Stopping Scan...", "")
        StopScan = True
        HideAllPanels(StatusPanel)
        Exit Sub

    End Sub

#Region "Check Language"


    Private Sub CheckLanguage_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckLanguage.Tick
        On Error Resume Next
        ' InLangTimer stops a tick from running while another tick is still in progress. Both ways
        ' out of the handler that return normally clear it again.
        If InLangTimer = True Then Exit Sub
        InLangTimer = True
        ' The first tick only records the language value in SetupGrid(4, 1) as the baseline. A
        ' restart happens only when a later tick sees a different value.
        If LastLangSetting = "" Then
            LastLangSetting = SetupGrid(4, 1)
        Else
            If LastLangSetting <> SetupGrid(4, 1) Then
                LastLangSetting = SetupGrid(4, 1)
                ' The timer is stopped and settings are saved before the process ends, so they are
                ' on disk when melledor.exe starts.
                CheckLanguage.Enabled = False
                InLangTimer = False

                SaveAllSettings()

                ' The three notifier objects are disposed before the new instance starts and this
                ' one ends.
                NotifierMain.Dispose()
                NotifierEnabled.Dispose()
                NotifierDisabled.Dispose()

                ' Shell starts a new copy of this executable. Me.Close followed by End then ends
                ' this process at once, so only the new instance stays running, and it loads with
                ' the changed language.
                Shell(Application.ExecutablePath)
                Me.Close()
                End
            End If
        End If
        InLangTimer = False

        Exit Sub

    End Sub

#End Region


#Region "Restart"

    ''' <summary>
    ''' This handles clicks on RestartPic, which CleanupButton_Click makes visible only when
    ''' ThreatsNeedReboot is above zero.
    ''' </summary>
    Private Sub RestartNow_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RestartPic.Click
        On Error Resume Next

        Restart()
        Restart()


        Exit Sub

    End Sub

#End Region


#Region "Cleanup"

    Private Sub CleanupButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CleanupButton.Click
        On Error Resume Next

        ' VB's + turns numeric text into a number. A box showing "5" with SuspiciousCount 3
        ' becomes 8, so suspicious items are counted as quarantined.
        QuarFilesTextHome.Text = QuarFilesTextHome.Text + SuspiciousCount

        ' Every non-suspicious threat counts as removed. For example, "10" + 12 threats - 3
        ' suspicious gives 19.
        RemovedFilesTextHome.Text = RemovedFilesTextHome.Text + ThreatsArray.Count - SuspiciousCount


        SaveAllSettings()

        HideAllPanels(CleanupPanel)
        CleanupActivity.Visible = True

        RestoreIsDone = False

        CleanupProgress.Text = LanguageConversionForImagePaths("System.String", "Performing Cleanup", "")
        ' CleanupNOW runs synchronously on the UI thread. The completion text and the
        ' ThreatsDeleted, ThreatsQuar and ThreatsNeedReboot values used below are read only after
        ' it returns.
        CleanupNOW()

        CleanupProgress.Text = LanguageConversionForImagePaths("System.String", "Cleanup Complete", "")

        ThreatsRemovedText.Text = ThreatsDeleted

        ThreatsQuarantinedText.Text = ThreatsQuar

        ' The reboot message, picture and restart button appear only when at least one threat
        ' needs a reboot. Otherwise all three are hidden, so a previous run's state is not left
        ' showing.
        If ThreatsNeedReboot > 0 Then
            RebootMsg.Visible = True
            RebootPicture.Visible = True
            RestartPic.Visible = True
        Else
            RebootMsg.Visible = False
            RestartPic.Visible = False
            RebootPicture.Visible = False
        End If
        FinishButton.Visible = True
        CleanupActivity.Visible = False

        ' Separately from the counter, this reads the NeedReboot value from Settings.ini in
        ' InstallDirIS. Only the value "1" opens RebootPop.
        Dim SettingsFile As New IniFile(InstallDirIS & "Settings.ini")
        If SettingsFile.GetString("NeedReboot", "NeedReboot", "0") = "1" Then
            RebootPop.Show()
        End If


        ' With AutoRemove set, the view goes back to the status panel instead of staying on the
        ' cleanup summary.
        If AutoRemove = True Then
            HideAllPanels(StatusPanel)
        End If


        Exit Sub

    End Sub

#End Region


    ''' <summary>
    ''' Shows the previous page of ThreatGrid. Three cell styles are registered first. Combo gives
    ''' column 1 a drop-down of the localized Remove, Ignore and Quarantine choices. InvisibleText
    ''' makes column 4 show only its severity image. SmallText cuts long text in column 2 with an
    ''' ellipsis at a word boundary.
    ''' </summary>
    Private Sub BackClick_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BackClick.Click
        On Error Resume Next
        Dim mycombo As C1.Win.C1FlexGrid.CellStyle = ThreatGrid.Styles.Add("Combo")
        mycombo.DataType = System.Type.GetType("System.String")
        mycombo.ImageAlign = ImageAlignEnum.LeftCenter
        mycombo.TextAlign = TextAlignEnum.LeftCenter
        mycombo.ForeColor = Color.Black
        mycombo.Font = New Font(Me.Font, FontStyle.Regular)
        mycombo.ComboList = LanguageConversionForImagePaths("System.String", "Remove|Ignore|Quarantine", "")
        mycombo.Font = New Font("Arial", 8, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))

        Dim myrowstyle As C1.Win.C1FlexGrid.CellStyle = ThreatGrid.Styles.Add("InvisibleText")
        myrowstyle.DataType = System.Type.GetType("System.String")
        myrowstyle.ImageAlign = ImageAlignEnum.LeftCenter
        myrowstyle.Display = DisplayEnum.ImageOnly

        Dim myrowstyle2 As C1.Win.C1FlexGrid.CellStyle = ThreatGrid.Styles.Add("SmallText")
        myrowstyle2.DataType = System.Type.GetType("System.String")
        myrowstyle2.TextAlign = TextAlignEnum.LeftCenter
        myrowstyle2.Trimming = StringTrimming.EllipsisWord
        myrowstyle2.Font = New Font("Arial", 8, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))

        ' The first page is already showing, so there is nothing to go back to.
        If OfNumbers.Text = "1 - 200" Then Exit Sub

        Dim FromToText() As String

        ' OfNumbers holds text of the form "from - to", so splitting on spaces puts the upper
        ' bound at index 2. When that bound equals the number of entries in ThreatsArray,
        ' ThreatOnNum is set to 401 and the first page is built.
        FromToText = Split(OfNumbers.Text, " ")
        If FromToText(2) = ThreatsArray.Count Then
            ThreatOnNum = 401
        End If
        ' Redraw is turned off and both paging buttons are hidden while rows are added. DoEvents
        ' inside the loops would otherwise let a second click start during the fill.
        SetupThreatGrid()

        ThreatGrid.Redraw = False
        NextClick.Visible = False
        BackClick.Visible = False
        Dim f As Integer
        If ThreatOnNum = 401 Then
            ' ThreatOnNum 401 maps to indexes 0 to 200 of ThreatsArray, both ends included.
            For f = 0 To 200
                ' Pumping messages on each entry keeps the form responsive while up to 201 rows
                ' are added.
                Application.DoEvents()
                If InStr(ThreatOnNum, "000") Then
                    TheStatus.Text = f & " - " & ThreatsArray.Count - 1
                    Thread.Sleep(3)
                End If

                ' While PauseScan is set, the loop waits here. It pumps messages every 5 ms and
                ' shows the paused text, then goes on with the same entry.
                While PauseScan = True
                    Application.DoEvents()
                    Thread.Sleep(5)
                    TheStatus.Text = LanguageConversionForImagePaths("System.String", "Scanning Paused", "")
                End While

                ' Each entry is a record split on "!*!". Field 0 is the localized threat type,
                ' fields 1 to 3 are shown in the grid, and field 4 is the severity level as text.
                Dim LineSplit() As String = Split(ThreatsArray.GetByIndex(f), "!*!")
                ' Level 1 entries get a row only when they are Suspicious (and SetupGrid(2, 1) is
                ' True) or a Tracking Cookie. Any other level 1 entry is left out of the grid.
                If LineSplit(4) = "1" Then
                    If LineSplit(0) = LanguageConversionForImagePaths("System.String", "Suspicious", "") Then

                        If SetupGrid(2, 1) = True Then
                            ThreatGrid.AddItem(LineSplit(0) & vbTab & LineSplit(1) & vbTab & LineSplit(2) & vbTab & LineSplit(3) & vbTab & LineSplit(4))
                            ThreatGrid.Rows(ThreatGrid.Rows.Count - 1).Height = 25
                            ThreatGrid.SetCellStyle(ThreatGrid.Rows.Count - 1, 1, "Combo")
                            ThreatGrid.SetCellStyle(ThreatGrid.Rows.Count - 1, 2, "SmallText")
                            ThreatGrid.SetCellStyle(ThreatGrid.Rows.Count - 1, 4, "InvisibleText")
                            ThreatGrid.SetCellImage(ThreatGrid.Rows.Count - 1, 4, My.Resources.low_1_)
                            ThreatGrid.SetCellImage(ThreatGrid.Rows.Count - 1, 0, My.Resources.suspicious)
                        End If

                    ElseIf LineSplit(0) = LanguageConversionForImagePaths("System.String", "Tracking Cookie", "") Then
                        ThreatGrid.AddItem(LineSplit(0) & vbTab & LineSplit(1) & vbTab & LineSplit(2) & vbTab & LineSplit(3) & vbTab & LineSplit(4))
                        ThreatGrid.Rows(ThreatGrid.Rows.Count - 1).Height = 25
                        ThreatGrid.SetCellStyle(ThreatGrid.Rows.Count - 1, 1, "Combo")
                        ThreatGrid.SetCellStyle(ThreatGrid.Rows.Count - 1, 2, "SmallText")
                        ThreatGrid.SetCellStyle(ThreatGrid.Rows.Count - 1, 4, "InvisibleText")
                        ThreatGrid.SetCellImage(ThreatGrid.Rows.Count - 1, 4, My.Resources.low_1_)
                        ThreatGrid.SetCellImage(ThreatGrid.Rows.Count - 1, 0, My.Resources.suspicious)
                    End If
                Else


                    ' Every level other than 1 gets a row with the bug icon. The level picks the
                    ' column 4 image: 7 and 8 share the severe image, and any value outside 2 to 8
                    ' gets no image.
                    ThreatGrid.AddItem(LineSplit(0) & vbTab & LineSplit(1) & vbTab & LineSplit(2) & vbTab & LineSplit(3) & vbTab & LineSplit(4))
                    ThreatGrid.Rows(ThreatGrid.Rows.Count - 1).Height = 25
                    ThreatGrid.SetCellStyle(ThreatGrid.Rows.Count - 1, 1, "Combo")
                    ThreatGrid.SetCellStyle(ThreatGrid.Rows.Count - 1, 2, "SmallText")
                    ThreatGrid.SetCellStyle(ThreatGrid.Rows.Count - 1, 4, "InvisibleText")
                    ThreatGrid.SetCellImage(ThreatGrid.Rows.Count - 1, 0, My.Resources.smallFoundBug)
                    If LineSplit(4) = "2" Then
                        ThreatGrid.SetCellImage(ThreatGrid.Rows.Count - 1, 4, My.Resources.low_2_)
                    End If
                    If LineSplit(4) = "3" Then
                        ThreatGrid.SetCellImage(ThreatGrid.Rows.Count - 1, 4, My.Resources.med_3_)
                    End If
                    If LineSplit(4) = "4" Then
                        ThreatGrid.SetCellImage(ThreatGrid.Rows.Count - 1, 4, My.Resources.med_4_)
                    End If
                    If LineSplit(4) = "5" Then
                        ThreatGrid.SetCellImage(ThreatGrid.Rows.Count - 1, 4, My.Resources.high_5_)
                    End If
                    If LineSplit(4) = "6" Then
                        ThreatGrid.SetCellImage(ThreatGrid.Rows.Count - 1, 4, My.Resources.high_6_)
                    End If
                    If LineSplit(4) = "7" Then
                        ThreatGrid.SetCellImage(ThreatGrid.Rows.Count - 1, 4, My.Resources.severe_7_)
                    End If
                    If LineSplit(4) = "8" Then
                        ThreatGrid.SetCellImage(ThreatGrid.Rows.Count - 1, 4, My.Resources.severe_7_)
                    End If

                End If


            Next


        Else
            ' Other pages span ThreatOnNum - 400 to ThreatOnNum - 200, both ends included. With
            ' ThreatOnNum 801, the loop covers indexes 401 to 601.
            Dim Start As Integer = ThreatOnNum - 400
            Dim Ender As Integer = ThreatOnNum - 200

            For f = Start To Ender
                Application.DoEvents()
                ' InStr looks for "000" in the decimal text of ThreatOnNum. Only when it is found
                ' is the progress position written to TheStatus.
                If InStr(ThreatOnNum, "000") Then
                    TheStatus.Text = f & " - " & ThreatsArray.Count - 1
                    Thread.Sleep(3)
                End If

                While PauseScan = True
                    Application.DoEvents()
                    Thread.Sleep(5)
                    TheStatus.Text = LanguageConversionForImagePaths("System.String", "Scanning Paused", "")
                End While

                Dim LineSplit() As String = Split(ThreatsArray.GetByIndex(f), "!*!")
                ' This branch handles records the same way as the first-page loop: level 1 is
                ' filtered by type, and other levels get the bug icon and a severity image.
                If LineSplit(4) = "1" Then
                    If LineSplit(0) = LanguageConversionForImagePaths("System.String", "Suspicious", "") Then

                        If SetupGrid(2, 1) = True Then
                            ThreatGrid.AddItem(LineSplit(0) & vbTab & LineSplit(1) & vbTab & LineSplit(2) & vbTab & LineSplit(3) & vbTab & LineSplit(4))
                            ThreatGrid.Rows(ThreatGrid.Rows.Count - 1).Height = 25
                            ThreatGrid.SetCellStyle(ThreatGrid.Rows.Count - 1, 1, "Combo")
                            ThreatGrid.SetCellStyle(ThreatGrid.Rows.Count - 1, 2, "SmallText")
                            ThreatGrid.SetCellStyle(ThreatGrid.Rows.Count - 1, 4, "InvisibleText")
                            ThreatGrid.SetCellImage(ThreatGrid.Rows.Count - 1, 4, My.Resources.low_1_)
                            ThreatGrid.SetCellImage(ThreatGrid.Rows.Count - 1, 0, My.Resources.suspicious)
                        End If

                    ElseIf LineSplit(0) = LanguageConversionForImagePaths("System.String", "Tracking Cookie", "") Then
                        ThreatGrid.AddItem(LineSplit(0) & vbTab & LineSplit(1) & vbTab & LineSplit(2) & vbTab & LineSplit(3) & vbTab & LineSplit(4))
                        ThreatGrid.Rows(ThreatGrid.Rows.Count - 1).Height = 25
                        ThreatGrid.SetCellStyle(ThreatGrid.Rows.Count - 1, 1, "Combo")
                        ThreatGrid.SetCellStyle(ThreatGrid.Rows.Count - 1, 2, "SmallText")
                        ThreatGrid.SetCellStyle(ThreatGrid.Rows.Count - 1, 4, "InvisibleText")
                        ThreatGrid.SetCellImage(ThreatGrid.Rows.Count - 1, 4, My.Resources.low_1_)
                        ThreatGrid.SetCellImage(ThreatGrid.Rows.Count - 1, 0, My.Resources.suspicious)
                    End If


                Else
                    ThreatGrid.AddItem(LineSplit(0) & vbTab & LineSplit(1) & vbTab & LineSplit(2) & vbTab & LineSplit(3) & vbTab & LineSplit(4))
                    ThreatGrid.Rows(ThreatGrid.Rows.Count - 1).Height = 25
                    ThreatGrid.SetCellStyle(ThreatGrid.Rows.Count - 1, 1, "Combo")
                    ThreatGrid.SetCellStyle(ThreatGrid.Rows.Count - 1, 2, "SmallText")
                    ThreatGrid.SetCellStyle(ThreatGrid.Rows.Count - 1, 4, "InvisibleText")
                    ThreatGrid.SetCellImage(ThreatGrid.Rows.Count - 1, 0, My.Resources.smallFoundBug)
                    If LineSplit(4) = "2" Then
                        ThreatGrid.SetCellImage(ThreatGrid.Rows.Count - 1, 4, My.Resources.low_2_)
                    End If
                    If LineSplit(4) = "3" Then
                        ThreatGrid.SetCellImage(ThreatGrid.Rows.Count - 1, 4, My.Resources.med_3_)
                    End If
                    If LineSplit(4) = "4" Then
                        ThreatGrid.SetCellImage(ThreatGrid.Rows.Count - 1, 4, My.Resources.med_4_)
                    End If
                    If LineSplit(4) = "5" Then
                        ThreatGrid.SetCellImage(ThreatGrid.Rows.Count - 1, 4, My.Resources.high_5_)
                    End If
                    If LineSplit(4) = "6" Then
                        ThreatGrid.SetCellImage(ThreatGrid.Rows.Count - 1, 4, My.Resources.high_6_)
                    End If
                    If LineSplit(4) = "7" Then
                        ThreatGrid.SetCellImage(ThreatGrid.Rows.Count - 1, 4, My.Resources.severe_7_)
                    End If
                    If LineSplit(4) = "8" Then
                        ThreatGrid.SetCellImage(ThreatGrid.Rows.Count - 1, 4, My.Resources.severe_7_)
                    End If



                End If

            Next

        End If

        ' Redraw is switched back on and the grid is refreshed once, after all rows exist.
        ThreatGrid.Redraw = True
        ThreatGrid.Refresh()
        NextClick.Visible = True
        BackClick.Visible = True

        ' The label shows the range just loaded. For example, ThreatOnNum 801 gives "401 - 601",
        ' and the 401 case gives "1 - 200".
        If ThreatOnNum = 401 Then
            OfNumbers.Text = "1 - 200"
        Else
            OfNumbers.Text = ThreatOnNum - 400 & " - " & ThreatOnNum - 200
        End If

        ' Stepping down by 200 sets up the next Back. 801 becomes 601, whose window is 201 to 401,
        ' and 601 becomes 401, which is the first page.
        ThreatOnNum = ThreatOnNum - 200

        If ThreatOnNum = 200 Then
            ThreatOnNum = 1
        End If

        ' Only column 1, the action combo, stays editable. Column 3 is then moved to position 4,
        ' and that column is sized to fit its contents.
        ThreatGrid.Cols(0).AllowEditing = False
        ThreatGrid.Cols(1).AllowEditing = True
        ThreatGrid.Cols(2).AllowEditing = False
        ThreatGrid.Cols(3).AllowEditing = False
        ThreatGrid.Cols(4).AllowEditing = False
        ThreatGrid.Cols(3).Move(4)
        ThreatGrid.AutoSizeCol(4)
        Exit Sub
    End Sub




End Class
