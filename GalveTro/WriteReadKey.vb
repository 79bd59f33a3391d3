Imports System
Imports System.Management
Imports System.Text
Imports System.Runtime.InteropServices
Imports System.IO
Imports System.Security.Cryptography

Module WriteReadKey


    Public Class IniFile

        Private strFilename As String


        Private Declare Function FlushPrivateProfileString Lib "kernel32" _
         Alias "WritePrivateProfileStringA" _
        (ByVal lpApplicationName As Int32, _
         ByVal lpKeyName As Int32, _
         ByVal lpString As Int32, _
         ByVal lpFileName As String) As Int32

        Sub New(ByVal Filename As String)
            strFilename = Filename
        End Sub


        ReadOnly Property FileName() As String
            Get
                FileName = strFilename
            End Get
        End Property


        Function GetString(ByVal Section As String, _
        ByVal Key As String, ByVal _
        [Default] As String) As String

            On Error Resume Next


            Dim intCharCount As Int32
            Dim objResult As New System.Text.StringBuilder(256)

            intCharCount = GetPrivateProfileString(Section, Key, _
            [Default], objResult, _
            objResult.Capacity, strFilename)

            If intCharCount > 0 Then

                GetString = Mid(objResult.ToString, 1, intCharCount)

            End If

        End Function


        Sub WriteString(ByVal Section As String, _
                        ByVal Key As String, ByVal Value As String)

            On Error Resume Next

            Dim intCharCount As Int32

            intCharCount = WritePrivateProfileString(Section, Key, _
            Value, strFilename)

            Flush()

        End Sub


        Private Sub Flush()

            'Write any unwritten data to the INI file
            On Error Resume Next

            Dim intReturnValue As Int32

            intReturnValue = FlushPrivateProfileString(0, 0, 0, strFilename)

        End Sub

    End Class

    Public Function WriteKeyToFile(ByVal DateExpires As Date, ByVal KeyType As String, ByVal DateEntered As Date, ByVal TheUID As String)

        On Error Resume Next

        'Crypter - Decrypt
        'Read from INI File for sys.dat

        'remove hidden/system from sys.dat
        AttribMOD.SetAttribNormal(Application.StartupPath & "\" & "sys.dat")

        Dim RegisteredWriteReadKey As New WriteReadKey.IniFile(Application.StartupPath & "\" & "sys.dat")
        RegisteredWriteReadKey.WriteString("ExpiresString", "ExpiresKey", DateExpires.ToString)
        RegisteredWriteReadKey.WriteString("KeyString", "KeyKey", KeyType)
        RegisteredWriteReadKey.WriteString("DateEnteredString", "DateEnteredKey", DateEntered.ToString)
        RegisteredWriteReadKey.WriteString("TheUIDString", "TheUIDKey", TheUID)

        RegisteredWriteReadKey = Nothing

        'SET sys.dat ENCRYPTION FILE BACK HIDDEN
        AttribMOD.SetAttribHiddenSystem(Application.StartupPath & "\" & "sys.dat")


        Return True


    End Function

    Public Function AmIExpired() As Boolean
        On Error Resume Next

        'remove hidden/system from sys.dat
        AttribMOD.SetAttribNormal(Application.StartupPath & "\" & "sys.dat")

        'Crypter - Decrypt
        'Read from INI File for sys.dat

        If Not File.Exists(Application.StartupPath & "\" & "sys.dat") Then
            AttribMOD.SetAttribHiddenSystem(Application.StartupPath & "\" & "sys.dat")
            AmIExpired = True
            Exit Function
        End If

        Dim RegisteredWriteReadKey As New WriteReadKey.IniFile(Application.StartupPath & "\" & "sys.dat")
        Dim ExpiresDate As Date = RegisteredWriteReadKey.GetString("ExpiresString", "ExpiresKey", KeySystem.GetCurrentDateAndTimeOnServer)
        Dim TodayDate As Date = KeySystem.GetCurrentDateAndTimeOnServer

        Dim diff As String = DateDiff(DateInterval.Day, TodayDate, ExpiresDate)

        'trial for 30 days
        Dim keytype As String
        keytype = RegisteredWriteReadKey.GetString("KeyString", "KeyKey", "Trial")

        If keytype = "Trial" And diff > 30 Then
            'trial key
            AttribMOD.SetAttribHiddenSystem(Application.StartupPath & "\" & "sys.dat")
            Return True
        End If

        Dim DateEntered As String = RegisteredWriteReadKey.GetString("TheUIDString", "TheUIDKey", "")

        If KeySystem.GetMyID <> DateEntered And DateEntered <> "" Then
            AttribMOD.SetAttribHiddenSystem(Application.StartupPath & "\" & "sys.dat")
            Return True
        End If

        If diff > 0 Then
            AttribMOD.SetAttribHiddenSystem(Application.StartupPath & "\" & "sys.dat")
            Return False
        Else
            AttribMOD.SetAttribHiddenSystem(Application.StartupPath & "\" & "sys.dat")
            Return True
        End If

    End Function

    Public Function DaysRemainingSubscrip() As String
        On Error Resume Next

        'remove hidden/system from sys.dat
        AttribMOD.SetAttribNormal(Application.StartupPath & "\" & "sys.dat")


        Dim RegisteredWriteReadKey As New WriteReadKey.IniFile(Application.StartupPath & "\" & "sys.dat")
        Dim ExpiresDate As Date = RegisteredWriteReadKey.GetString("ExpiresString", "ExpiresKey", KeySystem.GetCurrentDateAndTimeOnServer)
        Dim TodayDate As Date = KeySystem.GetCurrentDateAndTimeOnServer


        Dim CANTDoIt As String = DateDiff(DateInterval.Day, TodayDate, ExpiresDate)

        If CANTDoIt > "0" Then
            CANTDoIt = CANTDoIt + 1 'we want to be more accurate
        End If


        If Not File.Exists(Application.StartupPath & "\" & "sys.dat") Then
            AttribMOD.SetAttribHiddenSystem(Application.StartupPath & "\" & "sys.dat")
            Return Form1.LanguageConversionForImagePaths("System.String", "EXPIRED", "")
        End If

        If CANTDoIt = vbNullString Then
            AttribMOD.SetAttribHiddenSystem(Application.StartupPath & "\" & "sys.dat")
            Return Form1.LanguageConversionForImagePaths("System.String", "EXPIRED", "")
        End If

        If CANTDoIt = "" Then
            AttribMOD.SetAttribHiddenSystem(Application.StartupPath & "\" & "sys.dat")
            Return Form1.LanguageConversionForImagePaths("System.String", "EXPIRED", "")
        End If


        If Not IsNumeric(CANTDoIt) Then
            AttribMOD.SetAttribHiddenSystem(Application.StartupPath & "\" & "sys.dat")
            Return Form1.LanguageConversionForImagePaths("System.String", "EXPIRED", "")
        End If

        If InStr(CANTDoIt, "-") Or CANTDoIt = "0" Then
            AttribMOD.SetAttribHiddenSystem(Application.StartupPath & "\" & "sys.dat")
            Return Form1.LanguageConversionForImagePaths("System.String", "EXPIRED", "")
        End If

        AttribMOD.SetAttribHiddenSystem(Application.StartupPath & "\" & "sys.dat")

        Return CANTDoIt

    End Function

End Module
