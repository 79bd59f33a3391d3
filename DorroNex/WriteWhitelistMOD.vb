Imports System.IO

''' <summary>
''' The service's own records in the install folder: what it learned and what it blocked.
''' </summary>
Public Module WriteWhitelistMOD
    Private ReadOnly FileLock As New Object

    ''' <summary>
    ''' Appends a learned hash to bp_a.dat, or a learned program name to bp_procsn.dat, one a line,
    ''' as the program appends its own.
    ''' </summary>
    Public Sub WriteLprocs(ByVal Entry As String, ByVal IsProcName As Boolean)
        Try
            SyncLock FileLock
                File.AppendAllText(Service1.InstallDirIS & If(IsProcName, "bp_procsn.dat", "bp_a.dat"), Entry & vbNewLine)
            End SyncLock
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Records an event in Events.dat: time, what happened, the program's path and hash.
    ''' </summary>
    Public Sub WriteLog(ByVal Message As String, ByVal ProgramPath As String, ByVal Hash As String)
        Try
            SyncLock FileLock
                File.AppendAllText(Service1.InstallDirIS & "Events.dat", Now.ToString("yyyy-MM-dd HH:mm:ss") & vbTab & Message & vbTab & ProgramPath & vbTab & Hash & vbNewLine)
            End SyncLock
        Catch ex As Exception
        End Try
    End Sub
End Module
