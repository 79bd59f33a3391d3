Imports System.Runtime.InteropServices

''' <summary>
''' Restarts the computer: the process takes the shutdown privilege into its token and asks
''' Windows to reboot. Without the rights or the Windows calls nothing happens.
''' </summary>
Public Module modToken
    Private Const TOKEN_ADJUST_PRIVILEGES As Integer = &H20
    Private Const TOKEN_QUERY As Integer = &H8
    Private Const SE_PRIVILEGE_ENABLED As Integer = &H2
    Private Const EWX_REBOOT As Integer = &H2
    Private Const EWX_FORCEIFHUNG As Integer = &H10

    <StructLayout(LayoutKind.Sequential, Pack:=1)> _
    Private Structure TokPriv1Luid
        Public Count As Integer
        Public Luid As Long
        Public Attr As Integer
    End Structure

    Private Declare Function GetCurrentProcess Lib "kernel32" () As IntPtr
    Private Declare Function OpenProcessToken Lib "advapi32" (ByVal ProcessHandle As IntPtr, ByVal DesiredAccess As Integer, ByRef TokenHandle As IntPtr) As Boolean
    Private Declare Auto Function LookupPrivilegeValue Lib "advapi32" (ByVal lpSystemName As String, ByVal lpName As String, ByRef lpLuid As Long) As Boolean
    Private Declare Function AdjustTokenPrivileges Lib "advapi32" (ByVal TokenHandle As IntPtr, ByVal DisableAllPrivileges As Boolean, ByRef NewState As TokPriv1Luid, ByVal BufferLength As Integer, ByVal PreviousState As IntPtr, ByVal ReturnLength As IntPtr) As Boolean
    Private Declare Function ExitWindowsEx Lib "user32" (ByVal uFlags As Integer, ByVal dwReason As Integer) As Boolean

    Public Sub Restart()
        Try
            Dim Token As IntPtr
            Dim Privilege As New TokPriv1Luid With {.Count = 1, .Attr = SE_PRIVILEGE_ENABLED}
            OpenProcessToken(GetCurrentProcess(), TOKEN_ADJUST_PRIVILEGES Or TOKEN_QUERY, Token)
            LookupPrivilegeValue(Nothing, "SeShutdownPrivilege", Privilege.Luid)
            AdjustTokenPrivileges(Token, False, Privilege, 0, IntPtr.Zero, IntPtr.Zero)
            ExitWindowsEx(EWX_REBOOT Or EWX_FORCEIFHUNG, 0)
        Catch ex As Exception
        End Try
    End Sub
End Module
