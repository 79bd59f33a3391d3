Imports System.IO

Module AttribMOD

    Function IsHiddenOrSystem(ByVal TheFile As String) As Boolean
        On Error Resume Next
        Dim MyFI As New FileInfo(TheFile)
        If (MyFI.Attributes And FileAttributes.Hidden) = FileAttributes.Hidden Then
            IsHiddenOrSystem = True
            MyFI = Nothing
            Exit Function
        End If

        If (MyFI.Attributes And FileAttributes.System) = FileAttributes.System Then
            IsHiddenOrSystem = True
            MyFI = Nothing
            Exit Function
        End If

        IsHiddenOrSystem = False
        MyFI = Nothing
    End Function


    Function SetAttribNormal(ByVal TheFile As String) As Boolean
        On Error Resume Next


        If LCase(Form1.InstallDirIS & Path.GetFileName(TheFile)) = LCase(Form1.InstallDirIS & "sys.dat") Then
            'yes, file is sys.dat


            'Crypter - Decrypt
            'Read from INI File for sys.dat
            Dim key As Byte() = Encryption.CreateKey("8383KkLR")
            Dim IV As Byte() = Encryption.CreateIV("8383KkLR")
            Encryption.EncryptOrDecryptFile(TheFile, key, IV, Encryption.CryptoAction.ActionDecrypt)


        End If


        Dim MyFI As New FileInfo(TheFile)
        File.SetAttributes(TheFile, FileAttributes.Normal)
        MyFI = Nothing
    End Function

    Function SetAttribHiddenSystem(ByVal TheFile As String) As Boolean
        On Error Resume Next


        If LCase(Form1.InstallDirIS & Path.GetFileName(TheFile)) = LCase(Form1.InstallDirIS & "sys.dat") Then
            'yes, file is sys.dat


            'Crypter - Encrypt
            'Read from INI File for sys.dat
            Dim key As Byte() = Encryption.CreateKey("8383KkLR")
            Dim IV As Byte() = Encryption.CreateIV("8383KkLR")
            Encryption.EncryptOrDecryptFile(TheFile, key, IV, Encryption.CryptoAction.ActionEncrypt)


        End If


        Dim MyFI As New FileInfo(TheFile)
        File.SetAttributes(TheFile, FileAttributes.Hidden Or FileAttributes.System)
        MyFI = Nothing
    End Function

    Function SetAttribSystem(ByVal TheFile As String) As Boolean
        On Error Resume Next
        Dim MyFI As New FileInfo(TheFile)
        File.SetAttributes(TheFile, FileAttributes.System)
        MyFI = Nothing
    End Function


End Module
