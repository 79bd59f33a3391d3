Imports System.Net
Imports System.IO
Imports System.Web
Imports System.Management
Imports System.Text
Imports System.Runtime.InteropServices
Public Class KeySystem

    Public Shared Function Login(ByVal email As String, ByVal password As String, ByVal dealerID As Integer) As String

        On Error Resume Next

        Dim uri As String = "http://ops.licensing-portal.example/portal/phpscripts/Login.php"

        Dim payload As New KeySystem(uri)


        payload.Add("Email", email)
        payload.Add("Password", password)
        payload.Add("DealerID", CStr(dealerID))
        payload.Add("uid", KeySystem.GetMyID())

        Return payload.GetResponse()
    End Function

    Public Shared Function DoesEmailAddressExist(ByVal email As String) As String

        On Error Resume Next

        Dim uri As String = "http://ops.licensing-portal.example/portal/phpscripts/DoesEmailAddressExist.php"

        Dim payload As New KeySystem(uri)

        payload.Add("Email", email)

        Return payload.GetResponse()
    End Function


    Public Shared Function CreateUser(ByVal email As String, ByVal password As String, ByVal dealerID As Integer, ByVal friendlyName As String, ByVal firstName As String, ByVal lastName As String, ByVal country As String) As String

        On Error Resume Next

        Dim uri As String = "http://ops.licensing-portal.example/portal/phpscripts/CreateUser.php"

        Dim payload As New KeySystem(uri)

        payload.Add("Email", email)
        payload.Add("Password", password)
        payload.Add("DealerID", CStr(dealerID))
        payload.Add("FriendlyName", friendlyName)
        payload.Add("FirstName", firstName)
        payload.Add("LastName", lastName)
        payload.Add("Country", country)
        payload.Add("UniqueID", KeySystem.GetMyID())
        payload.Add("IsAdministrator", "0")

        Return payload.GetResponse()
    End Function

    Private theRequest As WebRequest
    Private theResponse As HttpWebResponse
    Private theQueryData As ArrayList

    <DllImport("kernel32.dll", EntryPoint:="GetVolumeInformation")> _
    Private Shared Function GetVolumeInformation(ByVal PathName As String, _
                                                 ByVal VolumeNameBuffer As StringBuilder, _
                                                 ByVal VolumeNameSize As UInt32, _
                                                 ByRef VolumeSerialNumber As UInt32, _
                                                 ByRef MaximumComponentLength As UInt32, _
                                                 ByRef FileSystemFlags As UInt32, _
                                                 ByVal FileSystemNameBuffer As StringBuilder, _
                                                 ByVal FileSystemNameSize As UInt32) As Long
    End Function


    Public Sub New(ByVal url As String)
        On Error Resume Next
        theRequest = WebRequest.Create(url)
        theRequest.Method = "POST"
        theQueryData = New ArrayList()
    End Sub

    Public Sub Add(ByVal key As String, ByVal value As String)
        On Error Resume Next
        theQueryData.Add(String.Format("{0}={1}", key, HttpUtility.UrlEncode(value)))
    End Sub

    Public Function GetResponse() As String

        theRequest.ContentType = "application/x-www-form-urlencoded"

        Dim query As String = String.Join("&", theQueryData.ToArray(GetType(String)))
        theRequest.ContentLength = query.Length

        Dim writer As StreamWriter = New StreamWriter(theRequest.GetRequestStream())
        writer.Write(query)
        writer.Close()

        theResponse = CType(theRequest.GetResponse(), HttpWebResponse)

        Dim reader As StreamReader = New StreamReader(theResponse.GetResponseStream())
        GetResponse = reader.ReadToEnd()
        theResponse.Close()

    End Function

    Public Shared Function ForgotPassword(ByVal email As String) As String

        On Error Resume Next

        Dim uri As String = "http://ops.licensing-portal.example/portal/phpscripts/ForgotPassword.php"

        If Not uri Is Nothing AndAlso uri.Length > 0 Then
            Dim payload As New KeySystem(uri)

            payload.Add("Email", email)

            ForgotPassword = payload.GetResponse()
        Else
            'invalid URL
        End If


    End Function

    Public Shared Function GetCurrentDateAndTimeOnServer() As DateTime

        Try


            Dim uri As String = "http://ops.licensing-portal.example/portal/phpscripts/GetCurrentDateAndTimeOnServer.php"

            Dim payload As New KeySystem(uri)

            Return CDate(payload.GetResponse)
        Catch
            Return Date.Now
        End Try


    End Function

    Public Shared Function StartTrial() As String

        On Error Resume Next

        Dim uri As String = "http://ops.licensing-portal.example/portal/phpscripts/StartTrial.php"

        Dim payload As New KeySystem(uri)
        payload.Add("uid", KeySystem.GetMyID())

        Return payload.GetResponse()
    End Function


    Public Shared Function UseKey(ByVal TheUID As String, ByVal TheSerial As String) As String

        On Error Resume Next
        Dim uri As String = "http://ops.licensing-portal.example/portal/phpscripts/ActivateKey.php"
        Dim payload As New KeySystem(uri)

        payload.Add("uid", TheUID)
        payload.Add("SerialKey", TheSerial)
        payload.Add("DealerID", "21")
        payload.Add("TransactionID", "TransactionID")

        Return payload.GetResponse

    End Function

    Public Shared Function CheckKey(ByVal uniqueID As String, ByVal dealerID As Integer) As String
        On Error Resume Next

        Dim uri As String = "http://ops.licensing-portal.example/portal/phpscripts/CheckKey.php"

        Dim payload As New KeySystem(uri)

        payload.Add("UniqueID", uniqueID)
        payload.Add("DealerID", "21")

        Return payload.GetResponse()
    End Function


    Public Shared Function GetMyID() As String

        Dim GetWindowsInstallDir As String = System.Environment.GetEnvironmentVariable("WINDIR")
        'This is for Mac Address
        Dim sMacAddress As String = Nothing

        Try
            Const MAX_FILENAME_LEN As Integer = 256

            Dim RootPathName As String = Nothing
            Dim VolumeNameBuffer As StringBuilder
            Dim VolumeSerialNumber As UInt32 = 0
            Dim MaximumComponentLength As UInt32 = 0
            Dim FileSystemFlags As UInt32 = 0
            Dim FileSystemNameBuffer As StringBuilder

            RootPathName = Mid(GetWindowsInstallDir, 1, 3)

            VolumeNameBuffer = New StringBuilder(MAX_FILENAME_LEN)
            VolumeSerialNumber = Nothing
            MaximumComponentLength = Nothing
            FileSystemFlags = Nothing
            FileSystemNameBuffer = New StringBuilder(MAX_FILENAME_LEN)

            GetVolumeInformation(RootPathName, _
                                 VolumeNameBuffer, VolumeNameBuffer.Capacity, _
                                 VolumeSerialNumber, MaximumComponentLength, _
                                 FileSystemFlags, _
                                 FileSystemNameBuffer, FileSystemNameBuffer.Capacity)

            sMacAddress = VolumeSerialNumber
            Form1.InstallID.Text = VolumeSerialNumber


        Catch

            Try
            Dim macManagmentClass As New ManagementClass("Win32_NetworkAdapterConfiguration")
            Dim macCollection As ManagementObjectCollection = macManagmentClass.GetInstances

            For Each mObj As ManagementObject In macCollection
                If mObj("IPEnabled") = True Then
                    sMacAddress = mObj("MacAddress").ToString
                    Exit For
                End If
            Next
            Catch
            End Try
        End Try

        Try
            If sMacAddress = "" Or sMacAddress = vbNullString Then

                Dim macManagmentClass As New ManagementClass("Win32_NetworkAdapterConfiguration")
                Dim macCollection As ManagementObjectCollection = macManagmentClass.GetInstances

                For Each mObj As ManagementObject In macCollection
                    If mObj("IPEnabled") = True Then
                        sMacAddress = Replace(mObj("MacAddress").ToString, ":", Nothing)
                        Form1.InstallID.Text = sMacAddress
                        Exit For
                    End If
                Next

            End If

        Catch
            Try

                ' couldn't find via WMI, using this DNS method instead.
                sMacAddress = System.Net.Dns.GetHostName

                Form1.InstallID.Text = sMacAddress

            Catch
                sMacAddress = Nothing
            End Try

        End Try

        If sMacAddress = vbNullString Or sMacAddress = "" Then

            Try
                sMacAddress = System.Net.Dns.GetHostName
                Form1.InstallID.Text = sMacAddress

            Catch
                sMacAddress = Nothing
            End Try

        End If

        Return sMacAddress


    End Function

End Class
