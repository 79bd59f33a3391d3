Option Explicit On

Module BitDepth64_32
    Public Function GetBitDepth() As Integer
        '32=32 bit OS, 64=64 bit
        Dim MyBits As Integer = IntPtr.Size * 8
        Return MyBits
    End Function
End Module
