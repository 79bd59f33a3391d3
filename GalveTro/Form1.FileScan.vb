' Counts the files a scan will cover and runs the hashing and deep-scan stages around a shared
' BuildList of path-to-hash entries. GetNumFiles walks folders and counts files that pass the size
' and type rules. It queues cookie files straight to MD5Worker, which hashes each one, records
' tracking-cookie threats and adds the path to BuildList under the obj lock. DumpFile writes the
' distinct hashes from BuildList, and UploadAndScan sends a result file to a server and waits for
' its reply. FileScanThread then queues every BuildList path to ScanWorker and waits until
' SpawnedThreads catches up with ThreadsComplete.
Imports System
Imports System.IO
Imports System.Net.Sockets
Imports System.Threading
Imports System.Runtime.InteropServices
Imports System.Text
Imports System.Windows.Forms
Imports System.ComponentModel
Imports C1.Win.C1FlexGrid
Imports System.Drawing
Imports System.ServiceProcess
Imports System.Runtime.Remoting
Imports System.Net
Imports System.Runtime.InteropServices.Marshal
Imports Microsoft.Win32
Imports System.Web.Mail
Partial Public Class Form1
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "
#End Region
#Region " Variables "

#End Region
#Region "Thread Counter"
#End Region
#Region " Public Variables "
#End Region
#Region " Onboot/OnCD Scan "
#End Region
#Region "Files to Scan"
#End Region
#Region "Is Scan Running?"
#End Region
#Region "Detected Threats Array"
#End Region
#Region "Tracking Cookies"
#End Region
    ''' <summary>
    ''' Adds to FilesFoundCount each file in startDirectory that passes the mode's size and
    ''' extension rules, then recurses into subfolders when recursiveSearch is set. Cookie files are
    ''' not counted here; they are queued for hashing straight away. A failure on one file only
    ''' skips that file, and a failure listing a folder skips the rest of that folder.
    ''' </summary>
    Private Sub GetNumFiles(ByVal startDirectory As String, ByVal recursiveSearch As Boolean, ByVal ScanCompressedFiles As Boolean, ByVal ScanExecutablesOnly As Boolean, ByVal ScanExclusions As Hashtable)
        Dim File
        Dim FileExt As String
        Dim FName As String
        Try
            ' FilesFound is a shared field, but For Each keeps the array it started with, so
            ' recursive calls that reassign it don't disturb this loop.
            FilesFound = Directory.GetFiles(startDirectory, "*.*")

            For Each File In FilesFound
                Try

                FileExt = LCase(Path.GetExtension(File))

                ' Files with the .qar extension under a QUARANTINE folder are skipped entirely,
                ' neither counted nor hashed.
                If InStr(UCase(File), "\QUARANTINE\") <> 0 Then
                    If FileExt = ".qar" Then
                        GoTo SkipThisFile
                    End If
                End If

                If InStr(UCase(File), "\COOKIE") <> 0 Then

                    Dim fi As System.IO.FileInfo
                    fi = New System.IO.FileInfo(File)
                    Dim FileLength As String = fi.Length

                    ' And binds tighter than Or, so this reads "under 2548576 bytes, or a
                    ' right-click scan under RightClickScanSize". A 3,000,000-byte cookie passes
                    ' only in a right-click scan whose limit is larger than that.
                    If FileLength < 2548576 Or RightClickScan = True And FileLength < RightClickScanSize Then

                        If StopScan = True Then
                            Exit Sub
                        End If

                        Do While PauseScan = True
                            Application.DoEvents()
                            Thread.Sleep(5)
                            ShowScanningPaused()
                        Loop

                        ' Takes an MD5Locker slot before queuing, and MD5Worker gives it back at
                        ' ItemDone. This caps how many hash jobs run at once and makes this walk
                        ' wait when all slots are taken.
                        MD5Locker.WaitOne()

                        Dim x As New DataHolder
                        x.Data = File
                        ' Incremented before queuing so that SpawnedThreads is never below the
                        ' ThreadsComplete value the worker will add.
                        System.Threading.Interlocked.Increment(SpawnedThreads)
                        System.Threading.ThreadPool.QueueUserWorkItem(New WaitCallback(AddressOf MD5Worker), x)

                        Form1.OnFile = File

                        GoTo SkipThisFile

                    End If

                End If

                ' Executables-only mode counts only extensions found in ExecutableFiles and uses
                ' the lower 2548576 limit. The everything mode below uses 8048576. A
                ' 3,000,000-byte file that is not a right-click scan is counted only in everything
                ' mode.
                If ScanExecutablesOnly = True Then
                    FileExt = LCase(Path.GetExtension(File))
                    If ScanCompressedFiles = True Then
                        'ScanExecutables, searchcompressed
                        If ExecutableFiles.ContainsKey(FileExt) Then
                            Dim fi As System.IO.FileInfo
                            fi = New System.IO.FileInfo(File)
                            Dim FileLength As String = fi.Length
                            If FileLength < 2548576 Or RightClickScan = True And FileLength < RightClickScanSize Then
                                FilesFoundCount = FilesFoundCount + 1
                            End If
                        End If

                    Else
                        'ScanExecutables, don't searchcompressed
                        If ExecutableFiles.ContainsKey(FileExt) Then

                            Dim fi As System.IO.FileInfo
                            fi = New System.IO.FileInfo(File)
                            Dim FileLength As String = fi.Length
                            ' Without compressed scanning, .rar, .zip, .7z, .ace and .tar files
                            ' are left out even if ExecutableFiles lists them.
                            If (FileLength < 2548576 Or RightClickScan = True And FileLength < RightClickScanSize) And FileExt <> ".rar" And FileExt <> ".zip" And FileExt <> ".7z" And FileExt <> ".ace" And FileExt <> ".tar" Then
                                FilesFoundCount = FilesFoundCount + 1
                            End If

                        End If

                    End If

                Else
                    'ScanEverything
                    FileExt = LCase(Path.GetExtension(File))
                    If ScanCompressedFiles = True Then
                        'searchcompressed/everythingelse
                        Dim fi As System.IO.FileInfo
                        fi = New System.IO.FileInfo(File)
                        Dim FileLength As String = fi.Length
                        If FileLength < 8048576 Or RightClickScan = True And FileLength < RightClickScanSize Then
                            FilesFoundCount = FilesFoundCount + 1
                        End If
                    Else

                        'Nocompress/everyting else
                        Dim fi As System.IO.FileInfo
                        fi = New System.IO.FileInfo(File)
                        Dim FileLength As String = fi.Length
                        If (FileLength < 8048576 Or RightClickScan = True And FileLength < RightClickScanSize) And FileExt <> ".rar" And FileExt <> ".zip" And FileExt <> ".7z" And FileExt <> ".ace" And FileExt <> ".tar" Then

                            FilesFoundCount = FilesFoundCount + 1


                        End If

                    End If
                End If

                Catch exFile As Exception
                End Try

' Jump target for skipped files and queued cookies, which moves straight on to the next file.
SkipThisFile:
            Next
        Catch ex As Exception
        End Try

        Try
            ' Subfolders are visited only after every file in this folder, and only when recursion
            ' was asked for.
            If recursiveSearch = False Then Exit Sub
            DirectoriesFound = Directory.GetDirectories(startDirectory)

            For Each Dir As Object In DirectoriesFound
                GetNumFiles(Dir, recursiveSearch, ScanCompressedFiles, ScanExecutablesOnly, ScanExclusions)
            Next
        Catch ex As Exception

        End Try

    End Sub
    ''' <summary>
    ''' Shows one content panel at a fixed spot and hides every other one, matching them by the
    ''' panel's Name. Layout is suspended on the form and all nine panels so the switch causes a
    ''' single layout pass. With On Error Resume Next, a failing step is skipped and the rest still
    ''' run.
    ''' </summary>
    Public Sub HideAllPanels(ByVal ShowPanel As System.Windows.Forms.Panel)
        On Error Resume Next
        Me.SuspendLayout()
        ThreatPanel.SuspendLayout()
        CleanupPanel.SuspendLayout()
        SelectScanPanel.SuspendLayout()
        ScanPanel.SuspendLayout()
        UpdatesPanel.SuspendLayout()
        AdvancedPanel.SuspendLayout()
        SupportPanel.SuspendLayout()
        StatusPanel.SuspendLayout()
        SettingsPanel.SuspendLayout()

        ' Every panel shown through here is placed at the same point, so panels share one content
        ' area.
        ShowPanel.Location = New Point(207, 129)
        ShowPanel.Visible = True

        If ShowPanel.Name <> "ThreatPanel" Then
            ThreatPanel.Visible = False
        End If

        If ShowPanel.Name <> "CleanupPanel" Then
            CleanupPanel.Visible = False
        End If

        If ShowPanel.Name <> "SelectScanPanel" Then
            SelectScanPanel.Visible = False
        End If

        If ShowPanel.Name <> "ScanPanel" Then
            ScanPanel.Visible = False
        End If

        If ShowPanel.Name <> "UpdatesPanel" Then
            UpdatesPanel.Visible = False
        End If

        If ShowPanel.Name <> "AdvancedPanel" Then
            AdvancedPanel.Visible = False
        End If

        If ShowPanel.Name <> "SupportPanel" Then
            SupportPanel.Visible = False
        End If

        If ShowPanel.Name <> "StatusPanel" Then
            StatusPanel.Visible = False
        End If

        If ShowPanel.Name <> "SettingsPanel" Then
            SettingsPanel.Visible = False
        End If

        Me.ResumeLayout()
        ThreatPanel.ResumeLayout()
        CleanupPanel.ResumeLayout()
        SelectScanPanel.ResumeLayout()
        ScanPanel.ResumeLayout()
        UpdatesPanel.ResumeLayout()
        AdvancedPanel.ResumeLayout()
        SupportPanel.ResumeLayout()
        StatusPanel.ResumeLayout()
        SettingsPanel.ResumeLayout()

    End Sub
    ''' <summary>
    ''' Opens the scan-selection panel with a summary of the current settings, unless the
    ''' subscription text is the localized EXPIRED value, the panel is already open, or a scan is
    ''' running.
    ''' </summary>
    Private Sub MainScanButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MainScanButton.Click
        On Error Resume Next
        If SubscriptTimeText.Text = LanguageConversionForImagePaths("System.String", "EXPIRED", "") Then
            Exit Sub
        End If
        ThreatsDetected.ForeColor = Drawing.Color.Black

        If SelectScanPanel.Visible = True Then
            Exit Sub
        End If
        If ScanIsRunning = True Then
            Exit Sub
        End If
        MainScanButton.BackgroundImage = LanguageConversionForImagePaths("System.Drawing.Bitmap", "MainScanButton", "Down")
        Me.HideAllPanels(SelectScanPanel)
        ' SetupGrid row 1 holds the settings: column 1 file types, 2 suspicious files, 3
        ' compressed files, 5 schedule.
        FileTypesLabel.Text = UCase(SetupGrid.Item(1, 1).ToString)

        ' Only the exact strings "True" and "False" set the label; any other cell value leaves the
        ' previous text in place.
        If SetupGrid.Item(2, 1).ToString = "True" Then
            SuspLabel.Text = LanguageConversionForImagePaths("System.String", "Yes", "")
        End If

        If SetupGrid.Item(2, 1).ToString = "False" Then
            SuspLabel.Text = LanguageConversionForImagePaths("System.String", "No", "")
        End If

        If SetupGrid.Item(3, 1).ToString = "True" Then
            ScanCompressedLabel.Text = LanguageConversionForImagePaths("System.String", "Yes", "")
        End If

        If SetupGrid.Item(3, 1).ToString = "False" Then
            ScanCompressedLabel.Text = LanguageConversionForImagePaths("System.String", "No", "")
        End If

        SchedLabel.Text = UCase(SetupGrid.Item(5, 1).ToString)

        ' Clears the detection and quarantine grids so a new scan starts with empty result lists.
        DetectedGrid.Clear()
        QuarantinedGrid.Clear()
        LastScan2.Text = LastScanText.Text
        ThreatsRemoved2.Text = RemovedFilesTextHome.Text
        ' Sets the other navigation buttons back to their normal images so that only the scan
        ' button looks pressed.
        MainStatusButton.BackgroundImage = LanguageConversionForImagePaths("System.Drawing.Bitmap", "MainStatusButton", "Normal")
        MainSettingsButton.BackgroundImage = LanguageConversionForImagePaths("System.Drawing.Bitmap", "MainSettingsButton", "Normal")
        MainUpdateButton.BackgroundImage = LanguageConversionForImagePaths("System.Drawing.Bitmap", "MainUpdateButton", "Normal")
        MainHistoryButton.BackgroundImage = LanguageConversionForImagePaths("System.Drawing.Bitmap", "MainAdvancedButton", "Normal")
        MainSupportButton.BackgroundImage = LanguageConversionForImagePaths("System.Drawing.Bitmap", "MainSupportButton", "Normal")
    End Sub
    ''' <summary>
    ''' Overwrites FileToDump (append is False) with the uppercase hashes from BuildList, one per
    ''' line and in BuildList index order. The hashtable removes repeats, so two files with the same
    ''' hash give one line. A hash already present in a different case is also written once, since
    ''' every value is uppercased before the check.
    ''' </summary>
    Public Sub DumpFile(ByVal FileToDump As String)
        On Error Resume Next
        Dim BuildListIterator As Integer
        Dim BuildListOutput As New Hashtable
        Dim BuildListWriter As New StreamWriter(FileToDump, False)

        ' Holds the same obj lock that MD5Worker uses when adding, so workers that are still
        ' running can't change BuildList while it is read by index.
        SyncLock obj
            For BuildListIterator = 0 To Form1.LockClass.BuildList.Count - 1
                If ((Not BuildListOutput.ContainsKey(UCase(Form1.LockClass.BuildList.GetByIndex(BuildListIterator))))) Then
                    BuildListWriter.WriteLine(UCase(Form1.LockClass.BuildList.GetByIndex(BuildListIterator)))
                    BuildListOutput.Add(UCase(Form1.LockClass.BuildList.GetByIndex(BuildListIterator)), UCase(Form1.LockClass.BuildList.GetByIndex(BuildListIterator)))
                End If
            Next
        End SyncLock


        BuildListWriter.Close()
        BuildListOutput.Clear()
        BuildListOutput = Nothing
        BuildListWriter = Nothing

    End Sub
    ''' <summary>
    ''' Uploads ScanResultToUpload over HTTP on port 7601 under a random "&lt;number&gt;.dat" name,
    ''' then asks the server on TCP port 7600 to check it. It returns that name once any reply line
    ''' arrives. It returns Nothing if the upload fails, the request can't be written, or the wait
    ''' stops.
    ''' </summary>
    Function UploadAndScan(ByVal ScanResultToUpload As String, ByVal ServerName As String) As String
        Dim UploadFile As Boolean
        Dim MyRandomNumber As Integer
        Dim myClient As TcpClient
        Dim myWriter As StreamWriter
        Dim myReader As StreamReader
        Dim result As String

        MyRandomNumber = GetRandomNumber()
        UploadFile = UploadFileEx(ScanResultToUpload, "http://" + ServerName + ":7601/newuppoint.aspx", "file", MyRandomNumber & ".dat", True)
        If Not UploadFile Then
            Return Nothing
        End If

        myClient = New TcpClient

        myClient.Connect(ServerName, "7600")

        If myClient.Connected = True Then
            Try
                myWriter = New StreamWriter(myClient.GetStream())
                ' The server finds the uploaded file by the same random name that was used in the
                ' upload.
                myWriter.WriteLine("CheckList=" & MyRandomNumber & ".dat")
                myWriter.Flush()
            Catch ex7 As Exception
                myClient.Close()
                Return Nothing
            End Try


            ' Polling with DoEvents keeps the calling thread's window messages pumped while the
            ' server works. A set StopScan, or a minute without a reply (as ScanSingleFile waits),
            ' returns Nothing from inside the wait.
            Dim ReplyTime As Stopwatch = Stopwatch.StartNew()
            Do
                Thread.Sleep(3)
                Application.DoEvents()
                If myClient.Available <> "0" Then
                    myReader = New StreamReader(myClient.GetStream())
                    result = myReader.ReadLine

                    ' Any reply line ends the wait; "ListDone" is not treated differently from
                    ' other text.
                    If result = "ListDone" Then
                        Exit Do
                    End If
                    Exit Do
                End If

                If StopScan = True OrElse ReplyTime.ElapsedMilliseconds > 60000 Then
                    myClient.Close()
                    Return Nothing
                End If
                Thread.Sleep(5)
                Application.DoEvents()

            Loop
        End If
        ' When Connected is False the wait is skipped and the file name is still returned.
        myClient.Close()

        Return MyRandomNumber & ".dat"

    End Function
    ''' <summary>
    ''' This runs on a pool thread, once per queued file. Every path must reach ItemDone so
    ''' ThreadsComplete is counted and the MD5Locker slot is given back.
    ''' </summary>
    Public Sub MD5Worker(ByVal stateInfo As Object)

        ' Errors resume at the next statement instead of leaving the sub, so a failing step falls
        ' through and control still reaches ItemDone to count the item and release the slot.
        On Error Resume Next
        Dim MyDataHolder As DataHolder = CType(stateInfo, DataHolder)
        Dim FileExt As String
        Dim MD5thisFile As String
        Dim ScanThisFile As String
        Dim MyReader As StreamReader
        Dim PosCheck As Integer
        Dim FirstScanFile As String
        Dim Result As Int32
        Dim Result2 As Int32
        ScanThisFile = MyDataHolder.Data

        System.Windows.Forms.Control.CheckForIllegalCrossThreadCalls = False


        MD5thisFile = MD5_ver2.MD5File2(ScanThisFile)
        ' A missing hash or the "NOFILE" result skips both the cookie check and BuildList, but the
        ' item is still counted as done.
        If MD5thisFile = Nothing Then GoTo ItemDone

        If MD5thisFile = "NOFILE" Then
            GoTo ItemDone
        End If


        FileExt = Path.GetExtension(UCase(ScanThisFile))

        FirstScanFile = ""

        ' Cookie files are read whole as ASCII and uppercased, then searched for each
        ' TrackingCookies entry from index 1 through Count. A match on an empty file is ignored.
        If (InStr(UCase(ScanThisFile), "\COOKIE")) <> 0 Then
            MyReader = New StreamReader(ScanThisFile, System.Text.Encoding.ASCII)
            FirstScanFile = UCase(MyReader.ReadToEnd())
            MyReader.Close()
            MyReader = Nothing

            For PosCheck = 1 To TrackingCookies.Count
                If (InStr(FirstScanFile, CType(Form1.TrackingCookies(PosCheck), String)) <> 0) And (FirstScanFile <> "") Then
                    ' Files with the .DAT extension are never reported as tracking cookies, even
                    ' when their contents match.
                    If UCase(Path.GetExtension(UCase(ScanThisFile))) <> ".DAT" Then
                        If (InStr(UCase(ScanThisFile), "index.dat") <> 0) Then GoTo SkipExitIf

                        ' A threat record joins five fields with "!*!": the localized "Tracking
                        ' Cookie", the localized "Remove" action, the file name, the directory,
                        ' and "1". The Contains check means a second match in the same file adds
                        ' nothing and CookieCount is not raised again.
                        If Not ThreatsArray.Contains(LanguageConversionForImagePaths("System.String", "Tracking Cookie", "") & "!*!" & LanguageConversionForImagePaths("System.String", "Remove", "") & "!*!" & Path.GetFileName(ScanThisFile) & "!*!" & Path.GetDirectoryName(ScanThisFile) & "!*!" & "1") Then

                            ThreatsArray.Add(LanguageConversionForImagePaths("System.String", "Tracking Cookie", "") & "!*!" & LanguageConversionForImagePaths("System.String", "Remove", "") & "!*!" & Path.GetFileName(ScanThisFile) & "!*!" & Path.GetDirectoryName(ScanThisFile) & "!*!" & "1", LanguageConversionForImagePaths("System.String", "Tracking Cookie", "") & "!*!" & LanguageConversionForImagePaths("System.String", "Remove", "") & "!*!" & Path.GetFileName(ScanThisFile) & "!*!" & Path.GetDirectoryName(ScanThisFile) & "!*!" & "1")
                            System.Threading.Interlocked.Increment(CookieCount)
                            ' After the first new record, the remaining patterns are skipped and
                            ' the file goes on to BuildList like any other.
                            GoTo SkipExitIf
                        End If
                    End If
                End If
            Next
        End If
SkipExitIf:

        SyncLock obj
            ' BuildList is keyed by path, compared without case, with the uppercase hash as its
            ' value. The Contains check keeps a repeated path from throwing in Add.
            If Form1.LockClass.BuildList.Contains(UCase(ScanThisFile)) = False Then
                Form1.LockClass.BuildList.Add(ScanThisFile, UCase(MD5thisFile))
            End If
        End SyncLock

ItemDone:
        ' Paired with the SpawnedThreads increment made before queuing; FileScanThread compares
        ' the two to know when work has finished.
        System.Threading.Interlocked.Increment(ThreadsComplete)
        MyDataHolder = Nothing
        MD5thisFile = Nothing

        MD5Locker.Release()

    End Sub
    ''' <summary>
    ''' Queues each path in BuildList to ScanWorker, one at a time, then waits for the queued work
    ''' to finish. It stops early on StopScan or after about 60000 ms of counted waiting.
    ''' </summary>
    Public Sub FileScanThread()

        On Error Resume Next
        Dim BuildListIterator As Integer
        Dim WaitedMs As Integer

        TheStatus.Text = "Deep Scanning Files"

        ' Resetting both counters means the final wait counts only the ScanWorker items queued
        ' below, not the earlier hashing jobs.
        ThreadsComplete = 0
        SpawnedThreads = 0
        OnCount = 0
        ' The progress maximum is the BuildList size at this moment; the For bound is also read
        ' once, so entries added later are not scanned.
        ScanProgress.MaxValue = LockClass.BuildList.Count
        FirstRunForm.TheMax = LockClass.BuildList.Count
        ScanProgress.Value = 0

        For BuildListIterator = 0 To Form1.LockClass.BuildList.Count - 1

            If StopScan = True Then
                Exit For

            End If


            Do While PauseScan = True
                Application.DoEvents()
                System.Threading.Thread.Sleep(5)
                ShowScanningPaused()
            Loop

            System.Threading.Interlocked.Increment(SpawnedThreads)
            Dim x As New DataHolder
            x.Data = Form1.LockClass.BuildList.GetKey(BuildListIterator)
            Form1.OnFile = x.Data.ToString
            OnCount = OnCount + 1
            System.Threading.ThreadPool.QueueUserWorkItem(New WaitCallback(AddressOf ScanWorker), x)
            ' After queuing each file, the loop blocks on ScanLocker until it is signalled, which
            ' limits how far queuing runs ahead of the scan workers.
            ScanLocker.WaitOne()

        Next

        ' Waits until every queued item has reported completion by way of ThreadsComplete.
        While SpawnedThreads <> ThreadsComplete


            System.Threading.Thread.Sleep(5)
            Application.DoEvents()

            ' WaitedMs counts only these 5 ms sleeps, so the limit is 12000 passes. Time spent in
            ' DoEvents or while paused is not counted, so the real wait can be longer than 60
            ' seconds.
            WaitedMs = WaitedMs + 5

            If WaitedMs > 60000 Then
                Exit Sub
            End If

            If StopScan = True Then Exit Sub

            ' While paused, DoEvents keeps the window responsive and WaitedMs does not grow, so a
            ' pause does not use up the timeout.
            Do While PauseScan = True
                Application.DoEvents()
                System.Threading.Thread.Sleep(5)
                ShowScanningPaused()
            Loop

        End While

    End Sub
End Class
