' Runs an MD5 scan in two passes and downloads files over HTTP. StartMD5Scan builds a
' pipe-delimited list of directories: user profile roots, system32, temp and browser caches for a
' quick scan, or only the system drive root for a full scan. It first runs ScanRunners on a worker
' thread to hash running processes and their loaded modules. It then starts MD5Thread with the
' directory list packed into the thread's Name. The UI thread pumps messages throughout and
' watches the StopScan and PauseScan flags. The two download functions stream a response to a file
' in 1000-byte chunks, one of them feeding a progress gauge.
Imports REAL_AV_IPC_CLIENT.IPC_CLIENT_CLASS
Imports System.Runtime.Serialization.Formatters.Binary
Imports System.Runtime.Remoting
Imports System.Runtime.Remoting.Channels.Ipc
Imports System.Runtime.Serialization.Formatters
Imports System.IO.Compression
Imports System.IO
Imports System.Runtime.Remoting.Channels
Imports GalveTro.Proxy
Imports Microsoft.Win32
Imports System.Management
Imports System.Security.Cryptography
Imports System.Security.Cryptography.X509Certificates
Imports System.ServiceProcess
Imports System.Object

Partial Public Class Form1
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "
#End Region

#Region " Start An MD5 Scan "
    Public Sub StartMD5Scan(ByVal IsQuickScan As Boolean)
        ' Any failing statement, such as a missing environment variable, falls through to the next
        ' statement instead of aborting the scan setup.
        On Error Resume Next
        Dim DirStr As String = Nothing
        If IsQuickScan = True Then
            Dim windir As String = System.Environment.GetEnvironmentVariable("WINDIR")
            Dim tmpdir As String = System.Environment.GetEnvironmentVariable("Temp")
            Dim LOCALPROFILE As String = System.Environment.GetEnvironmentVariable("USERPROFILE")
            Dim LOCALAPPDATAPROFILE As String = System.Environment.GetEnvironmentVariable("LOCALAPPDATA")
            Dim Drive As String = Nothing
            ' The first two characters of WINDIR give the drive, so "C:\Windows" becomes "C:".
            Drive = Mid(windir, 1, 2)

            If System.IO.Directory.Exists(Drive & "\documents and settings\") = True Then
                DirStr = DirStr & Drive & "\documents and settings\|"
            End If
            If System.IO.Directory.Exists(Drive & "\users\") = True Then
                DirStr = DirStr & Drive & "\users\|"
            End If

            If System.IO.Directory.Exists(windir & "\system32\") = True Then
                DirStr = DirStr & windir & "\system32\|"
            End If
            If System.IO.Directory.Exists(tmpdir) = True Then
                ' TEMP is appended as the environment returns it, without a trailing backslash.
                DirStr = DirStr & tmpdir & "|"
            End If

            If System.IO.Directory.Exists(LOCALPROFILE & "\Local Settings\Temporary Internet Files\") = True Then
                DirStr = DirStr & LOCALPROFILE & "\Local Settings\Temporary Internet Files\|"
            End If
            If System.IO.Directory.Exists(LOCALAPPDATAPROFILE & "\Microsoft\Windows\Temporary Internet Files\Low\Content.IE5\") = True Then
                DirStr = DirStr & LOCALAPPDATAPROFILE & "\Microsoft\Windows\Temporary Internet Files\Low\Content.IE5\|"
            End If

            If System.IO.Directory.Exists(LOCALAPPDATAPROFILE & "\Microsoft\Windows\Temporary Internet Files\") = True Then
                DirStr = DirStr & LOCALAPPDATAPROFILE & "\Microsoft\Windows\Temporary Internet Files\|"
            End If
        Else
            Dim windir As String = System.Environment.GetEnvironmentVariable("WINDIR")
            Dim Drive As String = Nothing
            Drive = Mid(windir, 1, 2)
            ' A full scan lists only the system drive root, for example "C:\|".
            DirStr = Drive & "\|"
        End If

        TheStatus.Text = LanguageConversionForImagePaths("System.String", "Scanning Memory", "")
        ' The process pass must finish before the file pass starts, so the UI thread polls it
        ' every 5 ms and calls DoEvents to keep the form responsive.
        Dim ScanMem As New System.Threading.Thread(AddressOf ScanRunners)
        ScanMem.Start()

        While ScanMem.IsAlive
            System.Threading.Thread.Sleep(5)
            System.Windows.Forms.Application.DoEvents()
        End While


        Dim MD5 As New System.Threading.Thread(AddressOf MD5Thread)
        ' The directory list and two "True" values are joined with "!^!", for example
        ' "C:\|!^!True!^!True".
        MD5.Name = DirStr & "!^!" & "True" & "!^!" & "True"
        MD5.Start()

        While MD5.IsAlive
            ' Until OnFile holds a file name, the status keeps showing the preparing message.
            If OnFile = "" Then : TheStatus.Text = LanguageConversionForImagePaths("System.String", "Preparing To Scan...", ""): End If
            System.Threading.Thread.Sleep(10)
            System.Windows.Forms.Application.DoEvents()

            ' Returns at once without waiting for the MD5 thread to end.
            If StopScan Then
                Exit Sub
            Else
                ' Holds the UI thread here, refreshing the status, until PauseScan is cleared.
                While PauseScan
                    System.Windows.Forms.Application.DoEvents()
                    System.Threading.Thread.Sleep(5)
                    TheStatus.Text = LanguageConversionForImagePaths("System.String", "Scanning Paused", "")
                End While
            End If
        End While

    End Sub

    ''' <summary>
    ''' Paths are upper-cased before they are used as keys, so the same file reached with different
    ''' casing is hashed only once across processes.
    ''' </summary>
    Private Sub ScanRunners()

        Dim TheList() As System.Diagnostics.Process
        TheList = System.Diagnostics.Process.GetProcesses
        Dim Module_NAME As String = Nothing
        Dim TheMD5 As String = Nothing
        Dim counter As Long

        For Each Process As System.Diagnostics.Process In TheList
            ' Reading MainModule can throw for processes that cannot be opened, and the outer Try
            ' then skips that process entirely.
            Try
                ' Removes the "\??\" prefix that some module paths carry.
                Module_NAME = Replace(Process.MainModule.FileName, "\??\", Nothing)
                If Module_NAME <> Nothing Then
                    If LockClass.BuildList.ContainsKey(UCase(Module_NAME)) = False Then
                        TheMD5 = MD5_ver2.MD5File2(Module_NAME)
                        LockClass.BuildList.Add(UCase(Module_NAME), UCase(TheMD5))
                    End If
                End If
                For counter = 0 To Process.Modules.Count - 1
                    ' An unreadable module skips only itself, not the rest of the process's
                    ' modules.
                    Try
                        Module_NAME = Replace(Process.Modules(counter).FileName, "\??\", Nothing)
                        If LockClass.BuildList.Contains(UCase(Module_NAME)) = False Then
                            TheMD5 = MD5_ver2.MD5File2(Module_NAME)
                            ' Loaded modules are recorded only when a hash came back, and they
                            ' also go into TheModules.
                            If TheMD5 <> Nothing Then
                                LockClass.BuildList.Add(UCase(Module_NAME), UCase(TheMD5))
                                If TheModules.Contains(UCase(Module_NAME)) = False Then
                                    TheModules.Add(UCase(Module_NAME), UCase(Module_NAME))
                                End If
                            End If
                        End If
                    Catch
                    End Try
                Next
            Catch ex As Exception
            End Try

        Next

    End Sub

    Public Function DownloadChunks(ByVal sURL As String, ByVal pProgress As pbar.GaugeThisBar, ByVal Filename As String) As Boolean
        ' A non-empty Dir result means the file exists, so it is deleted before being recreated.
        If Dir(Filename) <> "" Then : Kill(Filename)
        End If

        ' The file is created outside the Try, so a failure to create it reaches the caller
        ' instead of returning False.
        Dim objFS As New IO.FileStream(Filename, IO.FileMode.Create)
        ' A VB array upper bound of 999 gives 1000 bytes, matching the Read count.
        Dim buffer(999) As Byte
        Dim bytesRead As Integer
        Dim strData As String = Nothing
        Dim objHttpWRQ As System.Net.HttpWebRequest
        Dim objHttpWRS As System.Net.HttpWebResponse
        Dim objStreamResponse As IO.Stream

        Try
            objHttpWRQ = System.Net.HttpWebRequest.Create(sURL)
            objHttpWRS = objHttpWRQ.GetResponse()
            objStreamResponse = objHttpWRQ.GetResponse().GetResponseStream

            pProgress.MaxValue = objHttpWRS.ContentLength()
            Do
                bytesRead = objStreamResponse.Read(buffer, 0, 1000)
                objFS.Write(buffer, 0, bytesRead)
                ' The gauge is clamped to MaxValue: with MaxValue 2500, three 1000-byte reads give
                ' 1000, then 2000, then 2500 instead of 3000.
                If pProgress.Value + bytesRead <= pProgress.MaxValue Then
                    pProgress.Value += bytesRead
                Else
                    pProgress.Value = pProgress.MaxValue
                End If
            Loop While bytesRead <> 0

            ' Fills the bar even when fewer bytes arrived than ContentLength announced.
            pProgress.Value = pProgress.MaxValue
            objStreamResponse.Close()
            objFS.Close()
            DownloadChunks = True

            objFS.Close()

        Catch ex As Exception
            ' Any bytes already written stay in the file at Filename, and False tells the caller
            ' the download did not complete.
            DownloadChunks = False
            objFS.Close()
            If objStreamResponse IsNot Nothing Then objStreamResponse.Close()
            If objHttpWRS IsNot Nothing Then objHttpWRS.Close()
        End Try


    End Function

    ''' <summary>
    ''' Works like DownloadChunks without a gauge and calls DoEvents after every chunk so the form
    ''' stays responsive on the calling thread.
    ''' </summary>
    Public Function DownloadChunksNoPbar(ByVal sURL As String, ByVal Filename As String) As Boolean
        If Dir(Filename) <> "" Then : Kill(Filename)
        End If

        Dim objFS As New IO.FileStream(Filename, IO.FileMode.Create)
        Dim buffer(999) As Byte
        Dim bytesRead As Integer
        Dim strData As String = Nothing
        Dim objHttpWRQ As System.Net.HttpWebRequest
        Dim objHttpWRS As System.Net.HttpWebResponse
        Dim objStreamResponse As IO.Stream

        Try
            objHttpWRQ = System.Net.HttpWebRequest.Create(sURL)
            objHttpWRS = objHttpWRQ.GetResponse()
            objStreamResponse = objHttpWRQ.GetResponse().GetResponseStream

            Do
                bytesRead = objStreamResponse.Read(buffer, 0, 1000)
                objFS.Write(buffer, 0, bytesRead)
                Application.DoEvents()
            Loop While bytesRead <> 0

            objStreamResponse.Close()
            objFS.Close()
            DownloadChunksNoPbar = True
            objFS.Close()

        Catch ex As Exception
            ' On failure the partly written file is left in place and False is returned.
            DownloadChunksNoPbar = False
            objFS.Close()
            If objStreamResponse IsNot Nothing Then objStreamResponse.Close()
            If objHttpWRS IsNot Nothing Then objHttpWRS.Close()
        End Try


    End Function

#End Region


End Class
