' Stand-in for OpenNETCF's NetworkInformation: the machine's own interfaces, read through the
' framework's System.Net.NetworkInformation. A wireless one reports its link quality from
' /proc/net/wireless.
Namespace OpenNETCF.Net.NetworkInformation
    Public Enum OperationalStatus
        Up = 1
        Down = 2
    End Enum

    Public Interface INetworkInterface
        ReadOnly Property OperationalStatus As OperationalStatus
    End Interface

    Public Class NetworkInterface
        Implements INetworkInterface

        Protected Source As System.Net.NetworkInformation.NetworkInterface

        Public Shared Function GetAllNetworkInterfaces() As INetworkInterface()
            Dim Found As New List(Of INetworkInterface)
            For Each Adapter As System.Net.NetworkInformation.NetworkInterface In System.Net.NetworkInformation.NetworkInterface.GetAllNetworkInterfaces()
                If Adapter.NetworkInterfaceType = System.Net.NetworkInformation.NetworkInterfaceType.Wireless80211 Then
                    Found.Add(New WirelessNetworkInterface With {.Source = Adapter})
                Else
                    Found.Add(New NetworkInterface With {.Source = Adapter})
                End If
            Next
            Return Found.ToArray()
        End Function

        Public ReadOnly Property OperationalStatus As OperationalStatus Implements INetworkInterface.OperationalStatus
            Get
                ' Every status other than Up, such as Testing, Dormant or Unknown, reads as Down
                ' in this stub, unlike OpenNETCF, whose OperationalStatus has values for those
                ' states as the framework's does.
                If Source.OperationalStatus = System.Net.NetworkInformation.OperationalStatus.Up Then Return OperationalStatus.Up
                Return OperationalStatus.Down
            End Get
        End Property
    End Class

    Public Class WirelessNetworkInterface
        Inherits NetworkInterface

        Public ReadOnly Property SignalStrength As SignalStrength
            Get
                ' A line reads "wlan0: 0000   54.  -56.  -256 ...": the third field is link quality.
                For Each Line As String In IO.File.ReadAllLines("/proc/net/wireless")
                    Dim Fields As String() = Line.Split(New Char() {" "c, ":"c}, StringSplitOptions.RemoveEmptyEntries)
                    If Fields.Length > 2 AndAlso Fields(0) = Source.Name Then
                        Return New SignalStrength With {.Strength = CInt(Val(Fields(2)))}
                    End If
                Next
                Throw New InvalidOperationException("No signal reading for " & Source.Name)
            End Get
        End Property
    End Class

    Public Class SignalStrength
        Public Strength As Integer
    End Class
End Namespace
