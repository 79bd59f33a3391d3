Imports System.IO

Public Module Encryption

    Private strFileToEncrypt As String
    Private strFileToDecrypt As String
    Private strOutputEncrypt As String
    Private strOutputDecrypt As String

    Private fsInput As System.IO.FileStream
    Private fsOutput As System.IO.FileStream

    Enum CryptoAction
        ActionEncrypt = 1
        ActionDecrypt = 2
    End Enum

    Function CreateKey(ByVal strPassword As String) As Byte()

        'Returns an array of Bytes representing the key


        Dim bytSalt() As Byte = System.Text.Encoding.ASCII.GetBytes("supersalt")

        Dim pdb As New System.Security.Cryptography.PasswordDeriveBytes(strPassword, bytSalt)

        'Return a key from this password - 32 bytes length for a 256-Encryption key


        Return pdb.GetBytes(32)


    End Function


    Function CreateIV(ByVal strPassword As String) As Byte()

        'Returns an array of Bytes representing the IV
        Dim bytSalt() As Byte = System.Text.Encoding.ASCII.GetBytes("supersalt")

        Dim pdb As New System.Security.Cryptography.PasswordDeriveBytes(strPassword, bytSalt)

        'Return an iv from this password
        Return pdb.GetBytes(16)


    End Function

    Public Function CheckReadFile(ByVal thefile As String) As Boolean
        'returns true if we can read it, false if not - aka already encrypted
        On Error Resume Next


        Dim RegisteredWriteReadKey As New WriteReadKey.IniFile(Application.StartupPath & "\" & "sys.dat")
        Dim DateEntered As String = RegisteredWriteReadKey.GetString("TheUIDString", "TheUIDKey", "")

        If DateEntered = vbNullString Or DateEntered = "" Then
            'Must be encrypted
            CheckReadFile = False
            Exit Function
        Else
            CheckReadFile = True
        End If


    End Function

    Public Sub EncryptOrDecryptFile(ByVal strInputFile As String, ByVal bytKey() As Byte, ByVal bytIV() As Byte, ByVal Direction As CryptoAction)

        '.....Encrypts or Decrypts a File


        Dim cs As System.Security.Cryptography.CryptoStream

        Try

            If Direction = CryptoAction.ActionEncrypt Then

                'check if already encrypted
                If CheckReadFile(strInputFile) = False Then
                    'already encrypted - exit
                    Exit Sub
                End If

            ElseIf Direction = CryptoAction.ActionDecrypt Then

                'check if already decrypted
                If CheckReadFile(strInputFile) = True Then
                    'already decrypted - exit
                    Exit Sub
                End If

            End If


            fsInput = New System.IO.FileStream(strInputFile, IO.FileMode.Open, _
                                               IO.FileAccess.Read)

            If File.Exists(Path.GetDirectoryName(strInputFile) & "temp.dat") = True Then
                File.Delete(Path.GetDirectoryName(strInputFile) & "temp.dat")
            End If

            fsOutput = New System.IO.FileStream(Path.GetDirectoryName(strInputFile) & _
                                                "temp.dat", IO.FileMode.OpenOrCreate, IO.FileAccess.Write)
            fsOutput.SetLength(0)

            Dim bytBuffer(4096) As Byte
            Dim lngBytesProcessed As Long = 0
            Dim lngFileLength As Long = fsInput.Length

            Dim intBytesInCurrentBlock As Integer

            Dim objRijndaelManaged As _
                System.Security.Cryptography.RijndaelManaged = _
                New System.Security.Cryptography.RijndaelManaged


            Select Case Direction

                '......Are we encrypting or decrypting?

                Case CryptoAction.ActionEncrypt

                    cs = New System.Security.Cryptography.CryptoStream( _
                  fsOutput, _
                  objRijndaelManaged.CreateEncryptor(bytKey, bytIV), _
                  System.Security.Cryptography.CryptoStreamMode.Write)


                Case CryptoAction.ActionDecrypt

                    cs = New System.Security.Cryptography.CryptoStream( _
                     fsOutput, _
                     objRijndaelManaged.CreateDecryptor(bytKey, bytIV), _
                     System.Security.Cryptography.CryptoStreamMode.Write)


            End Select

            Do While lngBytesProcessed < lngFileLength

                intBytesInCurrentBlock = _
                fsInput.Read(bytBuffer, 0, 4096)

                cs.Write(bytBuffer, 0, intBytesInCurrentBlock)
                '..........Write the bytes to the output file


                lngBytesProcessed = lngBytesProcessed + CLng(intBytesInCurrentBlock)

            Loop

            cs.Close()
            fsInput.Close()
            fsOutput.Close()


            If File.Exists(strInputFile) = True Then
                File.Delete(strInputFile)
            End If
            Rename(Path.GetDirectoryName(strInputFile) & "temp.dat", strInputFile)
        Catch ex As System.Exception
            If fsInput IsNot Nothing Then fsInput.Close()
            If fsOutput IsNot Nothing Then fsOutput.Close()

            If File.Exists(Path.GetDirectoryName(strInputFile) & "temp.dat") = True Then
                File.Delete(Path.GetDirectoryName(strInputFile) & "temp.dat")
            End If

        End Try


    End Sub


End Module
