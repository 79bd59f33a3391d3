Imports System.Runtime.InteropServices

Module GetUNCFromMapped
    Private Declare Function WNetGetConnection Lib "mpr.dll" Alias _
   "WNetGetConnectionA" (ByVal lpszLocalName As String, ByVal _
   lpszRemoteName As String, ByRef cbRemoteName As Integer) As _
   Integer

    Public Function GetUncPath(ByVal strDriveLetter As String) As String
        On Error Resume Next

        ' Parameter is drive letter plus colon

        strDriveLetter = UCase(strDriveLetter)
        Dim RetVal As Integer
        Dim MapName As String = ""
        Dim MapBuffer As String = Space(260)
        Dim MapBuffLen As Integer = 260
        Dim icnt As Integer = 0
        Dim abyte() As Byte


        RetVal = WNetGetConnection(strDriveLetter.Substring(0, 1) & ":", MapBuffer, MapBuffLen)

        Do Until icnt = MapBuffLen - 1 Or MapBuffer.Substring(icnt + 1, 1) = ""
            abyte = StrToByteArray(MapBuffer.Substring(icnt, 1).ToString)

            If abyte(0) = 0 Then
                Exit Do
            End If

            MapName = MapName & MapBuffer.Substring(icnt, 1)
            icnt = icnt + 1
        Loop

        Return MapName.ToString

    End Function

    Public Function StrToByteArray(ByVal str As String) As Byte()
        On Error Resume Next
        Dim encoding As New System.Text.ASCIIEncoding
        Return encoding.GetBytes(str)
    End Function

End Module
