' Stand-in for OpenNETCF.Net.NetworkInformation: hands on to System.Net.NetworkInformation.
Namespace OpenNETCF.Net.NetworkInformation
    Public Interface INetworkInterface
        ReadOnly Property CurrentIpAddress As System.Net.IPAddress
        Function GetPhysicalAddress() As System.Net.NetworkInformation.PhysicalAddress
    End Interface

    Public Class NetworkInterface
        Implements INetworkInterface

        Private ReadOnly mobjInterface As System.Net.NetworkInformation.NetworkInterface

        Private Sub New(ByVal objInterface As System.Net.NetworkInformation.NetworkInterface)
            mobjInterface = objInterface
        End Sub

        Public Shared Function GetAllNetworkInterfaces() As INetworkInterface()
            Dim lst As New List(Of INetworkInterface)
            For Each ni In System.Net.NetworkInformation.NetworkInterface.GetAllNetworkInterfaces()
                lst.Add(New NetworkInterface(ni))
            Next
            Return lst.ToArray()
        End Function

        Public ReadOnly Property CurrentIpAddress As System.Net.IPAddress Implements INetworkInterface.CurrentIpAddress
            Get
                For Each ua In mobjInterface.GetIPProperties().UnicastAddresses
                    If ua.Address.AddressFamily = System.Net.Sockets.AddressFamily.InterNetwork Then Return ua.Address
                Next
                Return System.Net.IPAddress.None
            End Get
        End Property

        Public Function GetPhysicalAddress() As System.Net.NetworkInformation.PhysicalAddress Implements INetworkInterface.GetPhysicalAddress
            Return mobjInterface.GetPhysicalAddress()
        End Function
    End Class
End Namespace
