Imports System.IO
Imports System.Threading
Imports System.Runtime.Remoting
Imports System.Runtime.Remoting.Channels
Imports System.Runtime.Remoting.Channels.Ipc
Imports IPC.Common

Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    Private Sub Form1_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        Dim IsFirstInstance As Boolean
        m_UniqueIdentifier = "Global\" & Application.ProductName
        m_Mutex = New Mutex(True, m_UniqueIdentifier, IsFirstInstance)
        If Not IsFirstInstance Then End

        InstallDirIS = Application.StartupPath & "\"
        TheIPCName = Process.GetCurrentProcess.Id.ToString
        obj = New LockClass
        MD5Locker = New Semaphore(3, 3)
        ScanLocker = New Semaphore(3, 3)
        FilesToScan = New Collection
        TempCollection = New Collection

        CleanupRebootDeletes()
        BuildSetupGrid()
        LoadAllSettings()
        FirstRun()
        ' Started with a folder (the right-click command rc.exe "%1"): scan that folder.
        If My.Application.CommandLineArgs.Count > 0 AndAlso Directory.Exists(My.Application.CommandLineArgs(0)) Then
            ScanTheseFolders = My.Application.CommandLineArgs(0)
            RightClickScan = True
            BeginInvoke(New MethodInvoker(AddressOf FolderScanOnDemand))
        End If
    End Sub

    ''' <summary>
    ''' Queues every file under startDirectory that GetNumFiles counted for hashing by MD5Worker,
    ''' with the same size, type and compression rules. Small cookies were queued by GetNumFiles.
    ''' </summary>
    Private Sub Search(ByVal startDirectory As String, ByVal recursiveSearch As Boolean, ByVal ScanCompressedFiles As Boolean, ByVal ScanExecutablesOnly As Boolean, ByVal ScanExclusions As Hashtable)
        Try
            For Each File As String In Directory.GetFiles(startDirectory, "*.*")
                If StopScan = True Then Exit Sub
                Do While PauseScan = True
                    Application.DoEvents()
                    Thread.Sleep(5)
                    ShowScanningPaused()
                Loop

                Dim FileExt As String = LCase(Path.GetExtension(File))
                Dim FileLength As Long = New FileInfo(File).Length
                If InStr(UCase(File), "\QUARANTINE\") <> 0 And FileExt = ".qar" Then Continue For
                If InStr(UCase(File), "\COOKIE") <> 0 And (FileLength < 2548576 Or RightClickScan = True And FileLength < RightClickScanSize) Then Continue For
                If ScanExecutablesOnly = True And Not ExecutableFiles.ContainsKey(FileExt) Then Continue For
                If Not (FileLength < If(ScanExecutablesOnly, 2548576, 8048576) Or RightClickScan = True And FileLength < RightClickScanSize) Then Continue For
                If ScanCompressedFiles = False And (FileExt = ".rar" Or FileExt = ".zip" Or FileExt = ".7z" Or FileExt = ".ace" Or FileExt = ".tar") Then Continue For

                MD5Locker.WaitOne()
                Dim x As New DataHolder
                x.Data = File
                Interlocked.Increment(SpawnedThreads)
                ThreadPool.QueueUserWorkItem(New WaitCallback(AddressOf MD5Worker), x)
                Form1.OnFile = File
                OnCount = OnCount + 1
            Next
        Catch ex As Exception
        End Try

        If Not recursiveSearch Then Exit Sub
        Try
            For Each Dir As String In Directory.GetDirectories(startDirectory)
                Search(Dir, recursiveSearch, ScanCompressedFiles, ScanExecutablesOnly, ScanExclusions)
            Next
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Shows the update progress and its Cancel button on the Updates panel.
    ''' </summary>
    Private Sub ShowUpdate()
        AnimateUpdate = True
        UpdateStatus.Value = 0
        UpdateStatus.Visible = True
        CancelUpdates.Visible = True
    End Sub

    Private Sub StopUpdate()
        AnimateUpdate = False
        UpdateStatus.Value = 0
        UpdateStatus.Visible = False
        CancelUpdates.Visible = False
    End Sub

    Public Sub SetupLangFolders()
        Directory.CreateDirectory(InstallDirIS & "es")
    End Sub

    ''' <summary>
    ''' Serves this program's MiddleMan to the service on its own port and points MiddleManSend at
    ''' the service's MiddleMan. Every request carries TheIPCName, so the service knows where to answer.
    ''' </summary>
    Public Shared Sub SetupIPCServer()
        On Error Resume Next
        Dim props As IDictionary = New Hashtable()
        props.Add("authorizedGroup", GetEveryoneName.GetEveryoneGroupName())
        props.Add("exclusiveAddressUse", "false")
        props.Add("portName", "bps_comm_pipe_comm_rec" & TheIPCName)
        RemotingConfiguration.RegisterWellKnownServiceType(GetType(MiddleMan), "MiddleMan.rem", WellKnownObjectMode.SingleCall)
        MiddleManSend = CType(Activator.GetObject(GetType(IMiddleman), "ipc://bps_comm_pipe_comm/MiddleMan.rem"), IMiddleman)
        channel = New IpcChannel(props, New BinaryClientFormatterSinkProvider(), New BinaryServerFormatterSinkProvider())
        ChannelServices.RegisterChannel(channel, False)
    End Sub

    ''' <summary>
    ''' Links to the service once, then shows each notice MiddleMan.ShowNotify left in NotifiedInfo
    ''' ("title^program") in BlockedItemForm; a blocked program's notice offers Allow and Deny.
    ''' </summary>
    Private Sub CheckIPC_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles CheckIPC.Tick
        On Error Resume Next
        If IPCCheck = True Then
            IPCCheck = False
            SetupIPCServer()
        End If
        If NotifiedInfo = Nothing Or BlockedItemForm.Visible = True Then Exit Sub
        Dim Notice As String() = Split(NotifiedInfo, "^")
        NotifiedInfo = Nothing
        Dim WasBlocked As Boolean = Notice(0) = LanguageConversionForImagePaths("System.String", "Application Blocked", "")
        BlockedItemForm.Close()
        BlockedItemForm.Show()
        With BlockedItemForm
            .NotifiedHappened.Text = Notice(0)
            .NotifyTextCaption.Text = Notice(1)
            .PublisherTxt.Text = PublisherTxtVar
            .DescriptionTxt.Text = DescriptionTxtVar
            .LocationHolder.Text = LocationTxtVar
            .HashHolder.Text = HashTxtVar
            .CommandLineHolder.Text = TheCommandLine
            If PublisherTxtVar = LanguageConversionForImagePaths("System.String", "Invalid Certificate!", "") Then .RiskLabel.Text = "Invalid Certificate"
            .RiskLabel.Visible = WasBlocked
            .AllowAppNotify.Visible = WasBlocked
            .DenyAppNotify.Visible = WasBlocked
            .NetAttackLabel.Visible = PublisherTxtVar = "NetworkAttackBlocked"
            .VulnStop.Visible = PublisherTxtVar = "VulnAttackBlocked"
        End With
        HideNF.Enabled = False
        HideNF.Enabled = True
    End Sub
End Class
