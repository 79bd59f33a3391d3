' Handles the main form's window lifetime, live scan-progress display and mouse dragging of the
' window, backed by class-wide Shared fields that the form's other code reads and writes. Closing
' from the normal window state only minimizes the form; other states dispose the notifiers,
' unregister the remoting channel and exit. OnTimedEvent runs as a TimerCallback off the UI
' thread, re-posts itself to the UI thread, and copies the interlocked scan counters and the
' current file into the labels. The mouse handlers record a grab point on left press, shift the
' form on move and release on left button up.
Imports System.Object
Imports System.Media
Imports System.ServiceProcess
Imports System.IO
Imports System.Collections
Imports System.Drawing
Imports System.Security
Imports Microsoft.Win32
Imports IWshRuntimeLibrary
Imports Microsoft.VisualBasic
Imports System.Management
Imports System.Security.Cryptography
Imports System.IO.File
Imports System.IO.Path
Imports System.IO.IsolatedStorage
Imports System.Runtime.Serialization.Formatters.Binary
Imports Microsoft.VisualBasic.FileIO
Imports System.Threading
Imports System.Xml.Serialization
Imports System.Runtime.Remoting.Channels
Imports System.Runtime.Remoting.Channels.Tcp
Imports System.Runtime.Remoting

Partial Public Class Form1
    Inherits System.Windows.Forms.Form

Public Shared AskInstallerCollection As New Microsoft.VisualBasic.Collection
Public Shared CancelWhitelist As Boolean = False
Public Shared AnimateUpdate As Boolean = False
    Public Shared LastLangSetting As String = ""
Public Shared CancelFileCheck As Boolean = False
    Public Shared RestoreIsDone As Boolean = False
Public Shared CancelUpdatesNow As Boolean = False
Public Shared CheckForConnectivity As Object = False
Public Shared InstallDirIS As String = Nothing
Public Shared ExecutableFiles As New Hashtable
''' <summary>
''' OnTimedEvent checks this flag on entry and again after updating, so a scan that ends
''' mid-callback still gets its display reset.
''' </summary>
Public Shared ScanIsRunning As Boolean = False
Public Shared ThreatsArray As New System.Collections.SortedList
Public Shared ThreatResult As String = ""
''' <summary>
''' Collection is a reference type, so these name the same collection objects WhitelistScanFile
''' holds when this class is initialized.
''' </summary>
Public Shared ScanGateways As Microsoft.VisualBasic.Collection = WhitelistScanFile.ScanGateways
Public Shared ScanUsing As Microsoft.VisualBasic.Collection = WhitelistScanFile.ScanUsing
Public Shared TheModules As New Microsoft.VisualBasic.Collection
Public Shared PasswordVerified As Boolean = False
Public Shared HomeUpdatesLocation As String = "http://updates.example:7000"
Public Shared TrackingCookies As New Microsoft.VisualBasic.Collection
Public Shared PublicText As String = Nothing
Public Shared SilentUntilBad As Boolean = False
Public Shared PublisherTxtVar As String = Nothing
Public Shared DescriptionTxtVar As String = Nothing
Public Shared LocationTxtVar As String = Nothing
Public Shared HashTxtVar As String = Nothing
Public Shared IPCCheck As Boolean = True
Public Shared NotifiedInfo As String = Nothing
Public Shared IsInjected As Boolean = False
''' <summary>
''' The string "0" converts implicitly to the Long 0.
''' </summary>
Public Shared NumBlocked As Long = "0"
Public Shared NumLearned As Long = "0"
Public Shared LastInstaller As String = ""
Public Shared TheInternalCount As Integer = 0


    Public WithEvents SetupGrid As C1.Win.C1FlexGrid.C1FlexGrid

    
    ''' <summary>
    ''' On Error Resume Next lets shutdown carry on if the channel was already unregistered in
    ''' FormClosing; End then terminates the process.
    ''' </summary>
    Private Sub Form1_Disposed(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Disposed

        ' Remove the channel
        On Error Resume Next


        ChannelServices.UnregisterChannel(channel)
        Dispose()
        Application.Exit()
        End


    End Sub

    Private Sub Form1_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing

        On Error Resume Next
        ' Settings are saved on every close request, including ones that only minimize.
        SaveAllSettings()
        ' A close from the normal state is cancelled and turned into a minimize; only minimized or
        ' maximized windows actually shut down.
        If Me.WindowState = FormWindowState.Normal Then
            e.Cancel = True
            Me.WindowState = FormWindowState.Minimized
            Exit Sub
        End If
        NotifierMain.Dispose()
        NotifierEnabled.Dispose()
        NotifierDisabled.Dispose()
        ' Remove the channel

        ChannelServices.UnregisterChannel(channel)
        Application.Exit()

    End Sub
    Private Sub OnTimedEvent(ByVal state As Object)

        On Error Resume Next

        If ScanIsRunning = False Then
            Exit Sub
        End If

        If Me.InvokeRequired Then
            ' Re-queues the same state on the UI thread; the re-posted call repeats the
            ' ScanIsRunning check.
            Me.BeginInvoke(New TimerCallback(AddressOf OnTimedEvent), New Object() {state})
            Exit Sub
        End If

        If (PauseScan = False) And (StopScan = False) Then
            ' Interlocked.Read gives whole 64-bit reads of counters that scanning threads update.
            ThreatsDetected.Text = Interlocked.Read(ThreatCount)
            SuspiciousFiles.Text = Interlocked.Read(SuspiciousCount)
            TrackingDetected.Text = Interlocked.Read(CookieCount)
            SuspiciousFilesMain.Text = Interlocked.Read(SuspiciousCount)
            ' This is a string comparison: "3" or "12" sorts above "0", so bold is applied once
            ' any count is non-zero.
            If ThreatsDetected.Text > "0" Then
                If Not ThreatsDetected.Font.Bold Then ThreatsDetected.Font = New Font(Me.Font, FontStyle.Bold)
                If Not ThreatsDetectedGrid.Font.Bold Then ThreatsDetectedGrid.Font = New Font(Me.Font, FontStyle.Bold)
            End If
            If SuspiciousFilesMain.Text > "0" Then
                If Not SuspiciousFilesMain.Font.Bold Then SuspiciousFilesMain.Font = New Font(Me.Font, FontStyle.Bold)
                If Not SuspiciousFiles.Font.Bold Then SuspiciousFiles.Font = New Font(Me.Font, FontStyle.Bold)

            End If
            If OnFile <> "" Then

                ' Percent is Value/MaxValue*100 rounded away from zero, e.g. 37 of 80 gives 46.25,
                ' shown as "46%"; with MaxValue 0 the result is NaN, caught below.
                Dim Z = CStr(Math.Round(CDbl(ScanProgress.Value / CDbl(CDbl(ScanProgress.MaxValue.ToString))) * 100, 0, MidpointRounding.AwayFromZero)) + "%"

                If Z <> "NaN%" Then
                    ScanPercent.Text = Z
                Else
                    ScanPercent.Text = "0%"
                End If
                ' Once TimerDead is set, the status text is no longer changed.
                If TimerDead = True Then Exit Sub
                ' Long paths show their first 40 characters, an arrow, then the file name, cut to
                ' 45 characters plus "..." when over 40.
                If Len(OnFile) > 40 Then
                    Dim OnFile2 = Path.GetFileName(OnFile)
                    If Len(OnFile2) > 40 Then
                        OnFile2 = Mid(OnFile2, 1, 45) + "..."
                    End If
                    ' The localized "Analyzing Results..." status is never overwritten by file
                    ' names.
                    If TheStatus.Text <> LanguageConversionForImagePaths("System.String", "Analyzing Results...", "") Then
                        TheStatus.Text = Mid(OnFile, 1, 40) & " --> " & OnFile2
                    End If
                Else
                    If TheStatus.Text <> LanguageConversionForImagePaths("System.String", "Analyzing Results...", "") Then
                        TheStatus.Text = OnFile
                    End If
                End If

            End If
            ' Only positive counts move the progress bar, so a zero or negative count leaves it
            ' where it is.
            If Not OnCount <= 0 Then
                If IsNumeric(OnCount) Then
                    ScanProgress.Value = OnCount
                End If
            End If


        End If
        If ScanIsRunning = False Then
            ScanProgress.Value = 0
            TheStatus.Text = LanguageConversionForImagePaths("System.String", "Complete", "")
            ScanPercent.Text = ""
        Else
            TheStatus.Refresh()
            ScanPercent.Refresh()
        End If

    End Sub
    ''' <summary>
    ''' The grab point is in client coordinates and stays under the pointer while dragging.
    ''' </summary>
    Private Sub Form1_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseDown

        On Error Resume Next

        If bMoving = False And e.Button = Windows.Forms.MouseButtons.Left Then
            DX = e.X
            DY = e.Y
            bMoving = True
        End If

    End Sub
    Private Sub Form1_MouseMove(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseMove

        On Error Resume Next


        ' Each move shifts the form by the pointer's offset from the grab point, which puts the
        ' grab point back under the pointer.
        If bMoving = True And (e.X <> DX Or e.Y <> DY) Then
            Left = Left + (e.X - DX)
            Top = Top + (e.Y - DY)
        End If

    End Sub
    Private Sub Form1_MouseUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseUp

        On Error Resume Next

        ' Only the left button ends a drag, matching the button that started it.
        If e.Button = Windows.Forms.MouseButtons.Left Then
            bMoving = False
        End If

    End Sub

End Class
