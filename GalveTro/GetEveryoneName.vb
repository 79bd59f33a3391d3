Imports System.Security.Principal

Module GetEveryoneName
    Public Function GetEveryoneGroupName() As String
        Dim sid As New SecurityIdentifier(WellKnownSidType.WorldSid, _
        Nothing)

        Dim nt As NTAccount = TryCast(sid.Translate(GetType(NTAccount)), NTAccount)
        Return nt.ToString()
    End Function
End Module
