Namespace Global.IPC.Common
    ''' <summary>
    ''' What the program and the service call on each other over the IPC channel: one line of text.
    ''' </summary>
    Public Interface IMiddleman
        Sub SetText(ByVal value As String)
    End Interface
End Namespace
