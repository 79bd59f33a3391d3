' Stand-ins, on this machine, for the vendor's servers that cannot be had here. Each argument
' names one to start; the program serves until it is stopped.
Imports System.Threading

Module Servers
    Sub Main(ByVal Args() As String)
        For Each Name As String In Args
            Select Case Name
                Case "scangate" : ScanGateway.Start()
                Case "updates" : UpdateServer.Start()
                Case "licence" : LicencePortal.Start()
            End Select
        Next
        Thread.Sleep(Timeout.Infinite)
    End Sub
End Module
