' Handles clicks on a settings grid laid out as collapsible sections, and quarantines or deletes
' the files listed in the threat list. Rows whose first cell uses the "Fixed" style act as section
' headers: clicking one collapses every section and then expands the one clicked, while clicking
' an ordinary row applies that setting. CleanupNOW walks ThreatsArray and, for each entry, acts on
' the file its fields point to. It first ends any process running from that file. It then moves or
' deletes the file, or schedules that for the next reboot if it cannot be done now. IsRunningStill
' and IsProcessAlive provide the process checks it relies on, and the shared counters and grids
' record the outcome.
Imports System.IO
Imports System.Security.Cryptography
Imports System.Management
Imports Microsoft.Win32
Imports System.Runtime.InteropServices
Imports System.Runtime.Remoting
Imports System.Runtime.Remoting.Channels
Imports System.Runtime.Remoting.Channels.Ipc
Imports System.ServiceProcess
Imports System.Web
Imports C1.Win.C1FlexGrid

Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Header rows are 0, 6, 10, 13 and 15; other rows hold individual settings whose values sit in
    ''' column 1. Painting stays suspended until the end, and the early exit below turns it back on
    ''' itself.
    ''' </summary>
    Private Sub SetupGrid_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SetupGrid.Click
        ' Any error is skipped, such as indexing RowSel + 1 past the last row when the last row is
        ' selected.
        On Error Resume Next
        SetupGrid.Redraw = False

        Dim myCellStyle As CellStyle
        myCellStyle = SetupGrid.GetCellStyle((SetupGrid.RowSel), 0)

        ' The style name of the first cell in the clicked row decides whether this is a header
        ' click or a setting click.
        If myCellStyle.Name = "Fixed" Then
            ' A height of -1 (the grid default) or 19 on the row below the header means that
            ' section is already open, so a second click on its header changes nothing.
            If SetupGrid.Rows(SetupGrid.RowSel + 1).Height = -1 Or SetupGrid.Rows(SetupGrid.RowSel + 1).Height = 19 Then
                SetupGrid.Redraw = True
                SetupGrid.Refresh()

                Exit Sub
            End If
            'do this first
            If SetupGrid.RowSel = 0 Then
                ' Only the clicked header gets its "Down" images and every other header is set
                ' back to "Normal", so exactly one section looks pressed.
                SetupGrid.SetCellImage(0, 0, LanguageConversionForImagePaths("System.Drawing.Bitmap", "scanning", "Down"))
                SetupGrid.SetCellImage(0, 1, LanguageConversionForImagePaths("System.Drawing.Bitmap", "blanksettingscol", "Down"))
                SetupGrid.SetCellImage(0, 2, LanguageConversionForImagePaths("System.Drawing.Bitmap", "blanksettingscol", "Down"))
            Else
                SetupGrid.SetCellImage(0, 0, LanguageConversionForImagePaths("System.Drawing.Bitmap", "scanning", "Normal"))
                SetupGrid.SetCellImage(0, 1, LanguageConversionForImagePaths("System.Drawing.Bitmap", "blanksettingscol", "Normal"))
                SetupGrid.SetCellImage(0, 2, LanguageConversionForImagePaths("System.Drawing.Bitmap", "blanksettingscol", "Normal"))
            End If
            'do this first
            If SetupGrid.RowSel = 6 Then
                ' Header row 6 gets images in columns 1 and 2 only; its first cell is not set
                ' here.
                SetupGrid.SetCellImage(6, 1, LanguageConversionForImagePaths("System.Drawing.Bitmap", "blanksettingscol", "Down"))
                SetupGrid.SetCellImage(6, 2, LanguageConversionForImagePaths("System.Drawing.Bitmap", "blanksettingscol", "Down"))
            Else
                SetupGrid.SetCellImage(6, 1, LanguageConversionForImagePaths("System.Drawing.Bitmap", "blanksettingscol", "Normal"))
                SetupGrid.SetCellImage(6, 2, LanguageConversionForImagePaths("System.Drawing.Bitmap", "blanksettingscol", "Normal"))
            End If

            'do this first
            If SetupGrid.RowSel = 10 Then
                SetupGrid.SetCellImage(10, 0, LanguageConversionForImagePaths("System.Drawing.Bitmap", "protection", "Down"))
                SetupGrid.SetCellImage(10, 1, LanguageConversionForImagePaths("System.Drawing.Bitmap", "blanksettingscol", "Down"))
                SetupGrid.SetCellImage(10, 2, LanguageConversionForImagePaths("System.Drawing.Bitmap", "blanksettingscol", "Down"))
            Else
                SetupGrid.SetCellImage(10, 0, LanguageConversionForImagePaths("System.Drawing.Bitmap", "protection", "Normal"))
                SetupGrid.SetCellImage(10, 1, LanguageConversionForImagePaths("System.Drawing.Bitmap", "blanksettingscol", "Normal"))
                SetupGrid.SetCellImage(10, 2, LanguageConversionForImagePaths("System.Drawing.Bitmap", "blanksettingscol", "Normal"))
            End If

            If SetupGrid.RowSel = 13 Then
                SetupGrid.SetCellImage(13, 0, LanguageConversionForImagePaths("System.Drawing.Bitmap", "update", "Down"))
                SetupGrid.SetCellImage(13, 1, LanguageConversionForImagePaths("System.Drawing.Bitmap", "blanksettingscol", "Down"))
                SetupGrid.SetCellImage(13, 2, LanguageConversionForImagePaths("System.Drawing.Bitmap", "blanksettingscol", "Down"))
            Else
                SetupGrid.SetCellImage(13, 0, LanguageConversionForImagePaths("System.Drawing.Bitmap", "update", "Normal"))
                SetupGrid.SetCellImage(13, 1, LanguageConversionForImagePaths("System.Drawing.Bitmap", "blanksettingscol", "Normal"))
                SetupGrid.SetCellImage(13, 2, LanguageConversionForImagePaths("System.Drawing.Bitmap", "blanksettingscol", "Normal"))
            End If


            If SetupGrid.RowSel = 15 Then
                SetupGrid.SetCellImage(15, 0, LanguageConversionForImagePaths("System.Drawing.Bitmap", "notification", "Down"))
                SetupGrid.SetCellImage(15, 1, LanguageConversionForImagePaths("System.Drawing.Bitmap", "blanksettingscol", "Down"))
                SetupGrid.SetCellImage(15, 2, LanguageConversionForImagePaths("System.Drawing.Bitmap", "blanksettingscol", "Down"))
            Else
                SetupGrid.SetCellImage(15, 0, LanguageConversionForImagePaths("System.Drawing.Bitmap", "notification", "Normal"))
                SetupGrid.SetCellImage(15, 1, LanguageConversionForImagePaths("System.Drawing.Bitmap", "blanksettingscol", "Normal"))
                SetupGrid.SetCellImage(15, 2, LanguageConversionForImagePaths("System.Drawing.Bitmap", "blanksettingscol", "Normal"))
            End If

            Dim lLoop As Integer
            ' Every non-header row is collapsed to height 0 before the chosen section opens, so at
            ' most one section is expanded after the click.
            For lLoop = 0 To SetupGrid.Rows.Count - 1
                myCellStyle = SetupGrid.GetCellStyle((lLoop), 0)
                If myCellStyle.Name <> "Fixed" Then
                    SetupGrid.Rows(lLoop).Height = 0
                End If
                ' DoEvents keeps the form responsive while the rows are resized one by one.
                Application.DoEvents()
            Next

            If SetupGrid.Rows(SetupGrid.RowSel + 1).Height = -1 Or SetupGrid.Rows(SetupGrid.RowSel + 1).Height = 19 Then
                SetupGrid.Redraw = False

                ' Both loops stop at the next "Fixed" row, so only the rows belonging to the
                ' clicked section change.
                For lLoop = SetupGrid.RowSel + 1 To SetupGrid.Rows.Count - 1
                    myCellStyle = SetupGrid.GetCellStyle((lLoop), 0)
                    If myCellStyle.Name = "Fixed" Then
                        Exit For
                    End If
                    SetupGrid.Rows(lLoop).Height = 0
                    Application.DoEvents()
                Next
            Else

                For lLoop = SetupGrid.RowSel + 1 To SetupGrid.Rows.Count - 1
                    myCellStyle = SetupGrid.GetCellStyle((lLoop), 0)
                    If myCellStyle.Name = "Fixed" Then
                        Exit For
                    End If
                    SetupGrid.Rows(lLoop).Height = 19
                    ' The 30 ms pause between rows makes the section open gradually, so a section
                    ' of 5 rows takes about 150 ms.
                    Threading.Thread.Sleep(30)
                    Application.DoEvents()
                Next
            End If
        Else
            ' Clicking column 2 of row 5 opens the scan scheduler form.
            If SetupGrid.RowSel = 5 And SetupGrid.ColSel = 2 Then
                ScanScheduler.Show()
            End If

            If SetupGrid.RowSel = 11 Then
                ' The check box value in column 1 of row 11 turns real-time protection on or off
                ' straight away.
                If SetupGrid.Item(11, 1) = True Then
                    EnableProtection()
                Else
                    DisableProtection()
                End If
            End If

            If SetupGrid.RowSel = 2 And SetupGrid.ColSel = 1 Then
                ' Column 1 of row 2 is kept in step with the heuristics switch image and label
                ' shown elsewhere on the form.
                If SetupGrid.Item(2, 1) = True Then
                    HeuristicsSwitchLabel.Text = "On"
                    HeuristicsSwitch.BackgroundImage = My.Resources.OnSwitch
                Else
                    HeuristicsSwitchLabel.Text = "Off"
                    HeuristicsSwitch.BackgroundImage = My.Resources.OffSwitch
                End If
            End If
        End If

        ' The language chosen in row 4 is stored, and CheckLanguage is enabled to act on it.
        If SetupGrid.RowSel = 4 Then LastLangSetting = SetupGrid(4, 1) : CheckLanguage.Enabled = True

        If SetupGrid.RowSel = 16 Then
            ' Here the cell value is compared as the string "True". Rows 17 and 18 are shown only
            ' while row 16 is checked.
            If SetupGrid.Item(16, 1) = "True" Then
                SetupGrid.Rows(17).Visible = True
                SetupGrid.Rows(18).Visible = True
            Else
                SetupGrid.Rows(17).Visible = False
                SetupGrid.Rows(18).Visible = False
            End If
        End If

        ' Selection moves off the header rows to a setting row. Because the row 0 jump happens
        ' first, RowSel is already 1 when the row 15 test runs, so only one jump applies per
        ' click.
        If SetupGrid.RowSel = 0 Then
            SetupGrid.Select(1, 1, 1, 1, True)
        End If

        If SetupGrid.RowSel = 15 Then
            SetupGrid.Select(17, 1, 17, 1, True)
        End If

        ' This test uses Col, the current column, rather than ColSel.
        If SetupGrid.RowSel = 12 And SetupGrid.Col = 2 Then
            ConfigurePassword.Show()
        End If

        SetupGrid.Redraw = True
        SetupGrid.Refresh()
    End Sub

    ''' <summary>
    ''' Asks the other side of the IPC link to create a restore point by sending a pipe-separated
    ''' message prefixed with TheIPCName.
    ''' </summary>
    Sub SetRestoreThread()
        MiddleManSend.SetText(TheIPCName & "|StartRestorePoint")
    End Sub
    ''' <summary>
    ''' Each ThreatsArray value holds "!*!"-separated fields: 0 is the threat type, 1 is the action,
    ''' 2 is the file name, 3 is the folder, and 4 is a further value that is stored with the
    ''' record. ThreatsQuar, ThreatsDeleted and ThreatsNeedReboot are added to here and never reset.
    ''' The quarantine and detected grids are saved to disk once, after the loop.
    ''' </summary>
    Private Sub CleanupNOW()
        ' With errors resumed, a failed move, delete or API call simply falls through to the next
        ' step, where the file-exists checks decide which counter is incremented.
        On Error Resume Next
        'Clean Threats           

        Dim A As Integer
        Dim kk As Boolean
        Dim B As Integer

        Dim RebootScheduled As Boolean
        Dim Random1 As String

        Dim TheSize As Long
        TheSize = 0

        CleanProgress.MaxValue = ThreatsArray.Count
        Dim FilesToRemove As New Collection
        For A = 0 To ThreatsArray.Count - 1
            ' For example, a value of "Virus!*!Quarantine!*!evil.exe!*!C:\Temp!*!x" gives the path
            ' C:\Temp\evil.exe.
            Dim TheThreats() As String = Split(ThreatsArray.GetByIndex(A), "!*!")
            Dim DirPath As String = TheThreats(3) & "\" & TheThreats(2)
            ' Action names are compared with their language-converted text, so the action field is
            ' expected to be in the current UI language.
            If TheThreats(1) = LanguageConversionForImagePaths("System.String", "Quarantine", "") Then

                If IsProcessAlive(DirPath) Then


                    For Each process2 As Process In Process.GetProcesses
                        Err.Description = ""
                        ' Err.Description is cleared before each process. If reading MainModule
                        ' fails for a protected process, the description is no longer empty and
                        ' that process is not killed.
                        If UCase(process2.MainModule.FileName) = UCase(DirPath) Then
                            If Err.Description = "" Then
                                process2.Kill()
                            End If
                        End If
                    Next

                    SetAttr(DirPath, vbNormal)
                    Random1 = GetRandomNumber()
                    ' A process that has not exited after the full polling delay means the file
                    ' stays locked. In that case the move is registered with MoveFileEx to happen
                    ' at the next reboot.
                    If IsRunningStill(DirPath) Then
                        ' The quarantine name replaces the last three characters of the path with
                        ' "qar". For example, if GetRandomNumber returns "4821", C:\Temp\evil.exe
                        ' becomes Quarantine\4821_evil.qar.
                        MoveFileEx(DirPath, InstallDirIS & "Quarantine\" & Random1 & "_" & Path.GetFileName(Mid(DirPath, 1, Len(DirPath) - 3) & "qar"), MoveFileFlags.MOVEFILE_DELAY_UNTIL_REBOOT)
                        RebootScheduled = True
                        ThreatsNeedReboot = ThreatsNeedReboot + 1
                    Else
                        File.Move(DirPath, InstallDirIS & "Quarantine\" & Random1 & "_" & Path.GetFileName(Mid(DirPath, 1, Len(DirPath) - 3) & "qar"))
                        ' If the file is still present after File.Move, the immediate move failed,
                        ' so it falls back to a move at reboot.
                        If Dir(DirPath) <> "" Then
                            MoveFileEx(DirPath, InstallDirIS & "Quarantine\" & Random1 & "_" & Path.GetFileName(Mid(DirPath, 1, Len(DirPath) - 3) & "qar"), MoveFileFlags.MOVEFILE_DELAY_UNTIL_REBOOT)
                            RebootScheduled = True
                            ThreatsNeedReboot = ThreatsNeedReboot + 1
                        Else
                            ThreatsQuar = ThreatsQuar + 1
                        End If
                    End If

                Else
                    Random1 = GetRandomNumber()

                    If IsProcessAlive(DirPath) Then
                        SetAttr(DirPath, vbNormal)
                        ' A module loaded into this process is released with FreeLibrary before
                        ' the move at reboot is scheduled.
                        kk = FreeLibrary(GetModuleHandle(DirPath))
                        B = MoveFileEx(DirPath, InstallDirIS & "Quarantine\" & Random1 & "_" & Path.GetFileName(Mid(DirPath, 1, Len(DirPath) - 3) & "qar"), MoveFileFlags.MOVEFILE_DELAY_UNTIL_REBOOT)
                        RebootScheduled = True
                        ThreatsNeedReboot = ThreatsNeedReboot + 1
                    Else
                        SetAttr(DirPath, vbNormal)
                        File.Move(DirPath, InstallDirIS & "Quarantine\" & Random1 & "_" & Path.GetFileName(Mid(DirPath, 1, Len(DirPath) - 3) & "qar"))
                        If Dir(DirPath) <> "" Then
                            MoveFileEx(DirPath, InstallDirIS & "Quarantine\" & Random1 & "_" & Path.GetFileName(Mid(DirPath, 1, Len(DirPath) - 3) & "qar"), MoveFileFlags.MOVEFILE_DELAY_UNTIL_REBOOT)
                            RebootScheduled = True
                            ThreatsNeedReboot = ThreatsNeedReboot + 1
                        Else
                            ThreatsQuar = ThreatsQuar + 1
                        End If
                    End If

                End If

                WriteLog("Quarantining " & DirPath)
                ' The last column keeps the random prefix and the extension without its dot, for
                ' example "4821!*!exe". These identify the stored .qar file and its original
                ' extension.
                QuarantinedGrid.AddItem("Quarantined" & vbTab & DirPath & vbTab & TheThreats(4) & vbTab & Random1 & "!*!" & Replace(Path.GetExtension(DirPath), ".", Nothing))
            End If

            ' The Remove action first tries a plain delete and also asks the IPC peer to kill the
            ' file. Only if the file survives does it fall back to killing processes and
            ' scheduling work at reboot.
            If TheThreats(1) = LanguageConversionForImagePaths("System.String", "Remove", "") Then
                File.Delete(DirPath)
                MiddleManSend.SetText(TheIPCName & "|KillFile=" & DirPath)
                If File.Exists(DirPath) = True Then

                    For Each process2 As Process In Process.GetProcesses
                        Err.Description = ""
                        If UCase(process2.MainModule.FileName) = UCase(DirPath) Then
                            If Err.Description = "" Then
                                process2.Kill()
                            End If
                        End If
                    Next

                    SetAttr(DirPath, vbNormal)
                    Random1 = GetRandomNumber()

                    If IsRunningStill(DirPath) Then
                        ' Files scheduled for removal at reboot are moved into the Quarantine
                        ' folder under a "Cleanup" prefix with no underscore, such as
                        ' Cleanup4821evil.qar.
                        MoveFileEx(DirPath, InstallDirIS & "Quarantine\Cleanup" & Random1 & Path.GetFileName(Mid(DirPath, 1, Len(DirPath) - 3) & "qar"), MoveFileFlags.MOVEFILE_DELAY_UNTIL_REBOOT)
                        RebootScheduled = True
                        ThreatsNeedReboot = ThreatsNeedReboot + 1
                    Else

                        Kill(DirPath)
                        MiddleManSend.SetText(TheIPCName & "|KillFile=" & DirPath)

                        If Dir(DirPath) <> "" Then
                            MoveFileEx(DirPath, InstallDirIS & "Quarantine\Cleanup" & Random1 & Path.GetFileName(Mid(DirPath, 1, Len(DirPath) - 3) & "qar"), MoveFileFlags.MOVEFILE_DELAY_UNTIL_REBOOT)
                            RebootScheduled = True
                            ThreatsNeedReboot = ThreatsNeedReboot + 1
                        Else
                            ThreatsDeleted = ThreatsDeleted + 1
                        End If
                    End If

                    If File.Exists(DirPath) = True Then
                        ' TheModules is checked with the upper-cased path. The handle passed to
                        ' FreeLibrary is looked up by the bare file name from field 2 rather than
                        ' the full path.
                        If TheModules.Contains(UCase(DirPath)) Then

                            SetAttr(DirPath, vbNormal)
                            kk = FreeLibrary(GetModuleHandle(TheThreats(2)))
                            B = MoveFileEx(DirPath, InstallDirIS & "Quarantine\Cleanup" & Random1 & Path.GetFileName(Mid(DirPath, 1, Len(DirPath) - 3) & "qar"), MoveFileFlags.MOVEFILE_DELAY_UNTIL_REBOOT)
                            RebootScheduled = True
                            ThreatsNeedReboot = ThreatsNeedReboot + 1
                        Else

                            SetAttr(DirPath, vbNormal)
                            Kill(DirPath)
                            MiddleManSend.SetText(TheIPCName & "|KillFile=" & DirPath)
                            If IsRunningStill(DirPath) Then
                                ' This fallback uses the plain Quarantine name with no "Cleanup"
                                ' prefix.
                                MoveFileEx(DirPath, InstallDirIS & "Quarantine\" & Random1 & Path.GetFileName(Mid(DirPath, 1, Len(DirPath) - 3) & "qar"), MoveFileFlags.MOVEFILE_DELAY_UNTIL_REBOOT)
                                RebootScheduled = True
                                ThreatsNeedReboot = ThreatsNeedReboot + 1
                            Else
                                ThreatsDeleted = ThreatsDeleted + 1
                            End If
                        End If
                    End If
                Else
                    ThreatsDeleted = ThreatsDeleted + 1
                End If

            End If

            ' The index is converted to text, so progress is redrawn only at indexes whose digits
            ' contain "00", such as 100, 200, 1000 or 1001, rather than on every entry.
            If InStr(A, "00") Then
                CleanProgress.Value = A
                CleanProgress.Refresh()
            End If

            ' Every entry whose type is Suspicious, Tracking Cookie or Virus is written to the
            ' detected list with its fields, whatever action was taken on it.
            If TheThreats(0) = LanguageConversionForImagePaths("System.String", "Suspicious", "") Then
                WriteDetected(LanguageConversionForImagePaths("System.String", "Suspicious", ""), TheThreats(1), TheThreats(2), TheThreats(3), TheThreats(4), False)
            End If
            If TheThreats(0) = LanguageConversionForImagePaths("System.String", "Tracking Cookie", "") Then
                WriteDetected("Cookie", TheThreats(1), TheThreats(2), TheThreats(3), TheThreats(4), False)
            End If

            If TheThreats(0) = "Virus" Then
                WriteDetected("Virus", TheThreats(1), TheThreats(2), TheThreats(3), TheThreats(4), False)
            End If
            System.Windows.Forms.Application.DoEvents()
        Next
        CleanProgress.Value = 0
        CleanProgress.Refresh()
        CleanupActivity.Visible = False
        ' Both grids are saved in binary form under the install folder, so the quarantine and
        ' detection records persist between runs.
        QuarantinedGrid.SaveGrid(InstallDirIS & "Quar.dat", C1.Win.C1FlexGrid.FileFormatEnum.Binary, C1.Win.C1FlexGrid.FileFlags.None)
        DetectedGrid.SaveGrid(InstallDirIS & "Detected.dat", C1.Win.C1FlexGrid.FileFormatEnum.Binary, C1.Win.C1FlexGrid.FileFlags.None)

    End Sub

    ''' <summary>
    ''' Polls IsProcessAlive with growing pauses of 10, 25, 250, 1000 and 5000 ms. It returns True
    ''' only if the process is still found on all six checks, after about 6.3 seconds in all, and
    ''' returns False as soon as one check misses. The calling thread is blocked while it waits.
    ''' </summary>
    Private Function IsRunningStill(ByVal TheProcess As String) As Boolean
        On Error Resume Next
        If IsProcessAlive(TheProcess) Then
            Threading.Thread.Sleep(10)
            If IsProcessAlive(TheProcess) Then
                Threading.Thread.Sleep(25)
                If IsProcessAlive(TheProcess) Then
                    Threading.Thread.Sleep(250)
                    If IsProcessAlive(TheProcess) Then
                        Threading.Thread.Sleep(1000)
                        If IsProcessAlive(TheProcess) Then
                            Threading.Thread.Sleep(5000)
                            If IsProcessAlive(TheProcess) Then
                                Return True
                            End If
                        End If
                    End If
                End If
            End If

        End If
        Return False
    End Function

    ''' <summary>
    ''' Because the test is a substring match, a bare file name such as "EVIL.EXE" matches any
    ''' process whose module path ends in it, and a full path matches its exact module.
    ''' </summary>
    Public Function IsProcessAlive(ByVal name As String) As Boolean
        For Each proc As Process In Process.GetProcesses

            Try
                ' A process whose main module cannot be read throws here, and the empty Catch
                ' skips it. The match is a substring test of the upper-cased name on the
                ' upper-cased module path, and the first hit returns True.
                If UCase(proc.MainModule.FileName).Contains(UCase(name)) Then
                    Return True
                End If
            Catch

            End Try
        Next
        ' Reaching the end means no readable process module contained the name.
        Return False
    End Function
End Class
