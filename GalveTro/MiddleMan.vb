Imports IPC.Common
Imports System.Management
Imports System.IO

Public Class MiddleMan
    Inherits MarshalByRefObject
    Implements IMiddleman


    Private JustTheProcess As String = Nothing
    Public Shared AskInstallVar As Boolean = False
    Public Shared AskInstallDescription As String = ""
    Public Shared AskInstallCompany As String = ""
    Public Shared AskInstallCommand As String = ""
    Public Shared AskInstallCertified As String = ""
    Public Shared AskInstallLaunchedPID As New Process
    Public Shared AskLastInstallerPath As String = ""
    Public Shared AskInstallerMD5 As String = ""

    Dim VersionInfo As System.Diagnostics.FileVersionInfo
    Dim AfterUnc As String = Nothing
    Public Sub SetText(ByVal value As String) Implements IMiddleman.SetText
        On Error Resume Next

        Dim LogInfoForUs As String = ""
        Dim TheSplit As Object() = Nothing


        Dim SkipBack As Boolean = False


        If Mid(value, 1, 10) = "SessionID=" Then
            value = Replace(value, "SessionID=", Nothing)
            Dim Splitter As String() = Split(value, "!*!")
            LogInfoForUs = Splitter(0).ToString
            value = Replace(value, LogInfoForUs & "!*!", Nothing)
            SkipBack = True
        End If


        If Mid(value, 1, 13) = "InstalledApp=" Then

            value = Replace(value, "InstalledApp=", Nothing)

            Dim Splitter As String() = Split(value, "!*!")

            If Form1.AskInstallerCollection.Contains(value) = False Then
                Form1.AskInstallerCollection.Add(value, value)
            End If



        End If

        If Mid(value, 1, 18) = "PossibleInstaller=" Then

            value = Replace(value, "PossibleInstaller=", Nothing)

            Dim SplitList As String() = Split(value, "!*!")


            AskInstallCertified = SplitList(2)
            AskInstallCommand = SplitList(1)

            AskLastInstallerPath = UCase(SplitList(0))
            AskInstallerMD5 = SplitList(3)

            Dim TheFileVersionInfo = System.Diagnostics.FileVersionInfo.GetVersionInfo(SplitList(0))

            If TheFileVersionInfo.FileDescription = "" = False And TheFileVersionInfo.FileDescription = Nothing = False Then
                AskInstallDescription = TheFileVersionInfo.FileDescription
            Else
                AskInstallDescription = ""
            End If


            If TheFileVersionInfo.CompanyName = "" = False And TheFileVersionInfo.CompanyName = Nothing = False Then
                AskInstallCompany = TheFileVersionInfo.CompanyName
            Else
                AskInstallCompany = ""
            End If

            AskInstallVar = True
            Exit Sub

        End If

        If Mid(value, 1, 7) = "Blocked" Then
            If SkipBack = False Then Exit Sub
            Form1.SilentUntilBad = False
            Dim WasHiddenSystem As Boolean
            value = RTrim(LTrim(Replace(value, "Blocked", Nothing)))
            TheSplit = Split(value, vbNewLine)
            If IsHiddenOrSystem(TheSplit(0).ToString) Then

                WasHiddenSystem = True

                SetAttribNormal(TheSplit(0).ToString)

                VersionInfo = System.Diagnostics.FileVersionInfo.GetVersionInfo(TheSplit(0).ToString)
            Else
                VersionInfo = System.Diagnostics.FileVersionInfo.GetVersionInfo(TheSplit(0).ToString)
            End If

            If TheSplit(3).ToString = Form1.LanguageConversionForImagePaths("System.String", "Invalid Certificate!", "") _
                            Or TheSplit(3).ToString = "NetworkAttack" Or TheSplit(3).ToString = "VulnAttack" Then
                If TheSplit(3).ToString = Form1.LanguageConversionForImagePaths("System.String", "Invalid Certificate!", "") Then
                    Form1.PublisherTxtVar = Form1.LanguageConversionForImagePaths("System.String", "Invalid Certificate!", "")
                End If
                If TheSplit(3).ToString = "NetworkAttack" Then
                    Form1.PublisherTxtVar = "NetworkAttackBlocked"
                End If
                If TheSplit(3).ToString = "VulnAttack" Then
                    Form1.PublisherTxtVar = "VulnAttackBlocked"
                End If
            Else
                Form1.PublisherTxtVar = VersionInfo.CompanyName
            End If
            Form1.DescriptionTxtVar = VersionInfo.FileDescription
            Form1.LocationTxtVar = TheSplit(0).ToString
            Form1.HashTxtVar = TheSplit(1).ToString
            Form1.LastBlockedProcess = ReadToCharFromRight("\", Form1.LocationTxtVar)
            Form1.TheCommandLine = TheSplit(2).ToString
            ShowNotify(Form1.LanguageConversionForImagePaths("System.String", "Application Blocked", "") _
                       , LTrim(Form1.LastBlockedProcess))
            If WasHiddenSystem = True Then SetAttribHiddenSystem(TheSplit(0).ToString)

            Exit Sub

        End If

        If Mid(value, 1, 6) = "Silent" Then
            Dim WasHiddenSystem As Boolean
            If SkipBack = False Then Exit Sub
            Form1.SilentUntilBad = True
            value = RTrim(LTrim(Replace(value, "Silent", Nothing)))
            TheSplit = Split(value, vbNewLine)

            If IsHiddenOrSystem(TheSplit(0).ToString) Then

                WasHiddenSystem = True

                SetAttribNormal(TheSplit(0).ToString)

                VersionInfo = System.Diagnostics.FileVersionInfo.GetVersionInfo(TheSplit(0).ToString)
            Else
                VersionInfo = System.Diagnostics.FileVersionInfo.GetVersionInfo(TheSplit(0).ToString)
            End If


            If TheSplit(3).ToString = Form1.LanguageConversionForImagePaths("System.String", "Invalid Certificate!", "") Then _
                            Form1.PublisherTxtVar = Form1.LanguageConversionForImagePaths("System.String", "Invalid Certificate!", "") Else _
                            Form1.PublisherTxtVar = VersionInfo.CompanyName
            Form1.DescriptionTxtVar = VersionInfo.FileDescription
            Form1.LocationTxtVar = TheSplit(0).ToString
            Form1.HashTxtVar = TheSplit(1).ToString
            Form1.LastBlockedProcess = ReadToCharFromRight("\", Form1.LocationTxtVar)
            Form1.TheCommandLine = TheSplit(2).ToString
            ShowNotify(Form1.LanguageConversionForImagePaths("System.String", "Application Blocked", "") _
                       , LTrim(Form1.LastBlockedProcess))
            If WasHiddenSystem = True Then SetAttribHiddenSystem(TheSplit(0).ToString)
            Exit Sub

        End If


        If Mid(value, 1, 7) = "Learned" Then

            Dim WasHiddenSystem As Boolean


            If SkipBack = False Then Exit Sub
            value = RTrim(LTrim(Replace(value, "Learned", Nothing)))
            TheSplit = Split(value, vbNewLine)

            If IsHiddenOrSystem(TheSplit(0).ToString) Then

                WasHiddenSystem = True


                SetAttribNormal(TheSplit(0).ToString)

                VersionInfo = System.Diagnostics.FileVersionInfo.GetVersionInfo(TheSplit(0).ToString)
            Else
                VersionInfo = System.Diagnostics.FileVersionInfo.GetVersionInfo(TheSplit(0).ToString)
            End If

            VersionInfo = System.Diagnostics.FileVersionInfo.GetVersionInfo(TheSplit(0).ToString)


            Form1.PublisherTxtVar = VersionInfo.CompanyName
            Form1.DescriptionTxtVar = VersionInfo.FileDescription
            Form1.LocationTxtVar = TheSplit(0).ToString
            Form1.HashTxtVar = TheSplit(1).ToString
            Form1.LastLearnedProcess = ReadToCharFromRight("\", Form1.LocationTxtVar)
            Form1.TheCommandLine = TheSplit(2).ToString
            ShowNotify("Application Learned" _
                       , LTrim(Form1.LastLearnedProcess))
            If WasHiddenSystem = True Then SetAttribHiddenSystem(TheSplit(0).ToString)
            Exit Sub

        End If

        If Mid(value, 1, 11) = "IsInjected=" Then

            value = Replace(value, "IsInjected=", Nothing)
            Form1.IsInjected = value
        End If

        If Mid(value, 1, 7) = "ModeIn=" Then

            value = Replace(value, "ModeIn=", Nothing)
            Form1.ModeIn = value
        End If

        'Interprocess Comm
        Dim FileMD5 As String
        Dim MappedFileMD5 As String
        If Mid(value, 1, 9) = "NeedHash=" Then

            value = Replace(value, "NeedHash=", Nothing)


            If File.Exists(value) Then

                If Mid(value, 1, 1) = "\" Then
                    FileMD5 = MD5_ver2.MD5File2(value)

                    Form1.MiddleManSend.SetText(Form1.TheIPCName & "|TheHashBack=" & _
                                                value & "!*!" & FileMD5 & "!*!" & FileMD5)

                Else

                    AfterUnc = UCase(GetUncFromMapped.GetUncPath(Mid(value, 1, 1)))
                    If AfterUnc = Nothing Then

                    Else
                        value = Replace(value, Mid(value, 1, 2), AfterUnc)
                    End If

                    MappedFileMD5 = MD5_ver2.MD5File2(value)

                    Form1.MiddleManSend.SetText(Form1.TheIPCName & "|TheHashBack=" & _
                                                value & "!*!" & MappedFileMD5 & "!*!" & MappedFileMD5)

                End If


            Else
                Form1.MiddleManSend.SetText(Form1.TheIPCName & "|TheHashBack=" & "NONE")
            End If

        End If

        'Uploader
        If Mid(value, 1, 11) = "UploadFile=" Then

            value = Replace(value, "UploadFile=", Nothing)

            Dim Splitter As String() = Split(value, "!*!")


            Dim client As New System.Net.WebClient()

            If File.Exists(Splitter(1)) Then
                client.UploadFile("http://" & Splitter(0) & ":81/myupload.aspx", Splitter(1))
                Form1.MiddleManSend.SetText(Form1.TheIPCName & "|FileSent")
            Else
                Form1.MiddleManSend.SetText(Form1.TheIPCName & "|FileSent")
            End If

        End If

        'Is Injected Code
        If Mid(value, 1, 11) = "IsInjected=" Then

            value = Replace(value, "IsInjected=", Nothing)
            Form1.IsInjected = value
        End If


        If value = "RestorePointSet" Then
            Form1.RestoreIsDone = True
        End If
        If Mid(value, 1, 11) = "NumLearned=" Then

            value = Replace(value, "NumLearned=", Nothing)
            Form1.NumLearned = value

        End If

        If Mid(value, 1, 11) = "NumBlocked=" Then

            value = Replace(value, "NumBlocked=", Nothing)
            Form1.NumBlocked = value

        End If


    End Sub
    Friend Shared Function ReadToCharFromRight(ByVal LookForThisChar As String, ByVal TheString As String) As String
        On Error Resume Next
        Dim ReturnString As String = Nothing
        Dim Counter As Integer = 0

        On Error Resume Next

        For Counter = 1 To Len(TheString)

            ReturnString = Right(TheString.ToString, Counter)

            If InStr(1, ReturnString, LookForThisChar) > 0 Then
                ReturnString = Right(TheString, Counter - 1)
                Counter = Len(TheString)
            End If

        Next
        ReadToCharFromRight = ReturnString
    End Function

    Public Shared Function GetProcessOwner(ByVal processID As String) As String
        On Error Resume Next

        Dim TheProcessNumber As UInteger
        If Not UInteger.TryParse(processID, TheProcessNumber) Then Return String.Empty
        Dim query As String = "Select * From Win32_Process Where ProcessID = " & TheProcessNumber
        Dim searcher As New System.Management.ManagementObjectSearcher(query)
        Dim processList As ManagementObjectCollection = searcher.Get()
        GetProcessOwner = String.Empty
        For Each process As ManagementObject In processList
            Dim argList() As String = New String() {String.Empty}
            Dim returnVal As Integer = Convert.ToInt32(process.InvokeMethod("GetOwner", argList))

            If returnVal = 0 Then
                GetProcessOwner = argList(0)
            End If
        Next

    End Function

    Public Shared Sub ShowNotify(ByVal Title As String, ByVal Msg As String)
        On Error Resume Next

        Form1.NotifiedInfo = Title & "^" & Msg

    End Sub


End Class
