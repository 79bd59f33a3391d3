' Stand-in for Windows Script Host's "WScript.Shell" COM object (IWshRuntimeLibrary), which is
' not on Linux: CreateShortcut and the shortcut's TargetPath, read from the .lnk file's LinkInfo
' (Shell Link binary format).
Imports System.IO
Imports System.Runtime.InteropServices
Imports System.Text

Namespace IWshRuntimeLibrary
    <ProgId("WScript.Shell")>
    Public Class WshShell
        Public Function CreateShortcut(ByVal PathLink As String) As WshShortcut
            Return New WshShortcut(PathLink)
        End Function
    End Class

    Public Class WshShortcut
        Public ReadOnly Property TargetPath As String = ""

        ' Local links: base path and suffix (Unicode forms when present); network links: share\suffix.
        Friend Sub New(ByVal PathLink As String)
            If Not File.Exists(PathLink) Then Return
            Dim b() As Byte = File.ReadAllBytes(PathLink)
            Dim LinkFlags As Integer = BitConverter.ToInt32(b, &H14), At As Integer = &H4C
            If (LinkFlags And 1) <> 0 Then At += 2 + BitConverter.ToUInt16(b, At)
            If (LinkFlags And 2) = 0 Then Return
            Dim Field = Function(Offset As Integer) BitConverter.ToInt32(b, At + Offset)
            Dim Wide As Boolean = Field(4) >= &H24
            Dim Suffix As String = If(Wide AndAlso Field(&H20) <> 0, Text(b, At + Field(&H20), True), Text(b, At + Field(&H18), False))
            If (Field(8) And 1) <> 0 Then
                _TargetPath = If(Wide AndAlso Field(&H1C) <> 0, Text(b, At + Field(&H1C), True), Text(b, At + Field(&H10), False)) & Suffix
            ElseIf (Field(8) And 2) <> 0 Then
                Dim Net As Integer = At + Field(&H14)
                _TargetPath = Text(b, Net + BitConverter.ToInt32(b, Net + 8), False) & If(Suffix = "", "", "\" & Suffix)
            End If
        End Sub

        ' A zero-terminated string at Start, in the system code page or UTF-16.
        Private Shared Function Text(ByVal b() As Byte, ByVal Start As Integer, ByVal Unicode As Boolean) As String
            Dim Last As Integer = Start, Width As Integer = If(Unicode, 2, 1)
            Do While Last + Width <= b.Length AndAlso (b(Last) <> 0 Or (Unicode AndAlso b(Last + 1) <> 0))
                Last += Width
            Loop
            Return If(Unicode, Encoding.Unicode, Encoding.Default).GetString(b, Start, Last - Start)
        End Function
    End Class
End Namespace
