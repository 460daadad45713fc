' Stand-in for WMI (the winmgmts: service), which is COM and not on this machine. It answers the one
' query that the program sends, the network adapters that have an IP address, from this machine's
' adapters as System.Net.NetworkInformation sees them, each with its MACAddress as WMI gives it.
Public Class SWbemServices
    Public Function ExecQuery(ByVal Query As String) As List(Of Win32_NetworkAdapterConfiguration)
        If String.Compare(Query, "Select * from Win32_NetworkAdapterConfiguration where IPEnabled=TRUE", True) <> 0 Then
            Throw New NotSupportedException("Invalid query: " & Query)
        End If
        Return (From Adaptador In Net.NetworkInformation.NetworkInterface.GetAllNetworkInterfaces()
                Where Adaptador.NetworkInterfaceType <> Net.NetworkInformation.NetworkInterfaceType.Loopback AndAlso Adaptador.GetIPProperties().UnicastAddresses.Count > 0
                Let Direccion = Adaptador.GetPhysicalAddress().GetAddressBytes()
                Where Direccion.Length > 0
                Select New Win32_NetworkAdapterConfiguration With {.MACAddress = String.Join(":", Direccion.Select(Function(b) b.ToString("X2")))}).ToList()
    End Function
End Class

Public Class Win32_NetworkAdapterConfiguration
    Public MACAddress As String
End Class
