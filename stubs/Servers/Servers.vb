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

    ' Starts an HTTP listener on Prefixes; Handler answers each request on a pool thread.
    Sub Listen(ByVal Handler As WaitCallback, ByVal ParamArray Prefixes() As String)
        Dim Http As New Net.HttpListener
        For Each Prefix As String In Prefixes : Http.Prefixes.Add(Prefix) : Next
        Http.Start()
        Call New Thread(Sub()
                            Do
                                ThreadPool.QueueUserWorkItem(Handler, Http.GetContext())
                            Loop
                        End Sub).Start()
    End Sub
End Module
