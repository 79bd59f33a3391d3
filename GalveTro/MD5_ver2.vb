Imports System.IO
Imports System.Text
Imports System.Security.Cryptography

Module MD5_ver2
    ''' <summary>
    ''' Returns Nothing when the file cannot be opened or hashed.
    ''' </summary>
    Public Function MD5File2(ByVal TheFile As String) As String
        On Error Resume Next
        Dim TheNewMD5 As New MD5_ver2.MD5Class
        MD5File2 = TheNewMD5.MD5FileREF(TheFile)
        TheNewMD5 = Nothing
    End Function

    Public Class MD5Class

        Public Function MD5FileREF(ByVal filePath As String) As String
            Try
                Dim MyCrypto As MD5CryptoServiceProvider = New MD5CryptoServiceProvider
                Dim TheInStream As FileStream
                ' Quotes are stripped so that a quoted path opens. FileShare.Read lets other
                ' readers open the file while it is hashed.
                TheInStream = New FileStream(Replace(filePath, """", Nothing), FileMode.Open, FileAccess.Read, FileShare.Read, 8192)
                MyCrypto.ComputeHash(TheInStream)
                TheInStream.Close()
                Dim hash As Byte() = MyCrypto.Hash
                Dim str As New StringBuilder
                Dim HashByte As Byte

                For Each HashByte In hash
                    ' X1 gives at least one hex digit per byte, so 0x0A becomes "A" and 0xAB
                    ' becomes "AB". The result can be shorter than 32 characters, and stored
                    ' hashes must be built the same way to compare equal.
                    str.Append(String.Format("{0:X1}", HashByte))
                    Application.DoEvents()
                Next HashByte
                ' Release all the resources used by the cryptographic service provider.
                MyCrypto = Nothing
                TheInStream = Nothing
                hash = Nothing
                HashByte = Nothing

                Return str.ToString

            Catch
                Return Nothing
            End Try

        End Function
    End Class


End Module
