Imports System.Runtime.InteropServices
Imports Microsoft.Win32
Imports System.ServiceProcess
Imports System.IO
Imports System.Runtime.Remoting
Imports System.Runtime.Remoting.Channels
Imports System.Runtime.Remoting.Channels.Ipc
Imports IPC.Common
Imports System.Text
Imports System.Net
Imports System.Net.Sockets
Imports System.Windows.Forms

Public Class Service1
    Inherits System.ServiceProcess.ServiceBase
#Region " Component Designer generated code "

    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

    'UserService overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    ' The main entry point for the process
    <System.Diagnostics.DebuggerNonUserCode()> _
    <STAThread()> _
    Public Shared Sub Main()
        Dim ServicesToRun() As System.ServiceProcess.ServiceBase
        ServicesToRun = New System.ServiceProcess.ServiceBase() {New Service1}
        System.ServiceProcess.ServiceBase.Run(ServicesToRun)
    End Sub

    'Required by the Component Designer
    Private components As System.ComponentModel.IContainer
    Friend WithEvents ConnectivityThread As System.ComponentModel.BackgroundWorker

    'NOTE: The following procedure is required by the Component Designer
    'It can be modified using the Component Designer.  Do not modify it
    'using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.ConnectivityThread = New System.ComponentModel.BackgroundWorker
        Me.ConnectivityThread.WorkerSupportsCancellation = True
        '
        'Service1
        '
        Me.ServiceName = "MelleDor Personal Edition"

    End Sub

#End Region
    Public Shared AllPipes As New Collection
    Public Shared ScanUsing As New Collection 'Scan IP
    Public Shared ScanGateways As New Collection
    Public Shared ScanServers As New Collection 'Scan Number
    Public Shared NumberOfServers As Integer = 2

    Public Shared TheFoundCol As New Collection
    Public Shared TheFoundColRef As New Collection
    Public Shared TheModules As New Collection
    Public Shared TheProcesses As New Collection

    Public Shared AuthString As String = ""
    Public Shared AuthTempString As String = ""
    Public Shared BlockedThisLast As String = ""
    Public Shared BlockedThisLastPath As String = ""
    Public Shared LastCRCReport As String = ""

    Public Shared ReportLastBlockedEXEDesc As String = ""
    Public Shared ReportLastBlockedEXE As String = ""
    Public Shared ReportLastCrc As String = ""

    Public Shared RemoveFromVar As New StringBuilder
    Public Shared CRCRemoveFromBlackVar As New StringBuilder
    Public Shared BlacklistVar As New StringBuilder
    Public Shared CRCBlacklistVar As New StringBuilder
    Public Shared CustomMSGVar As New StringBuilder
    Public Shared CRCCustomMSGVar As New StringBuilder

    Public Shared RemoveFromWhiteVar As New StringBuilder
    Public Shared CRCRemoveFromWhiteVar As New StringBuilder
    Public Shared WhitelistVar As New StringBuilder
    Public Shared CRCWhitelistVar As New StringBuilder

    Public Shared LearnedProcCollection As New Collection
    Public Shared LearnedProcNAMECollection As New Collection
    Public Shared BlackProcCollection As New Collection
    Public Shared BlackNameProcCollection As New Collection

    Public Shared BCRCCustom As New Collection
    Public Shared BCustom As New Collection

    Public Shared HomeUpdatesLocation As String = "http://gw1.example:7000"
#Region "API Stuff"


    Public Enum MoveFileFlags As UInteger
        ''' <summary>If a file named lpNewFileName exists, the function replaces its contents with those of the file named lpExistingFileName. This value cannot be used if lpNewFileName or lpExistingFileName names a directory.</summary>
        MOVEFILE_REPLACE_EXISTING = 1
        ''' <summary>If the file is to be moved to a different volume, the function simulates the move by using the CopyFile and DeleteFile functions.
        ''' <para>This value cannot be used with MOVEFILE_DELAY_UNTIL_REBOOT.</para></summary>
        MOVEFILE_COPY_ALLOWED = 2
        ''' <summary>The system does not move the file until the operating system is restarted. The system moves the file immediately after AUTOCHK is executed, but before creating any paging files.
        ''' Consequently, this parameter enables the function to delete paging files from previous startups.</summary> <remarks>This value can only be used if the process is in the context of a user who belongs
        ''' to the administrators group or the LocalSystem account.<para></para>This value cannot be used with MOVEFILE_COPY_ALLOWED.</remarks>
        MOVEFILE_DELAY_UNTIL_REBOOT = 4
        ''' <summary>The function does not return until the file has actually been moved on the disk. Setting this value guarantees that a move performed as a copy and delete operation is
        ''' flushed to disk before the function returns. The flush occurs at the end of the copy operation.</summary> <remarks>This value has no effect if MOVEFILE_DELAY_UNTIL_REBOOT is set.</remarks>
        MOVEFILE_WRITE_THROUGH = 8
        ''' <summary>Reserved for future use.</summary>
        MOVEFILE_CREATE_HARDLINK = 16
        ''' <summary>Reserved for future use.</summary>
        MOVEFILE_FAIL_IF_NOT_TRACKABLE = 32
    End Enum
#End Region

    Private Declare Function SetProcessWorkingSetSize Lib "kernel32.dll" Alias "SetProcessWorkingSetSize" (ByVal hProcess As IntPtr, ByVal dwMinimumWorkingSetSize As Int32, ByVal dwMaximumWorkingSetSize As Int32) As Int32

    Public Shared channel As IChannel
    Public ThreadsRunning As Long
    Public Shared TheIPCPipe As String
    Private WindowsDir As String
    Public TimerHasRun As Long
    Private CountToRunAt As Long
    Public CancelScanVar As Boolean

    <DllImport("kernel32", EntryPoint:="FreeLibrary", CallingConvention:=CallingConvention.Cdecl)> _
    Private Shared Function FreeLibrary(ByVal hModule As IntPtr) As Boolean
    End Function

    Private Declare Auto Function CreateService Lib "advapi32.dll" (ByVal hSCManager As IntPtr, ByVal serviceName As String, ByVal displayName As String, ByVal desiredAccess As Int32, ByVal serviceType As Int32, ByVal startType As Int32, ByVal errorcontrol As Int32, ByVal binaryPathName As String, ByVal loadOrderGroup As String, ByVal TagBY As Int32, ByVal dependencides As String, ByVal serviceStartName As String, ByVal password As String) As IntPtr

    Public Declare Function DeleteService Lib "advapi32.dll" (ByVal hService As Int32) As Int32
    Private Declare Auto Function OpenSCManager Lib "advapi32.dll" (ByVal machineName As String, ByVal databaseName As String, ByVal desiredAccess As Int32) As IntPtr

    Public Declare Unicode Function MoveFileEx Lib "kernel32.dll" Alias "MoveFileExW" (<MarshalAs(UnmanagedType.VBByRefStr)> ByRef lpExistingFileName As String, <MarshalAs(UnmanagedType.VBByRefStr)> ByRef lpNewFileName As String, ByVal dwFlags As MoveFileFlags) As Integer

    Private Declare Function GetModuleHandle Lib "kernel32.dll" Alias "GetModuleHandleA" _
      (ByVal lpModuleName As String) As Integer

    Public StopScan As Boolean
    Public Shared ScanIsRunning As Boolean
    Public Shared Lookupserver As String
    Public Shared MaxRefs As Long
    Public AllCompanies As New Collection
    Public TheFound As New Collection
    Public Shared ListOn As String
    Public Shared TempThreadRunning As Boolean
    Public Shared ReportBlocked As Integer
    Public Shared ReportLearned As Integer

    Public Const ALL_SESSIONS As Integer = -19
    Public Const CURRENT_SESSION As Integer = -20
    Public Const CURRENT_USER As Integer = -21
    Public Const SYSTEM_PROCESSES As Integer = 16
    Public Const CURRENT_PROCESS As Integer = 8

    Public Shared IsInjected As Boolean
    Public Shared InstallDirIS As String
    Public Shared CurrentMode As String
    Public Shared BlockedProcsNum As Long
    Public Shared HashBack As String
    Private Shared HashLock As New Object
    Public Shared FileSent As Boolean
    Public Shared LearnedProcsNum As Long
    Public Shared MiddleManRec As IMiddleman
    Public Shared MiddleManSend As IMiddleman

    Dim VersionInfo As FileVersionInfo
    Public Shared AmUpdating As Boolean
    Public Shared CheckForConnectivity As Boolean
    Public ProgramFilesVar As String
    Public WindowsDirVar As String
    Public Shared InStartup As Boolean
    Private TheWait As Long
    Private proc As ImportedFunctions.IPCDelegate = New ImportedFunctions.IPCDelegate(AddressOf TheRealCallback)
    Private proc2 As ImportedFunctions.IPCDelegate = New ImportedFunctions.IPCDelegate(AddressOf TheRealCallback2)
    Private WideCallback As ImportedFunctions.IPCDelegate = New ImportedFunctions.IPCDelegate(AddressOf WideBack)
    Public Shared WidePath As String

    Public Sub MainStartupThread()

        On Error Resume Next
        Dim BlackProcsNameCollection As Collection
        Dim AllHash As Collection
        Dim TempStr As String
        Dim regKey As Microsoft.Win32.RegistryKey
        Dim strRegistryKey As String
        Dim InstalledProcsNames As Collection
        Dim InstalledApps As Collection
        Dim MYlog As EventLog

        If InStartup Then
            Exit Sub
        End If
        InStartup = True
        If InstallDirIS = "" Or InstallDirIS = Nothing Then
            InstallDirIS = Application.StartupPath & "\"
        End If
        If System.IO.File.Exists(InstallDirIS & "capicom.dll") = False Then 'not found
            DownloadChunksNoPbar(HomeUpdatesLocation & "/capicom.dll", InstallDirIS & "capicom.dll")
        End If
        UpdateServicePrivs()
        ChangeDCOMPerms()
        Dim SystemDrive As String = Nothing
        Dim WinDir As String = Environment.GetEnvironmentVariable("WINDIR")
        SystemDrive = Mid(WinDir, 1, 2)
        SetAcl(Mid(InstallDirIS, 1, Len(InstallDirIS) - 1))
        SetAcl(InstallDirIS & "\Updates")
        SetAcl(InstallDirIS & "Quarantine")
        SetAcl(InstallDirIS & "Quarantine\Cleanup")
        LoadIniSettings()
        SetupLangFolders()

        ProgramFilesVar = Mid(Environment.GetEnvironmentVariable("PROGRAMFILES"), 4, Len(Environment.GetEnvironmentVariable("PROGRAMFILES")))
        WindowsDirVar = Mid(Environment.GetEnvironmentVariable("SYSTEMROOT"), 4, Len(Environment.GetEnvironmentVariable("SYSTEMROOT")))
        Dim WhiteIniFileName As String
        Dim WhiteReader As StreamReader
        Dim ProcsNIniFileName As String
        Dim ProcsNReader As StreamReader
        Dim IniFileName As String
        Dim BLReader As StreamReader
        Dim TEMPStrBX As String
        Dim BEXReader As StreamReader
        If Directory.Exists(SystemDrive & "\" & ProgramFilesVar & " (x86)\") Then
            Registry.LocalMachine.OpenSubKey("SOFTWARE\Microsoft\Windows\CurrentVersion\Run", True).DeleteValue("MelleDor Personal Edition")
            strRegistryKey = "SOFTWARE\Wow6432Node\Microsoft\Windows\CurrentVersion\Run"
            regKey = Microsoft.Win32.Registry.LocalMachine.OpenSubKey(strRegistryKey, True)
            regKey.SetValue("MelleDor Personal Edition", """" & SystemDrive & "\" & ProgramFilesVar & " (x86)\MelleDor Security\MelleDor Personal\melledor.exe""")
            regKey.Close()
        Else
            strRegistryKey = "SOFTWARE\Microsoft\Windows\CurrentVersion\Run"
            regKey = Microsoft.Win32.Registry.LocalMachine.OpenSubKey(strRegistryKey, True)
            regKey.SetValue("MelleDor Personal Edition", """" & SystemDrive & "\" & ProgramFilesVar & "\MelleDor Security\MelleDor Personal\melledor.exe""")
            regKey.Close()
        End If
        SetupIPCSender()
        SetupIPCServer()
        Dim strIPCName As String
        Select Case BitDepth64_32.GetBitDepth
            Case 64
                strIPCName = "CheckRequest" & vbNullChar
                CreateIPC(strIPCName, proc)
            Case Else
                strIPCName = "CheckRequestW" & vbNullChar
                CreateIpcQueue(strIPCName, WideCallback)
                strIPCName = "CheckRequest" & vbNullChar
                CreateIpcQueue(strIPCName, proc)
        End Select

        'Load blacklists
        AllHash = New Collection
        AllHash = BlackProcCollection

        InstalledApps = New Collection
        InstalledApps = LearnedProcCollection
        InstalledApps.Clear()
        If Dir(InstallDirIS & "bp_a.dat", vbNormal) <> "" Then
            WhiteIniFileName = InstallDirIS & "bp_a.dat"
            WhiteReader = New StreamReader(WhiteIniFileName)
            With WhiteReader
                While .EndOfStream = False
                    TempStr = UCase(WhiteReader.ReadLine)
                    If InstalledApps.Contains(TempStr) = False Then
                        InstalledApps.Add(TempStr, TempStr)
                    End If
                End While
                .Close()
            End With
        End If
        InstalledProcsNames = New Collection
        InstalledProcsNames = LearnedProcNAMECollection

        If Dir(InstallDirIS & "bp_procsn.dat", vbNormal) <> "" Then
            ProcsNIniFileName = InstallDirIS & "bp_procsn.dat"
            ProcsNReader = New StreamReader(ProcsNIniFileName)
            With ProcsNReader
                While .EndOfStream = False
                    TempStr = UCase(ProcsNReader.ReadLine)
                    If InstalledProcsNames.Contains(TempStr) = False Then
                        InstalledProcsNames.Add(TempStr, TempStr)
                    End If
                End While
                .Close()
            End With
        End If
        If Dir(InstallDirIS & "bp_bl.dat", vbNormal) <> "" Then
            IniFileName = InstallDirIS & "bp_bl.dat"
            BLReader = New StreamReader(IniFileName)

            While BLReader.EndOfStream = False
                TempStr = UCase(BLReader.ReadLine)
                If AllHash.Contains(TempStr) = False Then
                    AllHash.Add(TempStr, TempStr)
                End If
            End While
            BLReader.Close()
        End If
        BlackProcsNameCollection = New Collection
        BlackProcsNameCollection = BlackNameProcCollection
        If Dir(InstallDirIS & "bp_bex.dat", vbNormal) <> "" Then
            TEMPStrBX = InstallDirIS & "bp_bex.dat"
            BEXReader = New StreamReader(TEMPStrBX)
            While BEXReader.EndOfStream = False
                TempStr = UCase(BEXReader.ReadLine)
                If BlackProcsNameCollection.Contains(TempStr) = False Then
                    BlackProcsNameCollection.Add(TempStr, TempStr)
                End If
            End While
            BEXReader.Close()
        End If

        ScanGateways.Clear()
        ScanGateways.Add("gw1.example", "gw1.example")
        ScanGateways.Add("gw2.example", "gw2.example")
        ScanGateways.Add("gw3.example", "gw3.example")
        ScanGateways.Add("gw4.example", "gw4.example")
        ScanGateways.Add("gw5.example", "gw5.example")
        ScanGateways.Add("gw6.example", "gw6.example")
        ScanGateways.Add("gw7.example", "gw7.example")
        ScanGateways.Add("gw8.example", "gw8.example")

        If System.IO.File.Exists(InstallDirIS & "bpold.exe") Then
            System.IO.File.Delete(InstallDirIS & "bpold.exe")
        End If
        SecurityCenterMOD.MelleDorON()
        AddRightClickScanReg()

        Select Case BitDepth64_32.GetBitDepth
            Case 64
                IsInjected = Inject64()
            Case Else
                IsInjected = InjectLibraryA(ALL_SESSIONS, "bp_in.dll", 20000)
        End Select

        SendMessage(TheIPCPipe, "IsInjected=" & IsInjected)
        MYlog = New EventLog
        MYlog.Source = "MelleDor Security"
        ReleaseMemory()
    End Sub
    Public Sub SetupLangFolders()
        Directory.CreateDirectory(InstallDirIS & "es")
    End Sub
    Protected Overrides Sub OnStart(ByVal args() As String)
        On Error Resume Next
        InstallDirIS = Application.StartupPath & "\"

        Dim TSThread As System.Threading.Thread
        TSThread = New System.Threading.Thread(AddressOf MainStartupThread)
        TSThread.Start()
        Exit Sub

    End Sub
    Public Shared Sub SetupIPCServer()
        On Error Resume Next

        Dim binaryClientProv As BinaryClientFormatterSinkProvider
        Dim props As IDictionary = New Hashtable()
        props.Add("authorizedGroup", GetEveryoneName.GetEveryoneGroupName())
        props.Add("exclusiveAddressUse", "false")
        props.Add("portName", "bps_comm_pipe_comm")
        Dim binaryServerProv As New BinaryServerFormatterSinkProvider()
        binaryClientProv = New BinaryClientFormatterSinkProvider()
        RemotingConfiguration.RegisterWellKnownServiceType(GetType(MiddleManMOD), "MiddleMan.rem", WellKnownObjectMode.SingleCall)
        channel = New IpcChannel(props, binaryClientProv, binaryServerProv)
        ChannelServices.UnregisterChannel(channel)
        ChannelServices.RegisterChannel(channel, False)


    End Sub
    Public Shared Sub SetupIPCSender()
        On Error Resume Next

        Dim result As Object = Activator.GetObject(GetType(IMiddleman), "ipc://bps_comm_pipe_comm_rec/MiddleMan.rem")
        MiddleManRec = CType(result, IMiddleman)

    End Sub
    Private Sub ChangeDCOMPerms()
        On Error Resume Next

        Registry.ClassesRoot.OpenSubKey("AppID\{3050f4d8-98B5-11CF-BB82-00AA00BDCE0B}", True).SetValue("ActivateAtStorage", "Y")
        Registry.ClassesRoot.Close()
        Registry.ClassesRoot.OpenSubKey("CLSID\{3050f4d8-98B5-11CF-BB82-00AA00BDCE0B}", True).DeleteSubKey("LocalServer32")
        Registry.ClassesRoot.Close()
    End Sub
    Private Sub UpdateServicePrivs()
        On Error Resume Next

        Dim regLocalMachine As RegistryKey = Registry.LocalMachine
        Dim subKey As RegistryKey = regLocalMachine.OpenSubKey("SYSTEM\CurrentControlSet\Services\MelleDor Personal Edition", True)
        ' If they key was not there, then we create it
        If subKey Is Nothing Then
            subKey = regLocalMachine.CreateSubKey("SYSTEM\CurrentControlSet\Services\MelleDor Personal Edition")
        End If

        Dim PriviledgesRequired As String() = {"SeShutdownPrivilege", "SeProfileSingleProcessPrivilege", "SeSystemProfilePrivilege", "SeLoadDriverPrivilege", "SeTakeOwnershipPrivilege", "SeIncreaseQuotaPrivilege", "SeLockMemoryPrivilege", "SeLockMemoryPrivilege", "SeAssignPrimaryTokenPrivilege", "SeAuditPrivilege", "SeChangeNotifyPrivilege", "SeCreateGlobalPrivilege", "SeIncreaseQuotaPrivilege", "SeDebugPrivilege", "SeImpersonatePrivilege", "SeBackupPrivilege", "SeSecurityPrivilege"}

        subKey.DeleteValue("RequiredPrivileges")
        subKey.SetValue("RequiredPrivileges", PriviledgesRequired, RegistryValueKind.MultiString)
        subKey.Close()
        regLocalMachine.Close()
    End Sub
    Public Function DownloadChunksNoPbar(ByVal sURL As String, ByVal Filename As String) As Boolean
        If Dir(Filename, vbNormal) <> "" Then
            Kill(Filename)
        End If
        Dim Fs As New FileStream(Filename, FileMode.Create) 'open write stream

        Dim sBuffer(999) As [Byte]
        Dim iBytesRead As Integer

        Dim strservername As String = Nothing
        Dim DLresponse As HttpWebResponse = Nothing

        Try
            Dim DLrequest As HttpWebRequest = WebRequest.Create(sURL)
            DLresponse = DLrequest.GetResponse()
            Dim dlStream As Stream = DLresponse.GetResponseStream()

            Do
                iBytesRead = dlStream.Read(sBuffer, 0, 1000) 'get chunk
                Fs.Write(sBuffer, 0, iBytesRead) 'write chunk
                Application.DoEvents()
            Loop While Not iBytesRead = 0 'loop untill done

            dlStream.Close()
            DLresponse.Close()
            Fs.Close() 'close write stream
            Return True

        Catch
            If DLresponse IsNot Nothing Then DLresponse.Close()
            Fs.Close()
            File.Delete(Filename)
            Return False
        End Try

    End Function
    Public Function RenameSubKey(ByVal parentKey As RegistryKey, ByVal subKeyName As String, ByVal NewSubKeyName As String) As Boolean
        CopyKey(parentKey, subKeyName, NewSubKeyName)
        parentKey.DeleteSubKeyTree(subKeyName)
        Return True
    End Function
    Public Function CopyKey(ByVal parentKey As RegistryKey, ByVal keyNameToCopy As String, ByVal NewKeyName As String) As Boolean

        'Create a new subkey below the parentKey
        Dim destinationKey As RegistryKey = parentKey.CreateSubKey(NewKeyName)

        'recurively copy the subkeys and values.
        Dim sourceKey As RegistryKey = parentKey.OpenSubKey(keyNameToCopy)
        RecurseCopyKey(sourceKey, destinationKey)

        Return True

    End Function

    Private Sub RecurseCopyKey(ByVal sourceKey As RegistryKey, ByVal destinationKey As RegistryKey)

        'copy all of this key's values to the destination key
        For Each valueName As String In sourceKey.GetValueNames()

            Dim objValue As Object = sourceKey.GetValue(valueName)
            Dim valKind As RegistryValueKind = sourceKey.GetValueKind(valueName)
            destinationKey.SetValue(valueName, objValue, valKind)

        Next valueName
        'for every subKey, create a new subkey in destinationKey 
        'and copy its contents via recursive call to this method
        For Each sourceSubkeyName As String In sourceKey.GetSubKeyNames()

            Dim sourceSubKey As RegistryKey = sourceKey.OpenSubKey(sourceSubkeyName)
            Dim destSubKey As RegistryKey = destinationKey.CreateSubKey(sourceSubkeyName)
            RecurseCopyKey(sourceSubKey, destSubKey)

        Next sourceSubkeyName
    End Sub
    Public Sub AddRightClickScanReg()
        Dim WhatLangToLoad As String = ""
        Try
            Dim SettingsFile As New IniFile(InstallDirIS & "Settings.ini")
            WhatLangToLoad = SettingsFile.GetString("Scanning", "Exclusions", "English")
        Catch ex As Exception
        End Try

        Try
            Dim SystemDrive As String
            Dim WinDir As String = Environment.GetEnvironmentVariable("WINDIR")
            SystemDrive = Mid(WinDir, 1, 2)
            If Directory.Exists(SystemDrive & "\" & ProgramFilesVar & " (x86)\") Then
                Dim rkApp As RegistryKey = Registry.ClassesRoot
                Dim rkReg As RegistryKey

                If WhatLangToLoad = "English" Or WhatLangToLoad = "" Then
                    Registry.ClassesRoot.CreateSubKey("Folder\shell\Scan with MelleDor Security")
                    rkReg = rkApp.OpenSubKey("Folder\shell\Scan with MelleDor Security", True)
                    rkReg.SetValue("", "Scan with MelleDor Security", RegistryValueKind.String)
                    Registry.ClassesRoot.CreateSubKey("Folder\shell\Scan with MelleDor Security\command")
                    rkReg = rkApp.OpenSubKey("Folder\shell\Scan with MelleDor Security\command", True)
                    rkReg.SetValue("", """" & "C:\" & ProgramFilesVar & " (x86)\MelleDor Security\MelleDor Personal\rc.exe" & """" & " ""%1""")
                    Dim rkApp2 As RegistryKey = Registry.ClassesRoot.OpenSubKey("Folder\shell\Escanear con MelleDor Security", True)
                    rkApp2.DeleteSubKey("command")
                    rkApp2 = Registry.ClassesRoot.OpenSubKey("Folder\shell", True)
                    rkApp2.DeleteSubKey("Escanear con MelleDor Security")
                    rkReg.Close()
                    rkReg.Close()
                End If
                If WhatLangToLoad = "Spanish (LA)" Or WhatLangToLoad = "Spanish (Spain)" Then
                    Registry.ClassesRoot.CreateSubKey("Folder\shell\Escanear con MelleDor Security")
                    rkReg = rkApp.OpenSubKey("Folder\shell\Escanear con MelleDor Security", True)
                    rkReg.SetValue("", "Escanear con MelleDor Security", RegistryValueKind.String)
                    Registry.ClassesRoot.CreateSubKey("Folder\shell\Escanear con MelleDor Security\command")
                    rkReg = rkApp.OpenSubKey("Folder\shell\Escanear con MelleDor Security\command", True)
                    rkReg.SetValue("", """" & "C:\" & ProgramFilesVar & " (x86)\MelleDor Security\MelleDor Personal\rc.exe" & """" & " ""%1""")
                    Dim rkApp2 As RegistryKey = Registry.ClassesRoot.OpenSubKey("Folder\shell\Scan with MelleDor Security", True)
                    rkApp2.DeleteSubKey("command")
                    rkApp2 = Registry.ClassesRoot.OpenSubKey("Folder\shell", True)
                    rkApp2.DeleteSubKey("Scan with MelleDor Security")
                    rkReg.Close()
                    Exit Sub
                End If
            Else
                Dim rkApp As RegistryKey = Registry.ClassesRoot
                Dim rkReg As RegistryKey

                If WhatLangToLoad = "English" Or WhatLangToLoad = "" Then
                    Registry.ClassesRoot.CreateSubKey("Folder\shell\Scan with MelleDor Security")
                    rkReg = rkApp.OpenSubKey("Folder\shell\Scan with MelleDor Security", True)
                    rkReg.SetValue("", "Scan with MelleDor Security", RegistryValueKind.String)
                    Registry.ClassesRoot.CreateSubKey("Folder\shell\Scan with MelleDor Security\command")
                    rkReg = rkApp.OpenSubKey("Folder\shell\Scan with MelleDor Security\command", True)
                    rkReg.SetValue("", """" & "C:\" & ProgramFilesVar & "\MelleDor Security\MelleDor Personal\rc.exe" & """" & " ""%1""")
                    Dim rkApp2 As RegistryKey = Registry.ClassesRoot.OpenSubKey("Folder\shell\Escanear con MelleDor Security", True)
                    rkApp2.DeleteSubKey("command")
                    rkApp2 = Registry.ClassesRoot.OpenSubKey("Folder\shell", True)
                    rkApp2.DeleteSubKey("Escanear con MelleDor Security")
                    rkReg.Close()
                    rkReg.Close()
                End If
                If WhatLangToLoad = "Spanish (LA)" Or WhatLangToLoad = "Spanish (Spain)" Then
                    Registry.ClassesRoot.CreateSubKey("Folder\shell\Escanear con MelleDor Security")
                    rkReg = rkApp.OpenSubKey("Folder\shell\Escanear con MelleDor Security", True)
                    rkReg.SetValue("", "Escanear con MelleDor Security", RegistryValueKind.String)
                    Registry.ClassesRoot.CreateSubKey("Folder\shell\Escanear con MelleDor Security\command")
                    rkReg = rkApp.OpenSubKey("Folder\shell\Escanear con MelleDor Security\command", True)
                    rkReg.SetValue("", """" & "C:\" & ProgramFilesVar & "\MelleDor Security\MelleDor Personal\rc.exe" & """" & " ""%1""")
                    Dim rkApp2 As RegistryKey = Registry.ClassesRoot.OpenSubKey("Folder\shell\Scan with MelleDor Security", True)
                    rkApp2.DeleteSubKey("command")
                    rkApp2 = Registry.ClassesRoot.OpenSubKey("Folder\shell", True)
                    rkApp2.DeleteSubKey("Scan with MelleDor Security")
                    rkReg.Close()
                End If
            End If

        Catch ex As Exception
        End Try

    End Sub
    Friend Sub ReleaseMemory()
        Try
            GC.Collect()
            GC.WaitForPendingFinalizers()

            If (Environment.OSVersion.Platform() = PlatformID.Win32NT) Then
                SetProcessWorkingSetSize(Process.GetCurrentProcess.Handle, -1, -1)
            End If

        Catch
        End Try
    End Sub
    Public Function SetAcl(ByVal ThePath) As Boolean
        On Error Resume Next

        Dim theACL As System.Security.AccessControl.FileSystemAccessRule
        Dim controlFlags As System.Security.AccessControl.FileSystemRights
        Dim inheritFilesFlags As System.Security.AccessControl.InheritanceFlags
        controlFlags = 0
        controlFlags = System.Security.AccessControl.FileSystemRights.FullControl
        theACL = New System.Security.AccessControl.FileSystemAccessRule(GetEveryoneName.GetEveryoneGroupName(), controlFlags, System.Security.AccessControl.InheritanceFlags.None, _
            System.Security.AccessControl.PropagationFlags.NoPropagateInherit, _
            System.Security.AccessControl.AccessControlType.Allow)
        Dim folderInfo As New System.IO.DirectoryInfo(ThePath)

        Dim security As System.Security.AccessControl.DirectorySecurity = folderInfo.GetAccessControl(System.Security.AccessControl.AccessControlSections.Access)
        Dim bolModified As Boolean = False
        security.ModifyAccessRule(System.Security.AccessControl.AccessControlModification.Set, theACL, bolModified)
        ' If modification failed... then return false
        If bolModified = False Then

            Return False
        End If

        ' Now set the new access rule as inheritable for sub folders
        inheritFilesFlags = System.Security.AccessControl.InheritanceFlags.ObjectInherit
        inheritFilesFlags = System.Security.AccessControl.InheritanceFlags.ContainerInherit Or System.Security.AccessControl.InheritanceFlags.ObjectInherit
        theACL = New System.Security.AccessControl.FileSystemAccessRule(GetEveryoneName.GetEveryoneGroupName(), controlFlags, inheritFilesFlags, _
            System.Security.AccessControl.PropagationFlags.InheritOnly, _
            System.Security.AccessControl.AccessControlType.Allow)
        bolModified = False
        security.ModifyAccessRule(System.Security.AccessControl.AccessControlModification.Add, theACL, bolModified)
        ' If modification failed... then return false
        If bolModified = False Then

            Return False
        End If
        folderInfo.SetAccessControl(security)

        Return True
    End Function
    Public Shared Sub SendMessage(ByVal TheChannel As String, ByVal TheMsg As String)
        On Error Resume Next
        Dim COUNTER As Integer
        If InStr(TheMsg, "!*!Blocked") > 0 Or InStr(TheMsg, "!*!Silent") > 0 Or InStr(TheMsg, "!*!Learned") > 0 Or InStr(TheMsg, "SettingsUpdate=") > 0 Then
            For COUNTER = 1 To AllPipes.Count
                MiddleManRec = CType(Activator.GetObject(GetType(IMiddleman), "ipc://bps_comm_pipe_comm_rec" & AllPipes.Item(COUNTER).ToString & "/MiddleMan.rem"), IMiddleman)
                MiddleManRec.SetText(TheMsg)
            Next
        Else
            MiddleManRec = CType(Activator.GetObject(GetType(IMiddleman), "ipc://bps_comm_pipe_comm_rec" & TheChannel & "/MiddleMan.rem"), IMiddleman)
            MiddleManRec.SetText(TheMsg)
        End If
    End Sub
    Public Function WideBack(ByVal IPCname As String _
                                , ByVal messageBuf As Integer _
                                , ByVal messageLen As Integer _
                                , ByVal answerBuf As Integer _
                                , ByVal answerLen As Integer) As Integer

        Dim messageSbuf As String
        If IsNumeric(messageBuf) = False Then
            Exit Function
        End If

        If messageLen <> 1000 Then
            Exit Function
        End If

        messageSbuf = Marshal.PtrToStringUni(messageBuf)
        WidePath = Replace(LTrim(RTrim(messageSbuf)), """", Nothing)

    End Function

    Public Function TheRealCallback(ByVal IPCname As String _
                                    , ByVal messageBuf As Integer _
                                    , ByVal messageLen As Integer _
                                    , ByVal answerBuf As Integer _
                                    , ByVal answerLen As Integer) As Integer

        On Error Resume Next

        Dim messageSbuf As String
        Dim TempBufer As String

        If IsNumeric(messageBuf) = False Then
            Exit Function
        End If

        If messageLen <> 1000 Then
            Exit Function
        End If

        TempBufer = ""
        If BitDepth64_32.GetBitDepth = 64 Then
            TempBufer = Marshal.PtrToStringUni(messageBuf)
        Else
            TempBufer = Marshal.PtrToStringAnsi(messageBuf)
        End If

        messageSbuf = TempBufer.Substring(0, TempBufer.Length)
        Dim oThread As System.Threading.Thread
        oThread = New System.Threading.Thread(AddressOf OwnThread)
        oThread.Name = messageSbuf
        oThread.Start()

    End Function
    Public Function TheRealCallback2(ByVal IPCname As String _
                              , ByVal messageBuf As Integer _
                              , ByVal messageLen As Integer _
                              , ByVal answerBuf As Integer _
                              , ByVal answerLen As Integer) As Integer
        On Error Resume Next

        Dim oThread As System.Threading.Thread
        oThread = New System.Threading.Thread(AddressOf CleanThisIPC)
        oThread.Name = IPCname
        oThread.Start()

    End Function
    Public Function FixWide(ByVal ProcToRun As String) As String
        If Len(ProcToRun) = Len(WidePath) Then
            Return Replace(LTrim(RTrim(WidePath)), """", Nothing)
        Else
            Return ProcToRun
        End If
    End Function
    Public Sub CleanThisIPC()
        On Error Resume Next
        System.Threading.Thread.Sleep(2000)
        Dim MeIPCName As String = System.Threading.Thread.CurrentThread.Name
        Select Case BitDepth64_32.GetBitDepth
            Case 64
                DestroyIPC(MeIPCName)
            Case Else
                DestroyIpcQueue(MeIPCName)
        End Select
    End Sub
    Public Sub OwnThread()
        On Error Resume Next
        Control.CheckForIllegalCrossThreadCalls = False
        Dim BlackNamesProcCollection As Collection
        Dim BlackProcCollection As Collection
        Dim CRCFromDisk As String
        Dim strProcessName As String
        strProcessName = System.Threading.Thread.CurrentThread.Name
        strProcessName = LTrim(strProcessName)
        strProcessName = RTrim(strProcessName)
        Dim CRCAll6 As String
        Dim SpecialThread As String
        Dim CheckForDelay As Boolean
        Dim TheCurrentDescription As String
        Dim ParentProcs As String
        Dim LearnedProcsNameCollection As Collection
        Dim LearnedHashes As Collection
        Dim ListAppsPath As String
        Dim TheReg2 As Collection
        Dim IsHiddenOS As Boolean
        Dim RequestFields As String()
        Dim IPCName As String
        Dim TheCMD As String
        Dim ParentProcsName As String
        Dim CommandLine As String = Nothing
        IPCName = Nothing
        TheCMD = Nothing
        CRCAll6 = Nothing
        CRCFromDisk = Nothing
        Dim TheFullDescription As String = ""
        TheCurrentDescription = ""
        ParentProcs = ""
        Dim ReportedHash As String = ""
        IsHiddenOS = False
        Dim PathOFName As String
        Dim SessionId As String = ""
        ListAppsPath = Nothing
        TheReg2 = Nothing
        CheckForDelay = False
        RequestFields = Split(System.Threading.Thread.CurrentThread.Name, "!*!")
        PathOFName = UCase(RequestFields(1))
        ParentProcsName = RequestFields(0)
        IPCName = RequestFields(2)
        PathOFName = LTrim(RTrim(Replace(PathOFName, """", Nothing)))
        If UBound(RequestFields) > 6 Then
            SpecialThread = RequestFields(7).ToString
        Else
            SpecialThread = "0"
        End If

        If UBound(RequestFields) > 5 Then
            SessionId = RequestFields(6).ToString
        End If
        TheCMD = RequestFields(3)
        PathOFName = RTrim(LTrim(Replace(UCase(PathOFName), """", Nothing)))
        If File.Exists(PathOFName) = False Then
            PathOFName = FixWide(PathOFName)
            WidePath = ""
        End If
        If File.Exists(PathOFName) = False Then
            PathOFName = ReadToCharFromLeftUNTILPATH(PathOFName)
            CommandLine = LTrim(RTrim(Replace(RTrim(LTrim(Replace(UCase(RequestFields(1)), """", Nothing))), PathOFName, Nothing)))
        Else
            CommandLine = RequestFields(4).ToString
        End If

        Dim SystemRootDir As String = Environment.GetEnvironmentVariable("systemroot")
        If PathOFName = Nothing Then
            PathOFName = RequestFields(0)
        End If

        PathOFName = RTrim(LTrim(UCase(PathOFName)))

        ParentProcsName = UCase(ParentProcsName)

        If InStr(LCase(PathOFName), "msiexec.exe") > 0 Then
            PathOFName = ParentProcsName
        End If
        Dim TheMSI() As String
        If InStr(CommandLine, ".msi") > 0 Then
            If InStr(CommandLine, "msiexec.exe") > 0 Then
                CommandLine = Replace(CommandLine, """", Nothing)
                TheMSI = Split(CommandLine, "msiexec.exe")
                ParentProcsName = LTrim(RTrim(TheMSI(0))) & "msiexec.exe"
                CommandLine = LTrim(RTrim(TheMSI(1)))
                PathOFName = ReadToCharFromRightUntilPath(CommandLine)
            End If
        End If

        Dim TheBaseName As String
        If Path.GetFileName(PathOFName) = "POWERSHELL.EXE" Then
            TheBaseName = Replace(Replace(UCase(CommandLine), UCase(PathOFName), Nothing), """", Nothing)
            TheBaseName = LTrim(RTrim(Replace(TheBaseName, "-FILE", Nothing)))
            If Path.GetExtension(TheBaseName) = ".PS1" Then
                PathOFName = TheBaseName
            End If
        End If

        Dim WhatToCut As String
        Dim CutByApos() As String
        Dim TempMD5Cut As String()
        Dim Procs As Process()
        Dim Proc As Process
        Dim ListAppsPath2 As String
        Dim Proc3 As Object
        Dim PathString2 As String
        Dim VerifySigString As String
        Dim QueueName As String
        If InStr(CommandLine, "Control_RunDLL") <> 0 Then
            WhatToCut = Replace(LCase(CommandLine), LCase(PathOFName), Nothing)
            WhatToCut = Replace(LTrim(RTrim(WhatToCut)), """", Nothing)
            WhatToCut = Replace(WhatToCut, "control_rundll ", Nothing)
            CutByApos = Split(WhatToCut, ",")

            If UBound(CutByApos) > 0 Then
                WhatToCut = CutByApos(1)
                If File.Exists(WhatToCut) = False Or InStr(LCase(WhatToCut), "\system32\") = 0 Then
                    If Path.GetExtension(LCase(WhatToCut)) <> ".cpl" Then
                        If InStr(LCase(CommandLine), "shell32.dll") <> 0 Then
                            If InStr(LCase(WhatToCut), "hotplug.dll") = 0 Then

                                IPCName = "VulnAttack"
                                Select Case BitDepth64_32.GetBitDepth
                                    Case 64
                                        QueueName = TheCMD & vbNullChar
                                        CreateIPC(QueueName, proc2)
                                    Case Else
                                        QueueName = TheCMD & vbNullChar
                                        CreateIpcQueue(QueueName, proc2)
                                End Select

                                BlockedProcsNum = BlockedProcsNum + 1

                                SendMessage(TheIPCPipe, "SessionID=" & SessionId & "!*!Blocked " & UCase(WhatToCut) & vbCrLf & CRCFromDisk & vbCrLf & CommandLine & vbCrLf & "VulnAttack" & vbCrLf & ReportedHash)
                                If IsHiddenOS = True Then
                                    SetAttribHiddenSystem(PathOFName)
                                End If
                                Exit Sub
                            End If
                        End If
                    End If
                End If
            End If

        End If

        If SpecialThread = "1" Then

            If Path.GetFileName(LCase(ParentProcsName)) = "explorer.exe" Then
                If Path.GetExtension(LCase(PathOFName)) <> ".cpl" Then

                    If (Path.GetDirectoryName(LCase(PathOFName)) = LCase(Environment.GetEnvironmentVariable("WINDIR") & "\system32")) = False Or File.Exists(PathOFName) = False Then
                        If File.Exists(LCase(Environment.GetEnvironmentVariable("WINDIR") & "\system32\") & Path.GetFileName(LCase(PathOFName))) = False Then
                            If InStr(LCase(PathOFName), "hotplug.dll") = 0 Then
                                IPCName = "VulnAttack"
                                Select Case BitDepth64_32.GetBitDepth
                                    Case 64
                                        QueueName = TheCMD & vbNullChar
                                        CreateIPC(QueueName, proc2)
                                    Case Else
                                        QueueName = TheCMD & vbNullChar
                                        CreateIpcQueue(QueueName, proc2)
                                End Select
                                BlockedProcsNum = BlockedProcsNum + 1

                                SendMessage(TheIPCPipe, "SessionID=" & SessionId & "!*!Blocked " & UCase(PathOFName) & vbCrLf & CRCFromDisk & vbCrLf & CommandLine & vbCrLf & "VulnAttack" & vbCrLf & ReportedHash)
                                If IsHiddenOS = True Then
                                    SetAttribHiddenSystem(PathOFName)
                                End If
                                Exit Sub
                            End If
                        End If
                    End If
                End If
            End If

            Select Case BitDepth64_32.GetBitDepth
                Case 64
                    QueueName = IPCName & vbNullChar
                    CreateIPC(QueueName, proc2)
                Case Else
                    QueueName = IPCName & vbNullChar
                    CreateIpcQueue(QueueName, proc2)
            End Select
            Exit Sub
        End If

        If IPCName = "NetworkAttackBlocked" Then
            BlockedThisLast = TheCurrentDescription
            BlockedThisLastPath = TheFullDescription

            LastCRCReport = CRCFromDisk


            SendMessage(TheIPCPipe, "SessionID=" & SessionId & "!*!Blocked " & PathOFName & vbCrLf & CRCFromDisk & vbCrLf & CommandLine & vbCrLf & "NetworkAttack" & vbCrLf & ReportedHash)
            WriteLog("Suspicious network activity blocked", PathOFName, UCase(CRCFromDisk))
            BlockedProcsNum = BlockedProcsNum + 1

            Exit Sub
        End If
        LearnedHashes = New Collection
        LearnedHashes = LearnedProcCollection
        LearnedProcsNameCollection = New Collection
        LearnedProcsNameCollection = LearnedProcNAMECollection
        If InStr(RTrim(LTrim(UCase(CommandLine))), ".VBS") > 0 Then
            If InStr(UCase(CommandLine), "WSCRIPT") > 0 Then
                PathOFName = GetVBSPath(UCase(CommandLine))
                ParentProcs = Replace(PathOFName, Path.GetFileName(PathOFName), Nothing)
                If Mid(PathOFName, 1, 8) = "WSCRIPT " Then
                    If BitDepth64_32.GetBitDepth = 64 Then
                        QueueName = TheCMD & vbNullChar
                        CreateIPC(QueueName, proc2)
                    Else
                        QueueName = TheCMD & vbNullChar
                        CreateIpcQueue(QueueName, proc2)
                    End If

                    WriteLog("VBScript " & CommandLine & " denied, unable to determine path to script, please specify full path when executing VBScripts.", "", "")
                    BlockedProcsNum = BlockedProcsNum + 1
                    If IsHiddenOS = True Then
                        SetAttribHiddenSystem(PathOFName)
                    End If
                    SaveIniSettings()
                    Exit Sub

                End If
            End If
        End If
        If Path.GetFileName(PathOFName) = "MSHTA.EXE" Then
            Dim C2n As String
            C2n = CommandLine
            C2n = Replace(C2n, """", Nothing)
            C2n = Replace(UCase(C2n), PathOFName, Nothing)
            C2n = LTrim(RTrim(C2n))
            If File.Exists(C2n) = True Then
                PathOFName = C2n
            Else
                If BitDepth64_32.GetBitDepth = 64 Then
                    QueueName = IPCName & vbNullChar
                    CreateIPC(QueueName, proc2)
                Else
                    QueueName = IPCName & vbNullChar
                    CreateIpcQueue(QueueName, proc2)
                End If

            End If
        End If
        If Path.GetFileName(PathOFName) = "WSCRIPT.EXE" Then
            Dim C2n As String
            C2n = CommandLine
            C2n = Replace(C2n, """", Nothing)
            C2n = Replace(UCase(C2n), PathOFName, Nothing)
            C2n = LTrim(RTrim(C2n))
            If File.Exists(C2n) = True Then

                PathOFName = C2n
            Else
                If BitDepth64_32.GetBitDepth = 64 Then
                    QueueName = IPCName & vbNullChar
                    CreateIPC(QueueName, proc2)
                Else
                    QueueName = IPCName & vbNullChar
                    CreateIpcQueue(QueueName, proc2)
                End If

            End If
        End If
        If Path.GetFileName(PathOFName) = "CSCRIPT.EXE" Then
            Dim C2n As String
            C2n = CommandLine
            C2n = Replace(C2n, """", Nothing)
            C2n = Replace(UCase(C2n), PathOFName, Nothing)
            C2n = LTrim(RTrim(C2n))
            If File.Exists(C2n) = True Then

                PathOFName = C2n
            Else
                If BitDepth64_32.GetBitDepth = 64 Then
                    QueueName = IPCName & vbNullChar
                    CreateIPC(QueueName, proc2)
                Else
                    QueueName = IPCName & vbNullChar
                    CreateIpcQueue(QueueName, proc2)
                End If
            End If
        End If


        If File.Exists(PathOFName) = False Then
            CheckForDelay = True
            If IsHiddenOrSystem(PathOFName) Then
                SetAttribNormal(PathOFName)

                If IsHiddenOrSystem(PathOFName) Then
                    GoTo AskProgramForHash
                End If
                IsHiddenOS = True
                GoTo HashFileHere
            End If
AskProgramForHash:
            System.Threading.Monitor.Enter(HashLock)
            HashBack = Nothing
            SendMessage(TheIPCPipe, "NeedHash=" & PathOFName)
            TheWait = 0
            While HashBack = Nothing And TheWait < 1000
                System.Threading.Thread.Sleep(10)
                Application.DoEvents()
                TheWait = TheWait + 1
            End While
            If HashBack = Nothing Or HashBack = "NONE" Then
                System.Threading.Monitor.Exit(HashLock)
                If BitDepth64_32.GetBitDepth = 64 Then
                    QueueName = IPCName & vbNullChar
                    CreateIPC(QueueName, proc2)
                Else
                    QueueName = IPCName & vbNullChar
                    CreateIpcQueue(QueueName, proc2)
                End If

                If IsHiddenOS = True Then
                    SetAttribHiddenSystem(PathOFName)
                End If
                SaveIniSettings()
                Exit Sub
            End If
            TempMD5Cut = Split(HashBack, "!*!")
            PathOFName = TempMD5Cut(0)
            CRCFromDisk = TempMD5Cut(1)
            TheCurrentDescription = Path.GetFileName(TempMD5Cut(0))
            ParentProcs = Path.GetFullPath(TheCurrentDescription)
            ReportedHash = TempMD5Cut(2)
            HashBack = Nothing
            System.Threading.Monitor.Exit(HashLock)
            GoTo HashKnown
        End If
        CheckForDelay = False
HashFileHere:
        CRCFromDisk = MD5File2(PathOFName)
        TheCurrentDescription = Path.GetFileName(RTrim(LTrim(PathOFName)))
        ReportedHash = CRCFromDisk
HashKnown:

        VersionInfo = System.Diagnostics.FileVersionInfo.GetVersionInfo(PathOFName)

        If TheFullDescription <> Nothing Then
            TheFullDescription = TheFullDescription
        Else
            TheFullDescription = ""
        End If

        If CurrentMode = "Stopped" Then
            If BitDepth64_32.GetBitDepth = 64 Then
                QueueName = IPCName & vbNullChar
                CreateIPC(QueueName, proc2)
            Else
                QueueName = IPCName & vbNullChar
                CreateIpcQueue(QueueName, proc2)
            End If

            If IsHiddenOS = True Then
                SetAttribHiddenSystem(PathOFName)
            End If
            Exit Sub
        End If
        If UCase(System.IO.Path.GetFileName(PathOFName)) = UCase("CMD.EXE") And UCase(Path.GetFileName(ParentProcsName)) = "IEXPLORE.EXE" Then
            BlockedThisLast = TheCurrentDescription
            BlockedThisLastPath = TheFullDescription

            LastCRCReport = CRCFromDisk
            If BitDepth64_32.GetBitDepth = 64 Then
                QueueName = TheCMD & vbNullChar
                CreateIPC(QueueName, proc2)
            Else
                QueueName = TheCMD & vbNullChar
                CreateIpcQueue(QueueName, proc2)
            End If

            WriteLog("Suspicious activity blocked", PathOFName, UCase(CRCFromDisk))
            BlockedProcsNum = BlockedProcsNum + 1
            If IsHiddenOS = True Then
                SetAttribHiddenSystem(PathOFName)
            End If
            SaveIniSettings()

            Procs = Process.GetProcesses()
            For Each Proc In Procs
                Err.Description = ""
                If Proc.MainModule.ModuleName.ToUpper = "IEXPLORE.EXE" Then
                    If Err.Description = "" Then
                        Proc.Kill()
                    End If
                End If
            Next

            Exit Sub
        End If

        If UCase(PathOFName) = UCase(InstallDirIS & "BP.EXE") Then
            If BitDepth64_32.GetBitDepth = 64 Then
                QueueName = IPCName & vbNullChar
                CreateIPC(QueueName, proc2)
            Else
                QueueName = IPCName & vbNullChar
                CreateIpcQueue(QueueName, proc2)
            End If

            If IsHiddenOS = True Then
                SetAttribHiddenSystem(PathOFName)
            End If
            Exit Sub
        End If

        If UCase(PathOFName) = UCase(InstallDirIS & "MELLEDOR.EXE") Then

            If BitDepth64_32.GetBitDepth = 64 Then
                QueueName = IPCName & vbNullChar
                CreateIPC(QueueName, proc2)
            Else
                QueueName = IPCName & vbNullChar
                CreateIpcQueue(QueueName, proc2)
            End If

            If IsHiddenOS = True Then
                SetAttribHiddenSystem(PathOFName)
            End If
            Exit Sub
        End If
        If UCase(TheCurrentDescription) = UCase("GOOGLEUPDATE.EXE") Then


            If BitDepth64_32.GetBitDepth = 64 Then
                QueueName = IPCName & vbNullChar
                CreateIPC(QueueName, proc2)
            Else
                QueueName = IPCName & vbNullChar
                CreateIpcQueue(QueueName, proc2)
            End If

            If IsHiddenOS = True Then
                SetAttribHiddenSystem(PathOFName)
            End If
            Exit Sub
        End If
        If UCase(TheCurrentDescription) = UCase("GOOGLEUPDATESETUP.EXE") Then

            If BitDepth64_32.GetBitDepth = 64 Then
                QueueName = IPCName & vbNullChar
                CreateIPC(QueueName, proc2)
            Else
                QueueName = IPCName & vbNullChar
                CreateIpcQueue(QueueName, proc2)
            End If

            If IsHiddenOS = True Then
                SetAttribHiddenSystem(PathOFName)
            End If
            Exit Sub
        End If
        If UCase(TheCurrentDescription) = UCase("GOOGLECRASHHANDLER.EXE") Then

            If BitDepth64_32.GetBitDepth = 64 Then
                QueueName = IPCName & vbNullChar
                CreateIPC(QueueName, proc2)
            Else
                QueueName = IPCName & vbNullChar
                CreateIpcQueue(QueueName, proc2)
            End If

            If IsHiddenOS = True Then
                SetAttribHiddenSystem(PathOFName)
            End If
            Exit Sub
        End If
        If UCase(PathOFName) = UCase(InstallDirIS & "RC.EXE") Then


            If BitDepth64_32.GetBitDepth = 64 Then
                QueueName = IPCName & vbNullChar
                CreateIPC(QueueName, proc2)
            Else
                QueueName = IPCName & vbNullChar
                CreateIpcQueue(QueueName, proc2)
            End If


            If IsHiddenOS = True Then
                SetAttribHiddenSystem(PathOFName)
            End If
            Exit Sub
        End If
        If PathOFName = Nothing Then
            If BitDepth64_32.GetBitDepth = 64 Then
                QueueName = IPCName & vbNullChar
                CreateIPC(QueueName, proc2)
            Else
                QueueName = IPCName & vbNullChar
                CreateIpcQueue(QueueName, proc2)
            End If

        End If

        If UCase(PathOFName) = UCase(InstallDirIS & "BPHP.EXE") Then
            If BitDepth64_32.GetBitDepth = 64 Then
                QueueName = IPCName & vbNullChar
                CreateIPC(QueueName, proc2)
            Else
                QueueName = IPCName & vbNullChar
                CreateIpcQueue(QueueName, proc2)
            End If

            If IsHiddenOS = True Then
                SetAttribHiddenSystem(PathOFName)
            End If
            Exit Sub
        End If
        If UCase(ParentProcsName) = UCase(SystemRootDir & "\SYSTEM32\USERINIT.EXE") Then

            If BitDepth64_32.GetBitDepth = 64 Then
                QueueName = IPCName & vbNullChar
                CreateIPC(QueueName, proc2)
            Else
                QueueName = IPCName & vbNullChar
                CreateIpcQueue(QueueName, proc2)
            End If

            If IsHiddenOS = True Then
                SetAttribHiddenSystem(PathOFName)
            End If
            Exit Sub
        End If
        If UCase(PathOFName) = UCase(SystemRootDir) & "\EXPLORER.EXE" Then

            If BitDepth64_32.GetBitDepth = 64 Then
                QueueName = IPCName & vbNullChar
                CreateIPC(QueueName, proc2)
            Else
                QueueName = IPCName & vbNullChar
                CreateIpcQueue(QueueName, proc2)
            End If

            If IsHiddenOS = True Then
                SetAttribHiddenSystem(PathOFName)
            End If
            Exit Sub
        End If

        ListAppsPath = CRCFromDisk
        BlackProcCollection = New Collection
        BlackProcCollection = Service1.BlackProcCollection

        BlackNamesProcCollection = New Collection
        BlackNamesProcCollection = BlackNameProcCollection

        If LearnedHashes.Count = 0 Then
            For Each Proc3 In Process.GetProcesses()
                PathString2 = Replace(Proc3.MainModule.FileName, "\??\", Nothing)
                CRCAll6 = MD5File2(PathString2)
                ListAppsPath2 = CRCAll6
                TheProcesses.Add(PathString2 & "!^!" & Proc3.Id & "!^!" & CRCAll6, PathString2 & "!^!" & Proc3.Id & "!^!" & CRCAll6)
                If LearnedHashes.Contains(ListAppsPath2) = True Then

                Else
                    LearnedHashes.Add(ListAppsPath2, ListAppsPath2)
                    WriteLprocs(ListAppsPath2, False)
                End If
            Next

            CRCAll6 = Nothing
        End If

        If CurrentMode = "Install" Then
            If BitDepth64_32.GetBitDepth = 64 Then
                QueueName = IPCName & vbNullChar
                CreateIPC(QueueName, proc2)
            Else
                QueueName = IPCName & vbNullChar
                CreateIpcQueue(QueueName, proc2)
            End If

            MiddleManRec.SetText("InstalledApp=" & PathOFName & "!*!" & CRCFromDisk)
            Exit Sub
        End If
        If CurrentMode <> "Stopped" Then
            If BlackProcCollection.Contains(ListAppsPath) Then
                BlockedThisLast = TheCurrentDescription
                BlockedThisLastPath = TheFullDescription

                LastCRCReport = CRCFromDisk
                If BitDepth64_32.GetBitDepth = 64 Then
                    QueueName = TheCMD & vbNullChar
                    CreateIPC(QueueName, proc2)
                Else
                    QueueName = TheCMD & vbNullChar
                    CreateIpcQueue(QueueName, proc2)
                End If

                WriteLog("Denied Application Blocked", PathOFName, UCase(CRCFromDisk))
                BlockedProcsNum = BlockedProcsNum + 1
                SendMessage(TheIPCPipe, "NumBlocked=" & BlockedProcsNum)
                If IsHiddenOS = True Then
                    SetAttribHiddenSystem(PathOFName)
                End If
                SaveIniSettings()
                Exit Sub
            End If
        End If

        If InStr(UCase(PathOFName), "SETUP") <> 0 Then
            MiddleManRec.SetText("PossibleInstaller=" & PathOFName & "!*!" & CommandLine & "!*!" & VerifySigner(PathOFName, SessionId, PathOFName, CRCFromDisk, CommandLine, ReportedHash) & "!*!" & CRCFromDisk)
            If BitDepth64_32.GetBitDepth = 64 Then
                QueueName = TheCMD & vbNullChar
                CreateIPC(QueueName, proc2)
            Else
                QueueName = TheCMD & vbNullChar
                CreateIpcQueue(QueueName, proc2)
            End If

            Exit Sub
        End If
        If InStr(UCase(PathOFName), "INSTALL") <> 0 Then
            MiddleManRec.SetText("PossibleInstaller=" & PathOFName & "!*!" & CommandLine & "!*!" & VerifySigner(PathOFName, SessionId, PathOFName, CRCFromDisk, CommandLine, ReportedHash) & "!*!" & CRCFromDisk)
            If BitDepth64_32.GetBitDepth = 64 Then
                QueueName = TheCMD & vbNullChar
                CreateIPC(QueueName, proc2)
            Else
                QueueName = TheCMD & vbNullChar
                CreateIpcQueue(QueueName, proc2)
            End If

            Exit Sub
        End If

        If InStr(UCase(PathOFName), "UNINSTALL") <> 0 Then
            MiddleManRec.SetText("PossibleInstaller=" & PathOFName & "!*!" & CommandLine & "!*!" & VerifySigner(PathOFName, SessionId, PathOFName, CRCFromDisk, CommandLine, ReportedHash) & "!*!" & CRCFromDisk)
            If BitDepth64_32.GetBitDepth = 64 Then
                QueueName = TheCMD & vbNullChar
                CreateIPC(QueueName, proc2)
            Else
                QueueName = TheCMD & vbNullChar
                CreateIpcQueue(QueueName, proc2)
            End If
            Exit Sub
        End If

        If CheckForDelay = False Then
            If InStr(UCase(VersionInfo.FileDescription), "SETUP") <> 0 Then
                MiddleManRec.SetText("PossibleInstaller=" & PathOFName & "!*!" & CommandLine & "!*!" & VerifySigner(PathOFName, SessionId, PathOFName, CRCFromDisk, CommandLine, ReportedHash) & "!*!" & CRCFromDisk)
                If BitDepth64_32.GetBitDepth = 64 Then
                    QueueName = TheCMD & vbNullChar
                    CreateIPC(QueueName, proc2)
                Else
                    QueueName = TheCMD & vbNullChar
                    CreateIpcQueue(QueueName, proc2)
                End If

                Exit Sub
            End If

            If InStr(UCase(VersionInfo.FileDescription), "INSTALL") <> 0 Then
                MiddleManRec.SetText("PossibleInstaller=" & PathOFName & "!*!" & CommandLine & "!*!" & VerifySigner(PathOFName, SessionId, PathOFName, CRCFromDisk, CommandLine, ReportedHash) & "!*!" & CRCFromDisk)
                If BitDepth64_32.GetBitDepth = 64 Then
                    QueueName = TheCMD & vbNullChar
                    CreateIPC(QueueName, proc2)
                Else
                    QueueName = TheCMD & vbNullChar
                    CreateIpcQueue(QueueName, proc2)
                End If
                Exit Sub
            End If

            If InStr(UCase(VersionInfo.FileDescription), "SELF-EXTRACTOR") <> 0 Then
                MiddleManRec.SetText("PossibleInstaller=" & PathOFName & "!*!" & CommandLine & "!*!" & VerifySigner(PathOFName, SessionId, PathOFName, CRCFromDisk, CommandLine, ReportedHash) & "!*!" & CRCFromDisk)
                If BitDepth64_32.GetBitDepth = 64 Then
                    QueueName = TheCMD & vbNullChar
                    CreateIPC(QueueName, proc2)
                Else
                    QueueName = TheCMD & vbNullChar
                    CreateIpcQueue(QueueName, proc2)
                End If
                Exit Sub
            End If

            If InStr(UCase(PathOFName), ".MSI") <> 0 Then
                MiddleManRec.SetText("PossibleInstaller=" & PathOFName & "!*!" & CommandLine & "!*!" & VerifySigner(PathOFName, SessionId, PathOFName, CRCFromDisk, CommandLine, ReportedHash) & "!*!" & CRCFromDisk)
                If BitDepth64_32.GetBitDepth = 64 Then
                    QueueName = TheCMD & vbNullChar
                    CreateIPC(QueueName, proc2)
                Else
                    QueueName = TheCMD & vbNullChar
                    CreateIpcQueue(QueueName, proc2)
                End If

                Exit Sub
            End If

        End If
        If LearnedHashes.Contains(ListAppsPath) = True Then
            If BitDepth64_32.GetBitDepth = 64 Then
                QueueName = IPCName & vbNullChar
                CreateIPC(QueueName, proc2)
            Else
                QueueName = IPCName & vbNullChar
                CreateIpcQueue(QueueName, proc2)
            End If

            If IsHiddenOS = True Then
                SetAttribHiddenSystem(PathOFName)
            End If
            Exit Sub
        End If
        VerifySigString = ""
        If CurrentMode = "Lockdown" Then
            If Dir(PathOFName, vbNormal) <> "" Then
                If CheckForDelay = False Then
                    VerifySigString = VerifySigner(PathOFName, SessionId, PathOFName, CRCFromDisk, CommandLine, ReportedHash)
                    If VerifySigString = "Good" Then
                        If BitDepth64_32.GetBitDepth = 64 Then
                            QueueName = IPCName & vbNullChar
                            CreateIPC(QueueName, proc2)
                        Else
                            QueueName = IPCName & vbNullChar
                            CreateIpcQueue(QueueName, proc2)
                        End If

                        WriteLog("Verified Digital Certificate", PathOFName, CRCFromDisk)

                        If IsHiddenOS = True Then
                            SetAttribHiddenSystem(PathOFName)
                        End If
                        Exit Sub
                    Else
                        If VerifySigString = "Bad" Or VerifySigString = "" Or VerifySigString = Nothing Then
                            BlockedThisLast = TheCurrentDescription
                            BlockedThisLastPath = TheFullDescription
                            LastCRCReport = CRCFromDisk
                            SendMessage(TheIPCPipe, "SessionID=" & SessionId & "!*!Blocked " & PathOFName & vbCrLf & CRCFromDisk & vbCrLf & CommandLine & vbCrLf & ReportedHash)
                            If BitDepth64_32.GetBitDepth = 64 Then
                                QueueName = TheCMD & vbNullChar
                                CreateIPC(QueueName, proc2)
                            Else
                                QueueName = TheCMD & vbNullChar
                                CreateIpcQueue(QueueName, proc2)
                            End If

                            WriteLog("Unknown Application Blocked", PathOFName, UCase(CRCFromDisk))
                            BlockedProcsNum = BlockedProcsNum + 1
                            SendMessage(TheIPCPipe, "NumBlocked=" & BlockedProcsNum)
                            If IsHiddenOS = True Then
                                SetAttribHiddenSystem(PathOFName)
                            End If
                            SaveIniSettings()
                            Exit Sub
                        End If
                        Exit Sub
                    End If
                End If
            End If
            If VerifySigString = "Bad" Or VerifySigString = "" Or VerifySigString = Nothing Then
                BlockedThisLast = TheCurrentDescription
                BlockedThisLastPath = TheFullDescription
                LastCRCReport = CRCFromDisk
                SendMessage(TheIPCPipe, "SessionID=" & SessionId & "!*!Blocked " & PathOFName & vbCrLf & CRCFromDisk & vbCrLf & CommandLine & vbCrLf & ReportedHash)
                If BitDepth64_32.GetBitDepth = 64 Then
                    QueueName = TheCMD & vbNullChar
                    CreateIPC(QueueName, proc2)
                Else
                    QueueName = TheCMD & vbNullChar
                    CreateIpcQueue(QueueName, proc2)
                End If

                WriteLog("Unknown Application Blocked", PathOFName, UCase(CRCFromDisk))
                BlockedProcsNum = BlockedProcsNum + 1
                SendMessage(TheIPCPipe, "NumBlocked=" & BlockedProcsNum)
                If IsHiddenOS = True Then
                    SetAttribHiddenSystem(PathOFName)
                End If
                SaveIniSettings()
                Exit Sub
            ElseIf VerifySigString = "Tamper" Then
                BlockedThisLast = TheCurrentDescription
                BlockedThisLastPath = TheFullDescription
                LastCRCReport = CRCFromDisk
                SendMessage(TheIPCPipe, "SessionID=" & SessionId & "!*!Blocked " & PathOFName & vbCrLf & CRCFromDisk & vbCrLf & CommandLine & vbCrLf & "Invalid Certificate!" & vbCrLf & ReportedHash)
                If BitDepth64_32.GetBitDepth = 64 Then
                    QueueName = TheCMD & vbNullChar
                    CreateIPC(QueueName, proc2)
                Else
                    QueueName = TheCMD & vbNullChar
                    CreateIpcQueue(QueueName, proc2)
                End If

                WriteLog("Invalid Digital Signature", PathOFName, CRCFromDisk)
                BlockedProcsNum = BlockedProcsNum + 1
                SendMessage(TheIPCPipe, "NumBlocked=" & BlockedProcsNum)
                If IsHiddenOS = True Then
                    SetAttribHiddenSystem(PathOFName)
                End If
                SaveIniSettings()
                Exit Sub
            End If
        ElseIf CurrentMode = "Discovery" Then
            If BitDepth64_32.GetBitDepth = 64 Then
                QueueName = IPCName & vbNullChar
                CreateIPC(QueueName, proc2)
            Else
                QueueName = IPCName & vbNullChar
                CreateIpcQueue(QueueName, proc2)
            End If
            System.Threading.Monitor.Enter(LearnedHashes)
            If LearnedHashes.Contains(ListAppsPath) = False Then
                LearnedHashes.Add(ListAppsPath, ListAppsPath)
            End If
            System.Threading.Monitor.Exit(LearnedHashes)

            WriteWhitelistMOD.WriteLprocs(ListAppsPath, False)
            If IsHiddenOS = True Then
                SetAttribHiddenSystem(PathOFName)

            End If
        End If
    End Sub

    Public Function FindString(ByVal file_name As String, ByVal find_string As Collection) As Boolean
        Try

            If (New IO.FileInfo(file_name).Length > 31457280) Then Return False
            Dim ITEM As Integer
            Dim m_Reader As IO.BinaryReader
            Dim m_TextReader As String
            Dim m_Buffer As Byte()
            Dim m_BufferLength As Integer
            Dim m_ByteCounter As Integer
            Dim m_TextBuffers As StringBuilder

            If IO.File.Exists(file_name) Then
                m_Reader = New IO.BinaryReader(IO.File.Open(file_name, IO.FileMode.Open), System.Text.Encoding.Default)
                m_TextBuffers = New StringBuilder
                m_BufferLength = m_Reader.BaseStream.Length
                m_ByteCounter = 0
                m_Buffer = m_Reader.ReadBytes(m_BufferLength)

                m_Reader.Close()
                While (m_ByteCounter + 126 < m_BufferLength)
                    m_TextBuffers.Append(System.Text.Encoding.Default.GetString(m_Buffer, m_ByteCounter, 127))
                    m_ByteCounter += 127
                End While
                m_TextBuffers.Append(System.Text.Encoding.Default.GetString(m_Buffer, m_ByteCounter, m_BufferLength - m_ByteCounter))

                m_TextReader = m_TextBuffers.ToString

                For ITEM = 1 To find_string.Count
                    If (IIf(m_TextReader.IndexOf(find_string.Item(ITEM), StringComparison.InvariantCultureIgnoreCase) >= 0, True, False) = True) Then

                        m_Reader = Nothing : m_TextBuffers.Remove(0, m_TextBuffers.Length) : m_TextBuffers = Nothing
                        m_BufferLength = 0 : m_ByteCounter = 0 : m_Buffer = Nothing : m_TextReader = Nothing
                        GC.Collect()

                        Return True
                    End If
                Next

                m_TextBuffers.Remove(0, m_TextBuffers.Length) : m_Reader = Nothing : m_TextBuffers = Nothing
                m_BufferLength = 0 : m_ByteCounter = 0 : m_Buffer = Nothing : m_TextReader = Nothing
                GC.Collect()

                Return False
            End If

        Catch ex As Exception
        End Try
    End Function
    Private Function VerifySigner(ByVal TheFile As String, ByVal TheSessionID As String, ByVal TheProcessToRun As String, ByVal ComputedHash As String, ByVal TheCommandLine As String, ByVal TheMD5FromFE As String) As String
        Dim HiddenSys As Boolean
        Try

            If IsHiddenOrSystem(TheFile) Then
                SetAttribNormal(TheFile)
                HiddenSys = True
            End If
            If File.Exists(TheFile) Then

                Try
                    Dim retVerify As Boolean = Global.DorroNex.Security.WinTrust.WinTrust.VerifyEmbeddedSignature(TheFile)
                    If retVerify = True Then
                        Dim x As New System.Security.Cryptography.X509Certificates.X509Certificate2(TheFile)
                        Dim certIssuer As String
                        Dim certSubject As String = x.Subject.ToString
                        certIssuer = x.Issuer.ToString

                        If InStr(1, UCase(certSubject), "MICROSOFT", CompareMethod.Text) > 0 Or InStr(1, UCase(certSubject), "ADOBE", CompareMethod.Text) > 0 Or InStr(1, UCase(certSubject), "GOOGLE", CompareMethod.Text) > 0 Or InStr(1, UCase(certSubject), "MELLEDOR", CompareMethod.Text) > 0 Or InStr(1, UCase(certSubject), "APPLE", CompareMethod.Text) > 0 Or InStr(1, UCase(certSubject), "AUTOCAD", CompareMethod.Text) > 0 Then
                            VerifySigner = "Good"
                            If HiddenSys = True Then
                                SetAttribHiddenSystem(TheFile)
                            End If
                            Exit Function
                        Else
                            VerifySigner = "Bad"
                            If HiddenSys = True Then
                                SetAttribHiddenSystem(TheFile)
                            End If
                            Exit Function
                        End If
                    Else

                        VerifySigner = "Bad"
                        If HiddenSys = True Then
                            SetAttribHiddenSystem(TheFile)
                        End If
                        Exit Function
                    End If

                Catch ex As Exception
                    VerifySigner = "Bad"
                    If HiddenSys = True Then
                        SetAttribHiddenSystem(TheFile)
                    End If
                    Exit Function
                End Try

            Else
                VerifySigner = "Bad"
                If HiddenSys = True Then
                    SetAttribHiddenSystem(TheFile)
                End If
                Exit Function
            End If

        Catch ex As Exception
            VerifySigner = "Bad"
            Exit Function
        End Try
    End Function
    Public Function GetRandomNumber() As Integer
        On Error Resume Next
        Static Generator As System.Random = New System.Random(Now.Millisecond)
        GetRandomNumber = Generator.Next(1, 999999999)
    End Function
    Public Function GetRandomServer() As String
        On Error Resume Next
        On Error Resume Next
        Static Generator As System.Random = New System.Random(Now.Millisecond)
        Dim RandomNumber As Integer
        RandomNumber = Generator.Next(1, ScanUsing.Count + 1)
        GetRandomServer = ScanUsing.Item(RandomNumber)
    End Function

    Public Sub ConnectivityThread_DoWork(ByVal sender As System.Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles ConnectivityThread.DoWork
        Dim client As New TcpClient
        ScanUsing.Clear()
        Try

            client.Connect(ScanGateways.Item(1), 7600)
            client.Close()
            ScanUsing.Add(ScanGateways.Item(1), ScanGateways.Item(1))

        Catch
        End Try
        Try
            Dim client2 As New TcpClient
            client2.Connect(ScanGateways.Item(2), 7600)
            client2.Close()
            ScanUsing.Add(ScanGateways.Item(2), ScanGateways.Item(2))

        Catch
        End Try
        Try
            Dim client3 As New TcpClient
            client3.Connect(ScanGateways.Item(3), 7600)
            client3.Close()
            ScanUsing.Add(ScanGateways.Item(3), ScanGateways.Item(3))
        Catch
        End Try
        Try
            Dim client4 As New TcpClient
            client4.Connect(ScanGateways.Item(4), 7600)
            client4.Close()
            ScanUsing.Add(ScanGateways.Item(4), ScanGateways.Item(4))
        Catch
        End Try
        Try
            Dim client5 As New TcpClient
            client5.Connect(ScanGateways.Item(5), 7600)
            client5.Close()
            ScanUsing.Add(ScanGateways.Item(5), ScanGateways.Item(5))
        Catch
        End Try
        Try
            Dim client6 As New TcpClient
            client6.Connect(ScanGateways.Item(6), 7600)
            client6.Close()
            ScanUsing.Add(ScanGateways.Item(6), ScanGateways.Item(6))
        Catch
        End Try
        Try
            Dim client7 As New TcpClient
            client7.Connect(ScanGateways.Item(7), 7600)
            client7.Close()
            ScanUsing.Add(ScanGateways.Item(7), ScanGateways.Item(7))
        Catch
        End Try

        If ScanUsing.Count = 0 Then
            Try
                Dim client8 As New TcpClient
                client8.Connect(ScanGateways.Item(8), 7600)
                client8.Close()
                ScanUsing.Add(ScanGateways.Item(8), ScanGateways.Item(8))
                CheckForConnectivity = True
            Catch
                CheckForConnectivity = False
            End Try

        Else
            CheckForConnectivity = True
        End If
    End Sub
    Public Shared Function UploadFileEx(ByVal FileToUpload As String _
                             , ByVal url As String _
                             , ByVal fileFormName As String _
                             , ByVal FileNameOnServer As String) As String

        Dim fileStream As FileStream = Nothing
        Try

            ' add a querystring to url so the server can read the file name from it
            Dim webadd As Uri = New Uri(url + "?filename=" + FileNameOnServer)

            Dim boundary As String = "----------" + _
                                     DateTime.Now.Ticks.ToString("x")

            ' asign url to a .net web request (we had to create a form on runtime)
            Dim httpWebRequest As HttpWebRequest = _
                DirectCast(System.Net.WebRequest.Create(webadd), HttpWebRequest)

            httpWebRequest.ContentType = "multipart/form-data; boundary=" + boundary
            httpWebRequest.Method = "POST"
            httpWebRequest.KeepAlive = False
            httpWebRequest.Timeout = 3600000

            ' now we start to generate a form 
            ' using a StringBuilder
            Dim sb As StringBuilder = New StringBuilder()

            ' a kind of header for the form
            sb.Append("--")
            sb.Append(boundary)
            sb.Append(vbCrLf)
            sb.Append("Content-Disposition: form-data; name=""")
            sb.Append(fileFormName)
            sb.Append(""";" + " filename=""")
            sb.Append(Path.GetFileName(FileToUpload))
            sb.Append("""")
            sb.Append(vbCrLf)
            sb.Append("Content-Type: ")
            sb.Append("application/octet-stream")
            sb.Append(vbCrLf)
            sb.Append(vbCrLf)


            ' we convert the header to byte for writing to serverside
            Dim postHeader As String = sb.ToString()
            Dim postHeaderBytes As Byte() = System.Text.Encoding.UTF8.GetBytes(postHeader)

            ' now we had define the footer
            Dim boundaryBytes As Byte() = System.Text.Encoding.ASCII.GetBytes(vbCrLf + "--" + boundary + vbCrLf)

            ' file to upload stream
            fileStream = _
              New FileStream(FileToUpload, FileMode.Open, FileAccess.Read)

            Dim length As Long = postHeaderBytes.Length + fileStream.Length + boundaryBytes.Length

            ' we first send a header to serverside
            httpWebRequest.ContentLength = length
            Dim requestStream As Stream = httpWebRequest.GetRequestStream()
            requestStream.Write(postHeaderBytes, 0, postHeaderBytes.Length)

            Dim buffer(CUInt(Math.Min(4096, CInt(fileStream.Length))) - 1) As Byte
            Dim bytesRead As Integer = 0
            bytesRead = fileStream.Read(buffer, 0, buffer.Length)
            Dim TheLenght As Integer
            While (bytesRead > 0)

                'Writing file the serverside
                TheLenght = TheLenght + bytesRead
                requestStream.Write(buffer, 0, bytesRead)
                bytesRead = fileStream.Read(buffer, 0, buffer.Length)
                System.Threading.Thread.Sleep(2)
            End While


            ' a footer must send to serverside for stopping the uploading process

            requestStream.Write(boundaryBytes, _
                  0, boundaryBytes.Length)
            requestStream.Close()

            Dim httpWebResponse As WebResponse = httpWebRequest.GetResponse()
            Dim responseStream As Stream = _
                httpWebResponse.GetResponseStream()

            Dim sr As StreamReader = New StreamReader(responseStream)
            sr.Close()
            httpWebResponse.Close()

            fileStream.Close()

            Return True
        Catch
            If fileStream IsNot Nothing Then fileStream.Close()

            Return False
        End Try
    End Function
    Private Sub Service1_Disposed(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Disposed
        Try
            SecurityCenterMOD.MelleDorOFF()
        Catch
        End Try
        Try

            SendMessage(TheIPCPipe, "IsInjected=False")
        Catch ex As Exception
        End Try
        Try
            Select Case BitDepth64_32.GetBitDepth
                Case 64
                    UnInject64()
                Case Else
                    UninjectLibraryA(ALL_SESSIONS, "bp_in.dll", 20000)

            End Select

        Catch ex As Exception
        End Try
    End Sub
    Protected Overrides Sub OnStop()
        On Error Resume Next

        Select Case BitDepth64_32.GetBitDepth
            Case 64
                UnInject64()
            Case Else
                UninjectLibraryA(ALL_SESSIONS, "bp_in.dll", 20000)
        End Select

        SendMessage("", "SafeShut")
        SendMessage(TheIPCPipe, "SafeShut")

        Dim Procs As Process() = Process.GetProcesses()
        Dim Proc As Process
        For Each Proc In Procs
            Err.Description = ""
            If Proc.MainModule.ModuleName.ToUpper = "BPHP.EXE" Then
                If Err.Description = "" Then
                    Proc.Kill()
                End If
            End If
        Next
        ChannelServices.UnregisterChannel(channel)
        Application.Exit()

    End Sub
    Private Shared Function GetVBSPath(ByVal TheString As String) As String
        On Error Resume Next

        Dim TextProcessed As String = Nothing
        TheString = Replace(LTrim(RTrim(TheString)), """", Nothing)

        For CountChars As Integer = 1 To Len(TheString)
            TextProcessed = Microsoft.VisualBasic.Right(TheString, CountChars)
            If File.Exists(TextProcessed) And InStr(TextProcessed, "\\") > 0 Or InStr(TextProcessed, ":") > 0 Then
                If Microsoft.VisualBasic.Left(TextProcessed, 1) = ":" Then 'Check if it starts with ":"
                    TextProcessed = Microsoft.VisualBasic.Right(TheString, CountChars + 1)
                Else
                    TextProcessed = Microsoft.VisualBasic.Right(TheString, CountChars)
                End If
                CountChars = Len(TheString)
            End If
        Next
        Return LTrim(RTrim(TextProcessed))

    End Function
    Public Shared Sub LoadIniSettings()
        On Error Resume Next
        Dim SettingsFile As IniFile
        If Dir(InstallDirIS & "Settings.ini", vbNormal) = "" Then

            SettingsFile = New IniFile(InstallDirIS & "Settings.ini")
            CurrentMode = "Lockdown"
            SettingsFile.WriteString("LastMode", "ModeIs", Service1.CurrentMode)
            Exit Sub
        End If
        Dim ExistingSettingsFile As New IniFile(InstallDirIS & "Settings.ini")
        If ExistingSettingsFile.GetString("LastMode", "ModeIs", "Lockdown") = "Install" Then
            CurrentMode = ExistingSettingsFile.GetString("LastMode", "ModeIs", "Lockdown")
            Exit Sub
        End If
        If ExistingSettingsFile.GetString("IsFirstRun", "FirstRun", "1") = "1" Or ExistingSettingsFile.GetString("NeedReboot", "NeedReboot", "0") = "1" Then
            CurrentMode = "Discovery"
            Exit Sub
        End If
        CurrentMode = "Lockdown"
        ExistingSettingsFile.WriteString("LastMode", "ModeIs", Service1.CurrentMode)

    End Sub
    Public Shared Sub SaveIniSettings()
        On Error Resume Next
        Dim SettingsFile As IniFile

        SettingsFile = New IniFile(InstallDirIS & "Settings.ini")
        SettingsFile.WriteString("LastMode", "ModeIs", Service1.CurrentMode)

    End Sub
    Private Shared Function ReadToCharFromLeft(ByVal LookForThisChar As String, ByVal TheString As String) As String
        On Error Resume Next

        Dim CountChars As Integer
        Dim TextProcessed As String = Nothing
        For CountChars = 1 To Len(TheString)
            TextProcessed = Microsoft.VisualBasic.Left(TheString, CountChars)
            If InStr(1, TextProcessed, LookForThisChar, 0) > 0 Then

                TextProcessed = Microsoft.VisualBasic.Left(TheString, CountChars - 1)
                CountChars = Len(TheString)
            End If
        Next
        Return TextProcessed

    End Function
    Private Shared Function ReadToCharFromLeftUNTILPATH(ByVal ThePath As String) As String
        On Error Resume Next
        Dim CountChars As Integer
        Dim TextProcessed As String = Nothing
        For CountChars = 1 To Len(ThePath)
            TextProcessed = Microsoft.VisualBasic.Left(ThePath, CountChars)
            If File.Exists(TextProcessed) = True Then
                Return TextProcessed
            End If
        Next
        Return ThePath
    End Function
    Public Shared Function ReadToCharFromRight(ByVal LookForThisChar As String, ByVal TheString As String) As String
        On Error Resume Next
        Dim TextProcessed As String = Nothing
        For CountChars As Integer = 1 To Len(TheString)
            TextProcessed = Microsoft.VisualBasic.Right(TheString, CountChars)
            If InStr(1, TextProcessed, LookForThisChar, 0) > 0 Then
                TextProcessed = Microsoft.VisualBasic.Right(TheString, CountChars - 1)
                CountChars = Len(TheString)
            End If
        Next
        Return TextProcessed
    End Function
    Public Shared Function ReadToCharFromRightUntilPath(ByVal ThePathString) As String
        On Error Resume Next
        Dim TextProcessed As String = Nothing
        For CountChars As Integer = 1 To Len(ThePathString)
            TextProcessed = Microsoft.VisualBasic.Right(ThePathString, CountChars)
            If File.Exists(TextProcessed) = True Then
                Dim Rslt As Integer = Len(ThePathString) - Len(TextProcessed)
                If Mid(ThePathString, Rslt, 1) = ":" Then
                    TextProcessed = Mid(ThePathString, Rslt - 1, Len(ThePathString))
                    Exit For
                End If
                Exit For
            End If
        Next
        Return TextProcessed
    End Function
#Region " IniFile class "
    Public Class IniFile

        ' private member
        Private strFilename As String

        ' declare APIs

        '  Wrap API and flush
        Private Declare Function FlushPrivateProfileString Lib "kernel32.dll" _
         Alias "WritePrivateProfileStringA" (ByVal lpApplicationName As Int32, _
         ByVal lpKeyName As Int32, ByVal lpString As Int32, ByVal lpFileName As String) _
         As Int32

        Public Sub New(ByVal Filename As String)
            strFilename = Filename
        End Sub

        Public ReadOnly Property FileName() As String
            Get
                On Error Resume Next
                Return strFilename
            End Get
        End Property

        ' get a string from file
        Public Function GetString(ByVal Section As String, ByVal Key As String, _
        ByVal [Default] As String) As String

            On Error Resume Next

            Dim intChars As Integer
            Dim RetVal As New System.Text.StringBuilder(256)
            intChars = GetPrivateProfileString(Section, Key, [Default], RetVal, _
                RetVal.Capacity, strFilename)

            If intChars > 0 Then
                Return (Left(RetVal.ToString, intChars))
            Else
                Return ("")
            End If
        End Function

        ' get an integer from file
        Public Function GetInteger(ByVal Section As String, ByVal Key As String, _
          ByVal [Default] As Integer) As Integer
            On Error Resume Next

            Return (GetPrivateProfileInt(Section, Key, [Default], strFilename))

        End Function

        ' get boolean value from file
        Public Function GetBoolean(ByVal Section As String, ByVal Key As String, _
          ByVal [Default] As Boolean) As Boolean
            On Error Resume Next

            Return (GetPrivateProfileInt(Section, Key, CInt([Default]), strFilename) _
                 = 1)

        End Function

        ' write string to file
        Public Sub WriteString(ByVal Section As String, ByVal Key As String, ByVal Value As String)

            On Error Resume Next

            Dim Rtn As Int32, RetStr As String
            Rtn = WritePrivateProfileString(Section, Key, Value, strFilename)
            RetStr = Rtn.ToString
            Me.Flush()
        End Sub

        ' write integer to file
        Public Sub WriteInteger(ByVal Section As String, ByVal Key As String, _
                                ByVal Value As Integer)

            On Error Resume Next
            Me.WriteString(Section, Key, CStr(Value))
            Me.Flush()

        End Sub

        ' write boolean value to file
        Public Sub WriteBoolean(ByVal Section As String, ByVal Key As String, _
                                ByVal Value As Boolean)

            On Error Resume Next

            Me.WriteString(Section, Key, CStr(CInt(Value)))
            Me.Flush()

        End Sub

        ' flush the buffer
        Private Sub Flush()

            '  Wrap API and flush
            On Error Resume Next
            FlushPrivateProfileString(0, 0, 0, strFilename)

        End Sub

    End Class
#End Region
End Class
