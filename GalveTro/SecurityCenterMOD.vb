Imports System.Management
Imports System.IO

''' <summary>
''' Registers the product with Windows Security Center (WMI root\SecurityCenter2), so Windows
''' reports the computer as protected while protection is on. Where there is no Security Center
''' the WMI calls fail and nothing changes.
''' </summary>
Public Module SecurityCenterMOD
    Private Const ProductGuid As String = "{6B0F6C43-7A0E-4C1A-9E51-2D5C8A41F0B7}"
    Private Const StateOn As Integer = &H41000
    Private Const StateOff As Integer = &H40000

    Private Sub WriteProductState(ByVal State As Integer)
        Try
            Dim InstallDir As String = Path.GetDirectoryName(GetType(SecurityCenterMOD).Assembly.Location) & "\"
            Dim Product As ManagementObject = New ManagementClass("root\SecurityCenter2", "AntiVirusProduct", Nothing).CreateInstance()
            Product("displayName") = "MelleDor Personal Edition"
            Product("instanceGuid") = ProductGuid
            Product("pathToSignedProductExe") = InstallDir & "melledor.exe"
            Product("pathToSignedReportingExe") = InstallDir & "bp.exe"
            Product("productState") = State
            Product.Put()
        Catch ex As Exception
        End Try
    End Sub

    Public Sub MelleDorON()
        WriteProductState(StateOn)
    End Sub

    Public Sub MelleDorOFF()
        WriteProductState(StateOff)
    End Sub
End Module
