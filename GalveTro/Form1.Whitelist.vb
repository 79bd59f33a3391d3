' Manages the whitelist tab of the main form: a flex grid of file paths, MD5 hashes and Allow/Deny
' actions that is saved to wl.dat in the install folder, alongside a plain list of allowed hashes
' kept in bp_a.dat. Files or folders dropped on the grid go through two passes. The first counts
' them to size the progress bar, and the second hashes them, optionally scans them, and appends
' each accepted one to the grid and to bp_a.dat. Edits, imports and clears save the grid and send
' pipe-separated messages prefixed with TheIPCName through MiddleManSend, asking the receiver to
' reload its lists. The form fields TheInternalCount, TempCollection and CancelWhitelist are
' shared between the drop handler and its recursive helpers, and are reset at the start of each
' drop.
Imports System
Imports System.Security.Cryptography
Imports System.Security.Cryptography.X509Certificates
Imports System.IO
Imports System.BitConverter
Imports System.Net
Imports System.Net.Sockets
Imports System.Threading
Imports Microsoft.Win32
Imports C1.Win.C1FlexGrid
Imports System.Management
Imports System.Runtime.Remoting
Imports System.Runtime.Remoting.Channels
Imports System.Runtime.Remoting.Channels.Tcp
Imports System.Resources
Imports System.ServiceProcess
Imports System.Linq

Partial Public Class Form1
#Disable Warning BC42105 ' Function doesn't return a value on all code paths
#Disable Warning BC42105 ' Function doesn't return a value on all code paths
#Disable Warning BC42105 ' Function doesn't return a value on all code paths
 Inherits System.Windows.Forms.Form
#Enable Warning BC42105 ' Function doesn't return a value on all code paths
#Enable Warning BC42105 ' Function doesn't return a value on all code paths
#Enable Warning BC42105 ' Function doesn't return a value on all code paths

    ''' <summary>
    ''' Both finish buttons follow the same path as the main status button, passing Nothing as the
    ''' event args.
    ''' </summary>
    Private Sub FinishButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles FinishButton.Click
        On Error Resume Next
        MainStatusButton_Click(Me, Nothing)
    End Sub

    Private Sub FinishClean_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles FinishClean.Click
        On Error Resume Next
        MainStatusButton_Click(Me, Nothing)
    End Sub

    ''' <summary>
    ''' Reloads the grid, hides the detected grid and raises the quarantine grid and then the
    ''' whitelist grid, so the whitelist ends up on top. It then swaps the tab images so that only
    ''' the whitelist button shows its pressed state.
    ''' </summary>
    Public Sub WhitelistButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles WhitelistButton.Click
        On Error Resume Next
        LoadWhitelistGrid()

        DetectedGrid.SendToBack()
        DetectedGrid.Visible = False

        QuarantinedGrid.Visible = True
        QuarantinedGrid.BringToFront()

        WhitelistGrid.Visible = True
        WhitelistGrid.BringToFront()

        QuarButton.BackgroundImage = LanguageConversionForImagePaths("System.Drawing.Bitmap", "QuarButton", "Normal")
        DetectedButton.BackgroundImage = LanguageConversionForImagePaths("System.Drawing.Bitmap", "DetectedButton", "Normal")
        WhitelistButton.BackgroundImage = LanguageConversionForImagePaths("System.Drawing.Bitmap", "WhitelistButton", "Down")
        HistoryButton.BackgroundImage = LanguageConversionForImagePaths("System.Drawing.Bitmap", "HistoryButton", "Normal")

        ' Selects the single cell at row 1, column 4, which is the first data row's action column,
        ' so the editable Allow/Deny cell is focused.
        WhitelistGrid.Select(1, 4, 1, 4, True)

    End Sub
    ''' <summary>
    ''' Column 4 holds each row's action, so edits in any other column are ignored. The row is taken
    ''' from the current selection rather than from e.
    ''' </summary>
    Private Sub WhitelistGrid_AfterEdit(ByVal sender As Object, ByVal e As C1.Win.C1FlexGrid.RowColEventArgs) Handles WhitelistGrid.AfterEdit
        On Error Resume Next
        If WhitelistGrid.ColSel = 4 Then
            Dim WhichAction As String, WhichMD5 As String, TheFileName2 As String
            WhichAction = WhitelistGrid(WhitelistGrid.RowSel, 4)

            WhichMD5 = WhitelistGrid(WhitelistGrid.RowSel, 2)
            TheFileName2 = System.IO.Path.GetFileName(WhitelistGrid(WhitelistGrid.RowSel, 1))

            ' The cell is compared with the translated label, so the grid must hold the same
            ' localized text that LanguageConversionForImagePaths returns. On Allow, the hash from
            ' column 2 is added to bp_a.dat and broadcast as WhitelistItem.
            If WhichAction = LanguageConversionForImagePaths("System.String", "Allow", "") Then
                AddToWhitelistGrid.AddSingleToBP_A(WhichMD5)
                MiddleManSend.SetText(TheIPCName & "|WhitelistItem=" & WhichMD5)
                SaveWhitelistGrid()
            End If

            ' On Deny, the hash is removed from bp_a.dat and broadcast as BlacklistItem, along
            ' with the bare file name taken from the path in column 1. A value matching neither
            ' label changes nothing and skips the save.
            If WhichAction = LanguageConversionForImagePaths("System.String", "Deny", "") Then
                AddToWhitelistGrid.RemoveOneLineFromBP_A(WhichMD5)
                MiddleManSend.SetText(TheIPCName & "|BlacklistItem=" & WhichMD5 & "|" & TheFileName2)
                SaveWhitelistGrid()
            End If

            ' Row 0 is the header, so more than one row means at least one rule exists. An empty
            ' grid shows the drag-and-drop hint image instead, and the same check follows every
            ' change to the grid.
            If WhitelistGrid.Rows.Count > 1 Then
                WhitelistGrid.BackgroundImage = Nothing
            Else
                WhitelistGrid.BackgroundImage = LanguageConversionForImagePaths("System.Drawing.Bitmap", "DragDrop1", "")
            End If
        End If
    End Sub

    ''' <summary>
    ''' Writes the whole grid in the grid's binary format to wl.dat, which is the file the export
    ''' menu copies. Errors are ignored.
    ''' </summary>
    Private Sub SaveWhitelistGrid()
        On Error Resume Next
        WhitelistGrid.SaveGrid(InstallDirIS & "wl.dat", FileFormatEnum.Binary, FileFlags.None)
    End Sub

    ''' <summary>
    ''' Makes two passes over the same drop list: the first only counts files so the progress bar
    ''' gets a maximum, and the second hashes and adds them. LoadedWL is read once before both
    ''' passes, so hashes added during this drop are caught by TempCollection instead.
    ''' </summary>
    Private Sub WhitelistGrid_DragDrop(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles WhitelistGrid.DragDrop
        On Error Resume Next
        Dim DroppedItem As String, DropIndex As Integer
        Dim TheMD5 As String, ScanResult As String
        Dim DroppedPath As String, BpaWriter As System.IO.StreamWriter
        Dim FileCount As Integer = 0
        Dim LoadedWL() As String
        ' Resetting the flag and the counter before the dialog appears keeps an earlier cancelled
        ' or partial drop from affecting this one.
        CancelWhitelist = False
        WhitelistAddStatus.Show()
        WhitelistAddStatus.WhiteProgress.Value = 0
        WhitelistAddStatus.WhiteStatus.Text = LanguageConversionForImagePaths("System.String", "Processing...", "")
        TheInternalCount = 0

        WhitelistGrid.Redraw = False

        LoadedWL = LoadWL()

        For DropIndex = 0 To UBound(e.Data.GetData(DataFormats.FileDrop))
            DroppedPath = CType(e.Data.GetData(DataFormats.FileDrop), Array).GetValue(DropIndex).ToString
            ' A folder is counted recursively; its total is added to FileCount and the shared
            ' counter is reset for the next entry. For example, a folder with 3 files plus two
            ' loose files gives a FileCount of 5.
            If System.IO.Directory.Exists(DroppedPath) Then
                CountFiles(DroppedPath & "\")
                FileCount = FileCount + TheInternalCount
                TheInternalCount = 0
            End If

            If System.IO.File.Exists(DroppedPath) Then
                ' A shortcut is resolved to its target, and an empty result skips it. A network
                ' target is walked as a folder, while for a local target every file in its
                ' containing folder is counted, not just the target itself.
                If UCase(Microsoft.VisualBasic.Right(DroppedPath, 4)) = ".LNK" Then
                    DroppedPath = GetTarget(DroppedPath)
                    If Not (DroppedPath = "") And Not (DroppedPath = vbNullString) Then

                        If Mid(DroppedPath, 1, 2) = "\\" Then
                            'UNC file
                            If Microsoft.VisualBasic.Right(DroppedPath, 1) = "\" Then
                                CountFiles(DroppedPath)
                            Else
                                CountFiles(DroppedPath & "\")
                            End If
                        Else
                            CountFiles(System.IO.Path.GetDirectoryName(DroppedPath) & "\")
                        End If

                        FileCount = FileCount + TheInternalCount
                        TheInternalCount = 0
                    End If
                Else

                    FileCount = FileCount + 1
                End If

            End If

            Application.DoEvents()
        Next


        WhitelistAddStatus.WhiteProgress.MaxValue = FileCount

        ' The collection is keyed by hash and is cleared here, so duplicate detection only spans
        ' this one drop.
        TempCollection.Clear()
        For DropIndex = 0 To UBound(e.Data.GetData(DataFormats.FileDrop))

            DroppedItem = CType(e.Data.GetData(DataFormats.FileDrop), Array).GetValue(DropIndex).ToString

            If System.IO.Directory.Exists(DroppedItem) Then
                TheInternalCount = 0
                SearchWhitelist(DroppedItem & "\", LoadedWL)

            End If
            If System.IO.File.Exists(DroppedItem) Then
                ' This pass mirrors the counting pass branch for branch, so the number of progress
                ' steps lines up with FileCount.
                If UCase(Microsoft.VisualBasic.Right(DroppedItem, 4)) = ".LNK" Then
                    DroppedItem = GetTarget(DroppedItem)
                    If Not (DroppedItem = "") And Not (DroppedItem = vbNullString) Then
                        If Mid(DroppedItem, 1, 2) = "\\" Then
                            'UNC file
                            If Microsoft.VisualBasic.Right(DroppedItem, 1) = "\" Then
                                SearchWhitelist(DroppedItem, LoadedWL)
                            Else
                                SearchWhitelist(DroppedItem & "\", LoadedWL)
                            End If
                        Else
                            SearchWhitelist(System.IO.Path.GetDirectoryName(DroppedItem) & "\", LoadedWL)
                        End If
                    End If
                Else
                    ' The progress bar advances once per loose file, before hashing and whether or
                    ' not the file is added.
                    WhitelistAddStatus.WhiteProgress.Value += 1
                    TheMD5 = MD5_ver2.MD5File2(DroppedItem)
                    ' Because the key is the hash itself, a second copy of identical content in
                    ' the same drop is skipped. Contains is checked first because adding an
                    ' existing key to a Collection throws.
                    If Not (TempCollection.Contains(TheMD5)) Then

                        TempCollection.Add(TheMD5, TheMD5, , )

                        ' A hash is added only when it is not empty and is not already in
                        ' bp_a.dat. The empty check matters because LoadWL can return an empty
                        ' trailing entry, which would otherwise match.
                        If Array.IndexOf(LoadedWL, TheMD5) = -1 And Not (TheMD5 = "") And Not (TheMD5 = vbNullString) Then
                            ScanResult = String.Empty
                            ' ScanResult is cleared for every file, so a result from an earlier
                            ' file never decides this one.
                            If WhitelistAddStatus.VirusScanEachFile.CheckState = CheckState.Checked Then
                                ScanResult = WhitelistScanFile.ScanSingleFile(DroppedItem, 60000, 5000000)
                            End If
                            ' A file is accepted when scanning is off or when the scan returns
                            ' exactly "Unknown", "700" or "0". Any other result leaves the file
                            ' out of both the grid and bp_a.dat.
                            If ScanResult = "Unknown" Or ScanResult = "700" Or ScanResult = "0" Or WhitelistAddStatus.VirusScanEachFile.CheckState = CheckState.Unchecked Then
                                AddToWhitelistGrid.WriteToWhitelistGrid(System.IO.Path.GetFileName(DroppedItem), DroppedItem, TheMD5, False, LanguageConversionForImagePaths("System.String", "Allow", ""))

                                ' Each accepted hash is appended as its own line. LoadWL splits
                                ' the file into lines, so the one-hash-per-line format must stay.
                                BpaWriter = New StreamWriter(InstallDirIS & "bp_a.dat", True)
                                BpaWriter.WriteLine(TheMD5)
                                BpaWriter.Close()
                            End If
                        End If
                    End If

                End If
            End If

            ' Cancellation is checked here once per dropped entry, while the helpers check it per
            ' file and per subfolder.
            If CancelWhitelist Then
                Exit For
            End If

            Application.DoEvents()
        Next
        WhitelistAddStatus.WhiteStatus.Text = "Saving Results..."
        LoadedWL = Nothing
        TempCollection.Clear()
        ' The ReloadW message asks the receiver to reload the whitelist now that bp_a.dat has
        ' grown. The grid is saved next, and only then is redraw turned back on.
        MiddleManSend.SetText(TheIPCName & "|ReloadW")

        SaveWhitelistGrid()
        WhitelistGrid.Redraw = True
        WhitelistGrid.Refresh()

        If WhitelistGrid.Rows.Count > 1 Then
            WhitelistGrid.BackgroundImage = Nothing
        Else
            WhitelistGrid.BackgroundImage = LanguageConversionForImagePaths("System.Drawing.Bitmap", "DragDrop1", "")
        End If
        WhitelistAddStatus.Close()

    End Sub
    ''' <summary>
    ''' Walks a folder recursively, hashing each file directly inside it under the same acceptance
    ''' rules as a loose file, then descending into each subfolder. A failure on one file or
    ''' subfolder is caught so the walk continues. A failure listing startDirectory itself goes back
    ''' to the caller.
    ''' </summary>
    Private Sub SearchWhitelist(ByVal startDirectory As String, ByVal LoadedWL() As String)
        Dim SubMD5 As String
        Dim dir As String
        Dim aryFiles As String()
        Dim aryDirectories As String()

        aryFiles = Directory.GetFiles(startDirectory, "*.*")
        Dim ScanResult As String = String.Empty
        Dim BpaWriter As System.IO.StreamWriter
        For Each strFile As String In aryFiles

            Try
                SubMD5 = MD5_ver2.MD5File2(strFile)
                If Not (TempCollection.Contains(SubMD5)) Then

                    TempCollection.Add(SubMD5, SubMD5, , )
                    If Array.IndexOf(LoadedWL, SubMD5) = -1 And Not (SubMD5 = "") And Not (SubMD5 = vbNullString) Then
                        If WhitelistAddStatus.VirusScanEachFile.CheckState = CheckState.Checked Then
                            ScanResult = WhitelistScanFile.ScanSingleFile(strFile, 60000, 5000000)
                        End If
                        If ScanResult = "Unknown" Or ScanResult = "700" Or ScanResult = "0" Or WhitelistAddStatus.VirusScanEachFile.CheckState = CheckState.Unchecked Then
                            AddToWhitelistGrid.WriteToWhitelistGrid(System.IO.Path.GetFileName(strFile), strFile, SubMD5, False, LanguageConversionForImagePaths("System.String", "Allow", ""))

                            BpaWriter = New StreamWriter(InstallDirIS & "bp_a.dat", True)
                            BpaWriter.WriteLine(SubMD5)
                            BpaWriter.Close()
                        End If

                    End If
                End If
                ' Progress steps once per file even when the file is skipped, matching CountFiles,
                ' which counted every file.
                WhitelistAddStatus.WhiteProgress.Value += 1
                ' Exit For only leaves this level's file loop; the subfolder loop below checks the
                ' flag again after each subfolder returns.
                If CancelWhitelist Then
                    Exit For
                End If

            Catch

            End Try
            Application.DoEvents()
        Next

        ' recurse through all the subdirectories
        aryDirectories = Directory.GetDirectories(startDirectory)
        For Each dir In aryDirectories
            Try
                SearchWhitelist(dir, LoadedWL)
            Catch
            End Try
            Application.DoEvents()
            If CancelWhitelist Then
                Exit For
            End If
        Next

    End Sub

    ''' <summary>
    ''' Returns the lines of bp_a.dat, including a trailing empty entry when the file ends with a
    ''' newline. When the file is missing or cannot be read, the list is empty.
    ''' </summary>
    Private Function LoadWL() As String()
        ' Carriage returns are stripped before splitting on line feeds, so files with CRLF and LF
        ' endings both work. For example, "a\r\nb\r\n" becomes "a\nb\n" and splits into
        ' {"a","b",""}.
        Try
            If System.IO.File.Exists(InstallDirIS & "bp_a.dat") Then
                Dim myReader As StreamReader
                myReader = New StreamReader(InstallDirIS & "bp_a.dat")
                Dim LoadWL2 As String = myReader.ReadToEnd
                myReader.Close()
                Return Split(Replace(LoadWL2, vbCr, ""), vbLf)
            End If
        Catch
        End Try
        Return New String() {}
    End Function


    ''' <summary>
    ''' Adds the number of files under startDirectory, including all subfolders, to TheInternalCount
    ''' without opening any of them. Callers must read the counter and reset it to 0 afterwards,
    ''' because this method only ever adds to it.
    ''' </summary>
    Private Sub CountFiles(ByVal startDirectory As String)
        Dim aryFiles As String()
        Dim aryDirectories As String()
        Dim dir As String
        aryFiles = Directory.GetFiles(startDirectory, "*.*")
        For Each strFile As String In aryFiles

            Try
                TheInternalCount += 1
            Catch

            End Try
            Application.DoEvents()
            If CancelWhitelist Then
                Exit For
            End If
        Next

        ' recurse through all the subdirectories
        aryDirectories = Directory.GetDirectories(startDirectory)
        For Each dir In aryDirectories
            Try
                CountFiles(dir)
            Catch
            End Try
            Application.DoEvents()
            If CancelWhitelist Then
                Exit For
            End If
        Next

    End Sub
    ''' <summary>
    ''' Resolves a shortcut through the late-bound WScript.Shell COM object by loading the .lnk and
    ''' reading its TargetPath. Any failure, including an unreadable shortcut, jumps to the handler
    ''' and returns an empty string, which the drop handler treats as skip.
    ''' </summary>
    Public Function GetTarget(ByVal strPath As String) As String
        On Error GoTo ResolveFailed
        Dim objWSH As Object, objLnk As Object
        objWSH = CreateObject("WScript.Shell")
        objLnk = objWSH.CreateShortcut(strPath)
        GetTarget = objLnk.TargetPath
        objLnk = Nothing
        objWSH = Nothing
        Exit Function
ResolveFailed:
        GetTarget = ""
    End Function

    ''' <summary>
    ''' Clearing runs only after OK is confirmed, but the hint image check at the end runs either
    ''' way.
    ''' </summary>
    Private Sub ClearAllItemsToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles RemoveAllRules.Click
        On Error Resume Next
        Dim IfRemove As MsgBoxResult
        IfRemove = MsgBox(LanguageConversionForImagePaths("System.String", "Remove All Rules", "") & "?", MsgBoxStyle.OkCancel)
        If IfRemove = MsgBoxResult.Ok Then
            WhitelistGrid.Redraw = False
            Dim TheRow As Integer
            Dim StringList As New ArrayList

            ' Rows start at 1 to skip the header, and column 2 holds each rule's hash. Every
            ' listed hash is removed from bp_a.dat and from the list handled by
            ' RemoveArrayFromBP_BL, so both allowed and denied entries are cleared.
            For TheRow = 1 To WhitelistGrid.Rows.Count - 1
                StringList.Add(WhitelistGrid(TheRow, 2))
                Application.DoEvents()
            Next
            If StringList.Count > 0 Then
                AddToWhitelistGrid.RemoveArrayFromBP_A(StringList)
                AddToWhitelistGrid.RemoveArrayFromBP_BL(StringList)
            End If

            ' Deleting wl.dat means the following LoadWhitelistGrid has no saved grid to read
            ' back.
            If System.IO.File.Exists(InstallDirIS & "wl.dat") Then
                System.IO.File.Delete(InstallDirIS & "wl.dat")
            End If

            LoadWhitelistGrid()
            WhitelistGrid.Redraw = True
            WhitelistGrid.Refresh()
            StringList = Nothing
            TheRow = Nothing
            ' Both reload messages are sent because both the allow list and the block list
            ' changed.
            MiddleManSend.SetText(TheIPCName & "|ReloadW")
            MiddleManSend.SetText(TheIPCName & "|ReloadB")
        End If
        If WhitelistGrid.Rows.Count > 1 Then
            WhitelistGrid.BackgroundImage = Nothing
        Else
            WhitelistGrid.BackgroundImage = LanguageConversionForImagePaths("System.Drawing.Bitmap", "DragDrop1", "")
        End If
    End Sub


    ''' <summary>
    ''' Only drags that carry a file list get the Move effect, and anything else is refused.
    ''' </summary>
    Private Sub WhitelistGrid_DragOver(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles WhitelistGrid.DragOver
        On Error Resume Next
        If e.Data.GetData(DataFormats.FileDrop) Then
            e.Effect = DragDropEffects.Move
        Else
            e.Effect = DragDropEffects.None
        End If
    End Sub

    ''' <summary>
    ''' Despite its name, this handler serves the ExportRules item and copies wl.dat to the chosen
    ''' path. The default file name ends with the machine's host name.
    ''' </summary>
    Private Sub ImportToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ExportRules.Click
        On Error Resume Next
        Dim saveFileDialog1 As New SaveFileDialog()
        Dim Result As DialogResult

        saveFileDialog1.Filter = "dat files (*.dat)|"
        saveFileDialog1.FilterIndex = 0
        saveFileDialog1.RestoreDirectory = True
        saveFileDialog1.FileName = "MelleDor_Ruleset_" & System.Net.Dns.GetHostName

        Result = saveFileDialog1.ShowDialog()
        If Result = Windows.Forms.DialogResult.Cancel Then
            Exit Sub
        End If
        ' File.Copy without the overwrite flag throws when the target exists, so an existing file
        ' is deleted first.
        If System.IO.File.Exists(saveFileDialog1.FileName) Then
            System.IO.File.Delete(saveFileDialog1.FileName)
        End If
        System.IO.File.Copy(InstallDirIS & "wl.dat", saveFileDialog1.FileName)

    End Sub

    ''' <summary>
    ''' Export and both remove items are enabled only when the grid has at least one data row, while
    ''' import stays available.
    ''' </summary>
    Private Sub WhitelistgridMenu_Opening(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles WhitelistgridMenu.Opening
        On Error Resume Next
        If WhitelistGrid.Rows.Count > 1 Then
            ExportRules.Enabled = True
            RemoveOneRule.Enabled = True
            RemoveAllRules.Enabled = True
        Else
            ExportRules.Enabled = False
            RemoveOneRule.Enabled = False
            RemoveAllRules.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' The chosen file path reaches ImportThread through the thread's Name property.
    ''' </summary>
    Private Sub ImportRules_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ImportRules.Click
        On Error Resume Next
        Dim openFileDialog1 As OpenFileDialog = New OpenFileDialog()
        openFileDialog1.Filter = "dat files (*.dat)|"
        openFileDialog1.FilterIndex = 0
        openFileDialog1.RestoreDirectory = True

        Dim Result As DialogResult = openFileDialog1.ShowDialog()
        If Result = Windows.Forms.DialogResult.Cancel Then
            Exit Sub
        End If

        WhitelistAddStatus.Show()

        WhitelistAddStatus.VirusScanEachFile.Visible = False
        ' The maximum of 4 matches the four increments below, one after each stage.
        WhitelistAddStatus.WhiteProgress.MaxValue = 4
        WhitelistAddStatus.WhiteProgress.Value = 0
        WhitelistAddStatus.WhiteStatus.Text = LanguageConversionForImagePaths("System.String", "Importing Ruleset...", "")

        Dim MyImportThread As New System.Threading.Thread(AddressOf ImportThread)
        MyImportThread.Name = openFileDialog1.FileName
        MyImportThread.Start()

        WhitelistAddStatus.WhiteProgress.Value += 1

        ' The UI thread polls every 3 ms and pumps messages, so the progress dialog stays
        ' responsive until the import thread ends.
        While MyImportThread.IsAlive
            System.Threading.Thread.Sleep(3)
            Application.DoEvents()
        End While

        WhitelistAddStatus.WhiteProgress.Value += 1

        ' The grid is saved once the thread has finished and is then reloaded, so the steps must
        ' stay in this order.
        SaveWhitelistGrid()

        WhitelistAddStatus.WhiteProgress.Value += 1
        LoadWhitelistGrid()

        WhitelistAddStatus.WhiteProgress.Value += 1
        ' Both lists are reloaded because an imported ruleset can change allowed and blocked
        ' entries alike.
        MiddleManSend.SetText(TheIPCName & "|ReloadW")
        MiddleManSend.SetText(TheIPCName & "|ReloadB")

        If WhitelistGrid.Rows.Count > 1 Then
            WhitelistGrid.BackgroundImage = Nothing
        Else
            WhitelistGrid.BackgroundImage = LanguageConversionForImagePaths("System.Drawing.Bitmap", "DragDrop1", "")
        End If

        WhitelistAddStatus.Close()

    End Sub

End Class
#Enable Warning BC42105 ' Function doesn't return a value on all code paths
#Enable Warning BC42105 ' Function doesn't return a value on all code paths
#Enable Warning BC42105 ' Function doesn't return a value on all code paths
