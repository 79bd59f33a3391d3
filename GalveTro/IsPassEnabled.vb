Imports System.Runtime.InteropServices
Imports System.Security.Cryptography
Imports Microsoft.Win32

Module IsPassEnabled


    Public Function IsPasswordEnabled() As Boolean
        On Error Resume Next

        'Find Secure State In MACHINE Level Registry
        Dim TheSecureState As String = String.Empty
        Dim OurRegKey As RegistryKey
        OurRegKey = Registry.LocalMachine.OpenSubKey("SOFTWARE\MelleDor Security\MelleDor Personal", False)
        TheSecureState = OurRegKey.GetValue("Secure", "n00b", RegistryValueOptions.DoNotExpandEnvironmentNames)
        OurRegKey.Close()

        If TheSecureState = "n00b" Or TheSecureState = Nothing Then
            Return False
        Else
            Return True
        End If

    End Function

    Public Sub EnablePasswordSub(ByVal Password As String)

        On Error Resume Next
        Registry.LocalMachine.CreateSubKey("SOFTWARE\MelleDor Security\MelleDor Personal")
        Dim OurRegKey As RegistryKey
        OurRegKey = Registry.LocalMachine.OpenSubKey("SOFTWARE\MelleDor Security\MelleDor Personal", True)

        'Adds A Secure Key To The Registry That Is Used To Confirm If A Password Is Active

        OurRegKey.SetValue("Secure", "2600", RegistryValueKind.String)

        OurRegKey.SetValue("String", HashPassword(Password), RegistryValueKind.String)


        OurRegKey.Close()

        If Err.Number <> 0 Then Exit Sub

        Form1.SetupGrid.Item(12, 1) = Form1.LanguageConversionForImagePaths("System.String", "Enabled", "")


        Form1.SaveAllSettings()

    End Sub


    Public Sub DisablePasswordSub(ByVal Password As String)

        On Error Resume Next
        Registry.LocalMachine.CreateSubKey("SOFTWARE\MelleDor Security\MelleDor Personal")
        Dim OurRegKey As RegistryKey
        OurRegKey = Registry.LocalMachine.OpenSubKey("SOFTWARE\MelleDor Security\MelleDor Personal", True)

        'Adds A Secure Key To The Registry That Is Used To Confirm If A Password Is Active

        OurRegKey.SetValue("Secure", "n00b", RegistryValueKind.String)

        OurRegKey.SetValue("String", HashPassword(Password), RegistryValueKind.String)


        OurRegKey.Close()

        Form1.SetupGrid.Item(12, 1) = Form1.LanguageConversionForImagePaths("System.String", "Not Configured", "")

        Form1.SaveAllSettings()

    End Sub


    Public Function IsPassGood(ByVal Password) As Boolean

        'Find Stored Password In MACHINE Level Registry
        Dim StoredPasswordEncrypted As String
        Dim OurRegKey As RegistryKey
        OurRegKey = Registry.LocalMachine.OpenSubKey("SOFTWARE\MelleDor Security\MelleDor Personal", False)
        StoredPasswordEncrypted = OurRegKey.GetValue("String", "n00b", RegistryValueOptions.DoNotExpandEnvironmentNames)
        OurRegKey.Close()

        ' The stored value is "salt:hash". A value without ":" was stored encrypted before.
        Dim StoredParts() As String = Split(StoredPasswordEncrypted, ":")
        If UBound(StoredParts) = 1 AndAlso HashPassword(Password, Convert.FromBase64String(StoredParts(0))) = StoredPasswordEncrypted Then
            IsPassGood = True
        ElseIf UBound(StoredParts) = 0 AndAlso EncDecMOD.Decrypt(StoredPasswordEncrypted, "ENCRYPTION_KEY_PLACEHOLDER") = Password Then
            IsPassGood = True
        Else
            IsPassGood = False
        End If

    End Function

    ''' <summary>
    ''' Returns "salt:hash" for Password, the hash derived with PBKDF2; Salt is a new random one
    ''' when none is given.
    ''' </summary>
    Private Function HashPassword(ByVal Password As String, Optional ByVal Salt() As Byte = Nothing) As String
        If Salt Is Nothing Then
            ReDim Salt(15)
            RandomNumberGenerator.Create().GetBytes(Salt)
        End If
        Using Derived As New Rfc2898DeriveBytes(Password, Salt, 10000)
            Return Convert.ToBase64String(Salt) & ":" & Convert.ToBase64String(Derived.GetBytes(32))
        End Using
    End Function

End Module
