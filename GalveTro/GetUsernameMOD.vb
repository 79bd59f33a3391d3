Imports System.Security.Principal
Imports System.Management
Imports Microsoft.Win32


Module GetUsernameMOD
    Public Function GetJustUsername() As String
        On Error Resume Next
        'Determine username to use - fix sytem\username to simply username if needed
        Dim TheWI As String
        If InStr(System.Security.Principal.WindowsIdentity.GetCurrent().Name.ToString, "\") > 0 Then
            Dim fullname() As String = Split(System.Security.Principal.WindowsIdentity.GetCurrent().Name.ToString, "\")
            TheWI = fullname(1).ToString
            Return TheWI
        Else
            TheWI = System.Security.Principal.WindowsIdentity.GetCurrent().Name.ToString
            Return TheWI
        End If

    End Function

End Module
