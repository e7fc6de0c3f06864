Imports System.Net.NetworkInformation

''' <summary>
''' The PC codes of this machine, one per network adapter: the last six hexadecimal digits of
''' its physical (MAC) address. Licencia_MacAdr fills modLicMacAdr(1..10) with the codes of the
''' adapters that are up (entries left over stay ""), for comparison with mLicPc.
''' </summary>
Public Class claseMacAdr
    Public Sub Licencia_MacAdr()
        Llenar_LicMacAdr(False)
    End Sub

    ''' <summary>Fills modLicMacAdr(1..10); bolTodos takes adapters that are down as well.</summary>
    Friend Shared Sub Llenar_LicMacAdr(ByVal bolTodos As Boolean)
        Dim intI As Integer = 0
        For intJ As Integer = 1 To 10
            modLicMacAdr(intJ) = ""
        Next
        Try
            For Each nicAdaptador As NetworkInterface In NetworkInterface.GetAllNetworkInterfaces()
                If intI = 10 Then Exit For
                If nicAdaptador.NetworkInterfaceType = NetworkInterfaceType.Loopback Then Continue For
                If Not bolTodos And nicAdaptador.OperationalStatus <> OperationalStatus.Up Then Continue For
                Dim strCodigo As String = CodigoMac(nicAdaptador.GetPhysicalAddress())
                If strCodigo = "" Then Continue For
                intI += 1
                modLicMacAdr(intI) = strCodigo
            Next
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>The last six hexadecimal digits of a MAC address; "" when it has fewer.</summary>
    Friend Shared Function CodigoMac(ByVal macDireccion As PhysicalAddress) As String
        Dim strMac As String = If(macDireccion Is Nothing, "", macDireccion.ToString())
        If strMac.Length < 6 OrElse strMac.Trim("0"c) = "" Then Return ""
        Return strMac.Substring(strMac.Length - 6).ToUpperInvariant()
    End Function
End Class
