Imports System.IO
Imports System.IO.Compression
Imports Microsoft.Win32

Public Class ZipUtil

    Public Sub CompressFile(ByVal sourceFile As String, ByVal destinationFile As String)

        If Not System.IO.File.Exists(sourceFile) Then
            Throw New FileNotFoundException
        End If

        ' Create the streams and byte arrays needed
        Dim sourceBytes As Byte() = Nothing

        Dim inFile As FileStream = Nothing
        Dim outFile As FileStream = Nothing
        Dim Compress As GZipStream = Nothing

        Try
            ' Read the bytes from the source file into a byte array

            inFile = New FileStream(sourceFile, FileMode.Open, FileAccess.Read, FileShare.Read)

            ' Read the source file into a byte array
            sourceBytes = New Byte(CInt(inFile.Length()) - 1) {}

            Dim numBytesRead As Integer = inFile.Read(sourceBytes, 0, sourceBytes.Length)

            ' Write the compressed bytes to the destination file
            outFile = New FileStream(destinationFile, FileMode.Create, FileAccess.Write)

            ' Create a compression stream pointing to the destiantion stream
            Compress = New GZipStream(outFile, CompressionMode.Compress, True)

            ' Now write the compressed data to the destination file
            Compress.Write(sourceBytes, 0, sourceBytes.Length)

        Catch ex As ApplicationException
        Finally
            ' Make sure we allways close all streams
            If (Not (inFile) Is Nothing) Then
                inFile.Close()
            End If

            If (Not (Compress) Is Nothing) Then
                Compress.Close()
            End If

            If (Not (outFile) Is Nothing) Then
                outFile.Close()
            End If
        End Try
    End Sub


    Public Sub DecompressFile(ByVal sourceFile As String, ByVal destinationFile As String)
        If Not System.IO.File.Exists(sourceFile) Then
            Throw New FileNotFoundException
        End If

        Dim inFile As FileStream = Nothing
        Dim outFile As FileStream = Nothing
        Dim decompress As GZipStream = Nothing
        Dim buffer As Byte() = Nothing

        Try
            inFile = New FileStream(sourceFile, FileMode.Open)
            decompress = New GZipStream(inFile, CompressionMode.Decompress, False)

            ' Because the uncompressed size of the file is unknown, 
            ' we are using an arbitrary buffer size.
            buffer = New Byte(4) {}
            Dim sourceLength As Integer
            Dim totalLength As Integer

            ' Find the end of the file. Last 4 bytes contain length of uncompressed file
            inFile.Position = CInt(inFile.Length) - 4

            ' Read the end of the GZip file.
            inFile.Read(buffer, 0, 4)

            ' Set position to start of file
            inFile.Position = 0

            ' Convert the uncompressed file length into an Int32.
            sourceLength = BitConverter.ToInt32(buffer, 0)

            ' Buffer to hold uncompressed file data.
            Dim output As Byte() = New Byte(sourceLength + 100) {}

            ' Keep reading until entire file is uncompressed.
            Dim offset As Integer = 0
            totalLength = 0

            ' Read compressed data into output buffer.
            ' Read() Returns 0 bytes when EOF is reached
            While True
                Dim bytesRead As Integer

                bytesRead = decompress.Read(output, offset, 100)

                If bytesRead = 0 Then
                    Exit While
                End If

                offset += bytesRead
                totalLength += bytesRead
            End While

            decompress.Close()

            ' Write the decompressed data to the destination file
            outFile = New FileStream(destinationFile, FileMode.Create)
            outFile.Write(output, 0, totalLength)
            outFile.Flush()

        Catch ex As ApplicationException

        Finally
            ' Make sure we allways close all streams
            If (Not (inFile) Is Nothing) Then
                inFile.Close()
            End If

            If (Not (decompress) Is Nothing) Then
                decompress.Close()
            End If

            If (Not (outFile) Is Nothing) Then
                outFile.Close()
            End If
        End Try
    End Sub


End Class
