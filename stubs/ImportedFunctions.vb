' Stand-in for the native process-start hook library (madCodeHook-style IPC queues and DLL
' injection into every process), which cannot be had here. A queue is a folder under the
' system temp folder; a launch request is a file that a client drops into the request queue's
' folder. The stand-in hands each request to the queue's callback in a 1000-byte message buffer
' below 2 GB (the callbacks take pointers as Integer), and a client sees which answer queue the
' callback created.
Imports System.IO
Imports System.Runtime.InteropServices
Imports System.Threading

Public Module ImportedFunctions
    Public Delegate Function IPCDelegate(ByVal IPCname As String, ByVal messageBuf As Integer, ByVal messageLen As Integer, ByVal answerBuf As Integer, ByVal answerLen As Integer) As Integer

    Public ReadOnly QueueRoot As String = Path.Combine(Path.GetTempPath(), "hook_queues")
    Private ReadOnly Watchers As New Dictionary(Of String, Thread)
    Private Injected As Boolean

    <DllImport("libc", SetLastError:=True)> _
    Private Function mmap(ByVal addr As IntPtr, ByVal length As UIntPtr, ByVal prot As Integer, ByVal flags As Integer, ByVal fd As Integer, ByVal offset As IntPtr) As IntPtr
    End Function

    ' Memory in the lowest 2 GB (MAP_32BIT), so that its address fits in an Integer.
    Private Function LowBuffer(ByVal size As Integer) As IntPtr
        Const PROT_RW As Integer = 3, MAP_PRIVATE_ANON_32BIT As Integer = &H2 Or &H20 Or &H40
        If IntPtr.Size = 4 Then Return Marshal.AllocHGlobal(size)
        Return mmap(IntPtr.Zero, New UIntPtr(CUInt(size)), PROT_RW, MAP_PRIVATE_ANON_32BIT, -1, IntPtr.Zero)
    End Function

    Public Function QueueFolder(ByVal name As String) As String
        Return Path.Combine(QueueRoot, name.TrimEnd(ChrW(0)))
    End Function

    ' Opens a named queue; each request that arrives in it is passed to callback.
    Public Function CreateIpcQueue(ByVal ipc As String, ByVal callback As IPCDelegate) As Boolean
        Dim folder As String = QueueFolder(ipc)
        Directory.CreateDirectory(folder)
        SyncLock Watchers
            If Watchers.ContainsKey(folder) Then Return True
            Dim t As New Thread(Sub() Serve(folder, callback)) With {.IsBackground = True}
            Watchers(folder) = t
            t.Start()
        End SyncLock
        Return True
    End Function

    Public Function CreateIPC(ByVal ipc As String, ByVal callback As IPCDelegate) As Boolean
        Return CreateIpcQueue(ipc, callback)
    End Function

    Public Function DestroyIpcQueue(ByVal ipc As String) As Boolean
        Dim folder As String = QueueFolder(ipc)
        SyncLock Watchers
            Watchers.Remove(folder)
        End SyncLock
        If Not Directory.Exists(folder) Then Return False
        Directory.Delete(folder, True)
        Return True
    End Function

    Public Function DestroyIPC(ByVal ipc As String) As Boolean
        Return DestroyIpcQueue(ipc)
    End Function

    Private Sub Serve(ByVal folder As String, ByVal callback As IPCDelegate)
        Dim name As String = Path.GetFileName(folder)
        Dim message As IntPtr = LowBuffer(2000), answer As IntPtr = LowBuffer(16)
        While Directory.Exists(folder)
            SyncLock Watchers
                If Not Watchers.ContainsKey(folder) Then Exit While
            End SyncLock
            For Each request As String In Directory.GetFiles(folder, "*.req")
                Dim text As String
                Try
                    text = File.ReadAllText(request)
                    File.Delete(request)
                Catch ex As IOException
                    Continue For
                End Try
                Dim bytes() As Byte = If(IntPtr.Size = 8, System.Text.Encoding.Unicode, System.Text.Encoding.Default).GetBytes(text & ChrW(0))
                Marshal.Copy(bytes, 0, message, Math.Min(bytes.Length, 1998))
                callback(name, message.ToInt32(), 1000, answer.ToInt32(), 1)
            Next
            Thread.Sleep(20)
        End While
    End Sub

    ' What the hook does when a program starts: posts the launch record (parent!*!target!*!allow
    ' queue!*!deny queue!*!command line!*!!*!session!*!special) to the service's request queue and
    ' waits for the answer queue it opens: "allowed", "denied", or "" when none comes in time.
    Public Function PostLaunchRequest(ByVal parent As String, ByVal target As String, ByVal commandLine As String, ByVal timeout As Integer) As String
        Dim id As String = Guid.NewGuid().ToString("N")
        Dim allow As String = "Allow" & id, deny As String = "Deny" & id
        ' Written under another name first, so that the queue never reads a request half written.
        Dim request As String = Path.Combine(QueueFolder("CheckRequest"), id)
        File.WriteAllText(request, String.Join("!*!", parent, target, allow, deny, commandLine, "", "1", "0"))
        File.Move(request, request & ".req")
        Dim until As Date = Now.AddMilliseconds(timeout)
        While Now < until
            For Each answer As String In {allow, deny}
                If Directory.Exists(QueueFolder(answer)) Then
                    File.WriteAllText(Path.Combine(QueueFolder(answer), id & ".req"), "")
                    Return If(answer = allow, "allowed", "denied")
                End If
            Next
            Thread.Sleep(20)
        End While
        Return ""
    End Function

    ' Stands in for injecting the hook into every process: the hook is up while the request
    ' queue the service opened exists.
    Private Function InjectHook() As Boolean
        Injected = Directory.Exists(QueueFolder("CheckRequest"))
        Return Injected
    End Function

    Public Function Inject64() As Boolean
        Return InjectHook()
    End Function

    Public Function InjectLibraryA(ByVal owner As Integer, ByVal libraryName As String, ByVal timeout As Integer) As Boolean
        Return InjectHook()
    End Function

    Public Function UnInject64() As Boolean
        Injected = False
        Return True
    End Function

    Public Function UninjectLibraryA(ByVal owner As Integer, ByVal libraryName As String, ByVal timeout As Integer) As Boolean
        Return UnInject64()
    End Function
End Module
