Imports System.Runtime.InteropServices

Namespace Security.WinTrust

    ''' <summary>
    ''' Checks the Authenticode signature embedded in a file with WinVerifyTrust. Where wintrust.dll
    ''' cannot be loaded the file counts as unsigned.
    ''' </summary>
    Friend NotInheritable Class WinTrust
        Private Shared ReadOnly GenericVerifyV2 As New Guid("00AAC56B-CD44-11d0-8CC2-00C04FC295EE")

        <StructLayout(LayoutKind.Sequential, CharSet:=CharSet.Unicode)> _
        Private Class WinTrustFileInfo
            Public StructSize As UInteger = CUInt(Marshal.SizeOf(GetType(WinTrustFileInfo)))
            Public FilePath As String
            Public FileHandle As IntPtr = IntPtr.Zero
            Public KnownSubject As IntPtr = IntPtr.Zero
        End Class

        <StructLayout(LayoutKind.Sequential, CharSet:=CharSet.Unicode)> _
        Private Class WinTrustData
            Public StructSize As UInteger = CUInt(Marshal.SizeOf(GetType(WinTrustData)))
            Public PolicyCallbackData As IntPtr = IntPtr.Zero
            Public SIPClientData As IntPtr = IntPtr.Zero
            Public UIChoice As WinTrustDataUIChoice = WinTrustDataUIChoice.None
            Public RevocationChecks As WinTrustDataRevocationChecks = WinTrustDataRevocationChecks.None
            Public UnionChoice As WinTrustDataChoice = WinTrustDataChoice.File
            Public FileInfoPtr As IntPtr
            Public StateAction As WinTrustDataStateAction = WinTrustDataStateAction.Ignore
            Public StateData As IntPtr = IntPtr.Zero
            Public URLReference As String = Nothing
            Public ProvFlags As WinTrustDataProvFlags = WinTrustDataProvFlags.RevocationCheckChainExcludeRoot
            Public UIContext As WinTrustDataUIContext = WinTrustDataUIContext.Execute
        End Class

        <DllImport("wintrust.dll", ExactSpelling:=True, SetLastError:=False, CharSet:=CharSet.Unicode)> _
        Private Shared Function WinVerifyTrust(ByVal hwnd As IntPtr, <MarshalAs(UnmanagedType.LPStruct)> ByVal pgActionID As Guid, ByVal pWVTData As WinTrustData) As WinVerifyTrustResult
        End Function

        Public Shared Function VerifyEmbeddedSignature(ByVal fileName As String) As Boolean
            Dim FileInfo As New WinTrustFileInfo With {.FilePath = fileName}
            Dim FileInfoPtr As IntPtr = Marshal.AllocCoTaskMem(Marshal.SizeOf(FileInfo))
            Try
                Marshal.StructureToPtr(FileInfo, FileInfoPtr, False)
                Dim Data As New WinTrustData With {.FileInfoPtr = FileInfoPtr}
                Return WinVerifyTrust(New IntPtr(-1), GenericVerifyV2, Data) = WinVerifyTrustResult.Success
            Catch ex As Exception
                Return False
            Finally
                Marshal.FreeCoTaskMem(FileInfoPtr)
            End Try
        End Function
    End Class

End Namespace
