' Stand-in for the Windows INI profile functions of kernel32 (GetPrivateProfileString,
' WritePrivateProfileString, GetPrivateProfileInt), which Mono does not have. Same names and
' signatures; reads and writes the INI file itself: [Section] lines, key=value lines, names
' case-insensitive, default when missing, file and section made on write, key deleted when the
' value is Nothing, section deleted when the key is Nothing.
Imports System.IO
Imports System.Text

Public Module PrivateProfile
    Private ReadOnly Gate As New Object

    Private Function Lines(ByVal lpFileName As String) As List(Of String)
        lpFileName = FileOf(lpFileName)
        If Not File.Exists(lpFileName) Then Return New List(Of String)
        Return New List(Of String)(File.ReadAllLines(lpFileName, Encoding.Default))
    End Function

    Private Function FileOf(ByVal lpFileName As String) As String
        If Path.DirectorySeparatorChar = "/"c Then Return lpFileName.Replace("\"c, "/"c)
        Return lpFileName
    End Function

    Private Function SectionOf(ByVal line As String) As String
        line = line.Trim()
        If line.StartsWith("[") AndAlso line.Contains("]") Then Return line.Substring(1, line.IndexOf("]"c) - 1).Trim()
        Return Nothing
    End Function

    Private Function KeyOf(ByVal line As String) As String
        If line.TrimStart().StartsWith(";") OrElse Not line.Contains("=") Then Return Nothing
        Return line.Substring(0, line.IndexOf("="c)).Trim()
    End Function

    ' Finds the section's header line and the key's line (-1 when missing).
    Private Sub Find(ByVal all As List(Of String), ByVal section As String, ByVal key As String, ByRef header As Integer, ByRef keyLine As Integer, ByRef lastLine As Integer)
        header = -1 : keyLine = -1 : lastLine = -1
        For i As Integer = 0 To all.Count - 1
            Dim s As String = SectionOf(all(i))
            If s IsNot Nothing Then
                If header >= 0 Then Exit For
                If String.Equals(s, section, StringComparison.OrdinalIgnoreCase) Then header = i : lastLine = i
            ElseIf header >= 0 Then
                If all(i).Trim() <> "" Then lastLine = i
                If key IsNot Nothing AndAlso keyLine < 0 AndAlso String.Equals(KeyOf(all(i)), key, StringComparison.OrdinalIgnoreCase) Then keyLine = i
            End If
        Next
    End Sub

    Public Function GetPrivateProfileString(ByVal lpApplicationName As String, ByVal lpKeyName As String, ByVal lpDefault As String, ByVal lpReturnedString As StringBuilder, ByVal nSize As Integer, ByVal lpFileName As String) As Integer
        Dim value As String = If(lpDefault, "").TrimEnd()
        SyncLock Gate
            Dim all As List(Of String) = Lines(lpFileName)
            Dim header, keyLine, lastLine As Integer
            Find(all, lpApplicationName, lpKeyName, header, keyLine, lastLine)
            If keyLine >= 0 Then
                value = all(keyLine).Substring(all(keyLine).IndexOf("="c) + 1).Trim()
                If value.Length > 1 AndAlso (value(0) = """"c Or value(0) = "'"c) AndAlso value(value.Length - 1) = value(0) Then value = value.Substring(1, value.Length - 2)
            End If
        End SyncLock
        If value.Length > nSize - 1 Then value = value.Substring(0, Math.Max(nSize - 1, 0))
        lpReturnedString.Length = 0
        lpReturnedString.Append(value)
        Return value.Length
    End Function

    Public Function WritePrivateProfileString(ByVal lpApplicationName As String, ByVal lpKeyName As String, ByVal lpString As String, ByVal lpFileName As String) As Integer
        Try
            SyncLock Gate
                Dim all As List(Of String) = Lines(lpFileName)
                Dim header, keyLine, lastLine As Integer
                Find(all, lpApplicationName, lpKeyName, header, keyLine, lastLine)
                If lpKeyName Is Nothing Then
                    If header >= 0 Then all.RemoveRange(header, lastLine - header + 1)
                ElseIf lpString Is Nothing Then
                    If keyLine >= 0 Then all.RemoveAt(keyLine)
                ElseIf keyLine >= 0 Then
                    all(keyLine) = lpKeyName & "=" & lpString
                ElseIf header >= 0 Then
                    all.Insert(lastLine + 1, lpKeyName & "=" & lpString)
                Else
                    all.Add("[" & lpApplicationName & "]")
                    all.Add(lpKeyName & "=" & lpString)
                End If
                File.WriteAllLines(FileOf(lpFileName), all.ToArray(), Encoding.Default)
            End SyncLock
            Return 1
        Catch ex As Exception
            Return 0
        End Try
    End Function

    ' The value's leading digits (with a minus sign) as a number; 0 when it has none.
    Public Function GetPrivateProfileInt(ByVal lpApplicationName As String, ByVal lpKeyName As String, ByVal nDefault As Integer, ByVal lpFileName As String) As Integer
        Dim sb As New StringBuilder(256)
        If GetPrivateProfileString(lpApplicationName, lpKeyName, Nothing, sb, 256, lpFileName) = 0 Then Return nDefault
        Dim m As System.Text.RegularExpressions.Match = System.Text.RegularExpressions.Regex.Match(sb.ToString(), "^-?\d+")
        Return If(m.Success, CInt(Val(m.Value)), 0)
    End Function
End Module
