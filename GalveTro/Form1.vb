' Declares the main window's designer-managed controls and the fields it shares across instances
' and threads: counters, flags, semaphores, timers, a remoting channel and native function
' imports. Each control is declared WithEvents, so Handles clauses can attach event handlers to
' it. Fields marked Shared exist once for the whole process, while the others belong to each Form1
' instance. Several thread objects, semaphores and a thread-pool timer sit alongside the UI
' controls, so some of these fields can be read and written off the UI thread.
Imports Microsoft.Win32
Imports System.Web
Imports System.Security.Cryptography
Imports System.Threading
Imports System.ComponentModel
Imports System.Data.SqlClient
Imports System.Runtime.Remoting
Imports System.Runtime.Remoting.Channels
Imports System.Runtime.Remoting.Channels.Ipc
Imports System.Runtime.InteropServices
Imports IPC.Common
Imports System.ServiceProcess
Imports System.Management
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents Label46 As System.Windows.Forms.Label
    Friend WithEvents Label47 As System.Windows.Forms.Label
    Friend WithEvents Label48 As System.Windows.Forms.Label
    Friend WithEvents Label49 As System.Windows.Forms.Label
    Friend WithEvents Label50 As System.Windows.Forms.Label
    Friend WithEvents Label51 As System.Windows.Forms.Label
    Friend WithEvents Label52 As System.Windows.Forms.Label
    Friend WithEvents Label53 As System.Windows.Forms.Label
    Friend WithEvents PauseScanButton As System.Windows.Forms.Label
    Friend WithEvents StopScanButton As System.Windows.Forms.Label
    Friend WithEvents FinishClean As System.Windows.Forms.Label
    Friend WithEvents TheScanTypeLabel As System.Windows.Forms.Label
    Friend WithEvents Label56 As System.Windows.Forms.Label
    Friend WithEvents RestartPic As System.Windows.Forms.Label
    Friend WithEvents FinishButton As System.Windows.Forms.Label
    Friend WithEvents QuarantinedGrid As C1.Win.C1FlexGrid.C1FlexGrid
    Friend WithEvents AdvancedPanel As System.Windows.Forms.Panel
    ''' <summary>
    ''' A Windows Forms timer raises Tick on the UI thread through the message loop, so its handler
    ''' can touch controls directly.
    ''' </summary>
    Friend WithEvents CheckLanguage As System.Windows.Forms.Timer
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents Label40 As System.Windows.Forms.Label
    Friend WithEvents CleanupButton As System.Windows.Forms.Label
    Friend WithEvents BackClick As System.Windows.Forms.Label
    Friend WithEvents NextClick As System.Windows.Forms.Label
    Friend WithEvents Label24 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    ''' <summary>
    ''' These three bars share the same custom gauge type from the pbar library rather than the
    ''' standard ProgressBar.
    ''' </summary>
    Friend WithEvents ScanProgress As pbar.GaugeThisBar
    Friend WithEvents UpdateStatus As pbar.GaugeThisBar
    Friend WithEvents CleanProgress As pbar.GaugeThisBar
    Friend WithEvents ScanActivity As System.Windows.Forms.PictureBox
    Friend WithEvents WhitelistButton As System.Windows.Forms.PictureBox
    Friend WithEvents WhitelistGrid As C1.Win.C1FlexGrid.C1FlexGrid
    Friend WithEvents WhitelistgridMenu As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents RemoveAllRules As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ExportRules As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ExportToolStripMenuItem As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ImportRules As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents RemoveOneRule As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents HistoryButton As System.Windows.Forms.PictureBox
    Friend WithEvents InstallModeMenu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator3 As System.Windows.Forms.ToolStripSeparator

#Region "Main Procedures"
    ''' <summary>
    ''' The Shared fields below are one copy per process, visible to every Form1 instance and to any
    ''' thread without a form reference.
    ''' </summary>
    Public Shared Language As String
    Private bMoving As Boolean
    Private DX As Single
    Private DY As Single
    Public ThreadUpdate As Threading.Thread
    Public Shared TheCertResult As String
    ''' <summary>
    ''' DirectoriesFound and FilesFound have no As clause, so they are typed Object and are
    ''' late-bound wherever they are used.
    ''' </summary>
    Dim DirectoriesFound
    Dim FilesFound
    Public FilesFoundCount As Long
    ''' <summary>
    ''' Locker, MD5Locker and ScanLocker are separate counting semaphores, so waiting on one does
    ''' not block holders of another.
    ''' </summary>
    Dim Locker As System.Threading.Semaphore
    Dim ThreadsComplete As Integer
    Dim SpawnedThreads As Integer
    Public ThreatCount As Integer
    Public CookieCount As Integer
    Public SuspiciousCount As Integer
    Public Shared UpdateRunning As Boolean
    Public Shared InLangTimer As Boolean
    Public Shared InScanTime As Boolean
    Public Shared AutoRemove As Boolean
    Public Shared ThePBMax As Integer
    Public Shared ThePBValue As Integer
    Public Shared InSwitchTransistion As Boolean
    Public Shared OnFile As String
    Public Shared OnCount As Long
    Public Shared TotalFiles As Integer
    Public Shared LastCount As Integer
    Public Shared PauseScan As Boolean
    Public Shared StopScan As Boolean
    Public UpdateTimeVar As DateTime
    Public Shared ThreatsDeleted As Integer
    Public Shared ThreatsQuar As Integer
    Public Shared ThreatsNeedReboot As Integer
    Public Shared TheIPCName As String
    ''' <summary>
    ''' MiddleManSend is typed as the IMiddleman interface from IPC.Common and sits beside a shared
    ''' IChannel, both from .NET Remoting, so one channel and proxy serve the whole process.
    ''' </summary>
    Public Shared MiddleManSend As IMiddleman
    Public Shared channel As IChannel
    ''' <summary>
    ''' Declare binds this kernel32 export by name when it is first called, and both size arguments
    ''' are 32-bit values.
    ''' </summary>
    Private Declare Function SetProcessWorkingSetSize Lib "kernel32.dll" (ByVal hProcess As IntPtr, ByVal dwMinimumWorkingSetSize As Int32, ByVal dwMaximumWorkingSetSize As Int32) As Int32
    ''' <summary>
    ''' The A alias selects the ANSI entry point, so the module name is marshaled as an ANSI string,
    ''' and the handle comes back as a 32-bit Integer rather than IntPtr.
    ''' </summary>
    Private Declare Function GetModuleHandle Lib "kernel32" Alias "GetModuleHandleA" (ByVal lpModuleName As String) As Integer
    ''' <summary>
    ''' This import uses DllImport with StdCall instead of Declare, and takes the module handle as
    ''' IntPtr.
    ''' </summary>
    <DllImport("kernel32", EntryPoint:="FreeLibrary", CallingConvention:=CallingConvention.StdCall)> _
    Private Shared Function FreeLibrary(ByVal hModule As IntPtr) As Boolean
    End Function
    Private MD5Locker As System.Threading.Semaphore
    Dim ScanLocker As System.Threading.Semaphore
    Public FilesToScan As Collection
    Public obj As LockClass
    ''' <summary>
    ''' A System.Threading.Timer fires its callback on a thread-pool thread, so any control access
    ''' from that callback must be marshaled back with Invoke.
    ''' </summary>
    Private oTimer As System.Threading.Timer

    ''' <summary>
    ''' Declare Unicode marshals both paths as UTF-16 strings to the W entry point, and the flags
    ''' use the MoveFileFlags type.
    ''' </summary>
    Public Declare Unicode Function MoveFileEx Lib "kernel32.dll" Alias "MoveFileExW" (ByVal lpExistingFileName As String, ByVal lpNewFileName As String, ByVal dwFlags As MoveFileFlags) As Integer


#End Region
#Region "Properties"

#End Region
    Public Shared TheCommandLine As String
    Public Shared LastBlockedProcess As String
    Public Shared LastLearnedProcess As String
    Public Shared ModeIn As String
#Region "WinForms Code"

#End Region

#Region "Graphics"


    ''' <summary>
    ''' The images come in three states (hover, down and up), each with an EN and an SP variant.
    ''' </summary>
    Public StatusButtonHoverImagePathEN As Bitmap
    Public StatusButtonDownImagePathEN As Bitmap
    Public StatusButtonUpImagePathEN As Bitmap
    Public StatusButtonHoverImagePathSP As Bitmap
    Public StatusButtonDownImagePathSP As Bitmap
    Public StatusButtonUpImagePathSP As Bitmap

#End Region
#Region "FirstRunForm"
    Dim TheForm As FirstRunForm
#End Region
#Region "SingleInstance"
    ''' <summary>
    ''' Storing the Mutex in a field keeps the object referenced for the lifetime of the form rather
    ''' than a single method.
    ''' </summary>
    Private m_Mutex As Mutex
    Private m_UniqueIdentifier As String
    Public ThreatOnNum As Integer
    Public Shared TimerDead As Boolean
#End Region
    Public Shared ScanTheseFolders As String
    Public Shared InTick As Boolean
    Public Shared RightClickScan As Boolean
    Public Shared RightClickScanSize As Integer
    Public TempCollection As Collection

End Class
