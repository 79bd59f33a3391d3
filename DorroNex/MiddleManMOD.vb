Imports System.IO
Imports System.Management
Imports IPC.Common

''' <summary>
''' Takes the program's requests over IPC. Each request is "pipe|command"; the pipe names the
''' program's own channel, where answers go back through SendMessage.
''' </summary>
Public Class MiddleManMOD
    Inherits MarshalByRefObject
    Implements IMiddleman

    Public Sub SetText(ByVal value As String) Implements IMiddleman.SetText
        On Error Resume Next
        Dim Pipe As String = Split(value, "|")(0)
        Dim Command As String = Mid(value, Len(Pipe) + 2)
        Dim Setting As String = Mid(Command, InStr(Command, "=") + 1)
        Service1.TheIPCPipe = Pipe
        If Not Service1.AllPipes.Contains(Pipe) Then Service1.AllPipes.Add(Pipe, Pipe)

        Select Case Split(Command, "=")(0)
            Case "ModeChange"
                Service1.CurrentMode = Setting
                Service1.SaveIniSettings()
                Service1.SendMessage(Pipe, "ModeIn=" & Service1.CurrentMode)
            Case "WhatMode"
                Service1.SendMessage(Pipe, "ModeIn=" & If(Service1.CurrentMode = "Stopped", "Disabled", Service1.CurrentMode))
            Case "En"
                Service1.LoadIniSettings()
            Case "Dis"
                Service1.CurrentMode = "Stopped"
            Case "GetLearnedBlockedNum"
                Service1.LearnedProcsNum = Service1.LearnedProcCollection.Count
                Service1.SendMessage(Pipe, "NumLearned=" & Service1.LearnedProcsNum)
                Service1.SendMessage(Pipe, "NumBlocked=" & Service1.BlockedProcsNum)
            Case "IsInjected"
                Service1.SendMessage(Pipe, "IsInjected=" & Service1.IsInjected)
            Case "WhitelistItem"
                Setting = UCase(Setting)
                If Service1.BlackProcCollection.Contains(Setting) Then Service1.BlackProcCollection.Remove(Setting)
                If Not Service1.LearnedProcCollection.Contains(Setting) Then Service1.LearnedProcCollection.Add(Setting, Setting)
            Case "BlacklistItem"
                Setting = UCase(Split(Setting, "|")(0))
                If Service1.LearnedProcCollection.Contains(Setting) Then Service1.LearnedProcCollection.Remove(Setting)
                If Not Service1.BlackProcCollection.Contains(Setting) Then Service1.BlackProcCollection.Add(Setting, Setting)
            Case "ReloadW"
                ReloadList(Service1.LearnedProcCollection, "bp_a.dat")
            Case "ReloadB"
                ReloadList(Service1.BlackProcCollection, "bp_bl.dat")
            Case "TheHashBack"
                Service1.HashBack = Setting
            Case "FileSent"
                Service1.FileSent = True
            Case "KillFile"
                File.Delete(Setting)
            Case "StartRestorePoint"
                Dim RestorePoint As New ManagementClass("root\default", "SystemRestore", Nothing)
                RestorePoint.InvokeMethod("CreateRestorePoint", New Object() {"MelleDor Personal Edition", 0, 100})
                Service1.SendMessage(Pipe, "RestorePointSet")
        End Select
    End Sub

    ''' <summary>
    ''' Reads a list file of the install folder again, one upper-cased hash a line, into List.
    ''' </summary>
    Private Shared Sub ReloadList(ByVal List As Collection, ByVal FileName As String)
        SyncLock List
            List.Clear()
            If Not File.Exists(Service1.InstallDirIS & FileName) Then Exit Sub
            For Each Line As String In File.ReadAllLines(Service1.InstallDirIS & FileName)
                Line = UCase(Line)
                If Line <> "" And Not List.Contains(Line) Then List.Add(Line, Line)
            Next
        End SyncLock
    End Sub
End Class
