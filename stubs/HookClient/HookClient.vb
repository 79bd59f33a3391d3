' Stand-in for a program start seen by the process-start hook: posts "parent target [command
' line]" to the running service and prints its answer, allowed or denied.
Module HookClient
    Function Main(ByVal Args() As String) As Integer
        If Args.Length < 2 Then Console.Error.WriteLine("usage: hook-client PARENT TARGET [COMMAND LINE]") : Return 2
        Dim Answer As String = ImportedFunctions.PostLaunchRequest(Args(0), Args(1), If(Args.Length > 2, Args(2), ""), 30000)
        Console.WriteLine(If(Answer = "", "no answer", Answer))
        Return If(Answer = "allowed", 0, 1)
    End Function
End Module
