Namespace BelbeFen
''' <summary>
''' Identifiers of this machine, hashed by ModPostVersion.GetID. The hardware numbers were read
''' through WMI, which Mono does not have: each value is taken from what this machine gives
''' (machine name, /etc/machine-id, board serial, network card address) and is "" when it cannot
''' be read.
''' </summary>
Public Class ModComputerInfo

    Public Function GetProcessorId() As String
        Try
            Return Environment.MachineName
        Catch ex As Exception
            Return String.Empty
        End Try
    End Function

    ''' <summary>The drive letter has no meaning here; the system's machine-id stands for the volume.</summary>
    Public Function GetVolumeSerial(Drive As String) As String
        Return ReadText("/etc/machine-id")
    End Function

    Public Function GetMotherBoardID() As String
        Return ReadText("/sys/class/dmi/id/board_serial")
    End Function

    ''' <summary>Address of the first network card that is up (loopback left out).</summary>
    Public ReadOnly Property MACAddress As String
        Get
            Try
                For Each Card As NetworkInterface In NetworkInterface.GetAllNetworkInterfaces()
                    If Card.NetworkInterfaceType <> NetworkInterfaceType.Loopback AndAlso Card.OperationalStatus = OperationalStatus.Up Then
                        Dim Mac As String = Card.GetPhysicalAddress().ToString()
                        If Mac <> String.Empty Then Return Mac
                    End If
                Next
            Catch ex As Exception
            End Try
            Return String.Empty
        End Get
    End Property

    Public Function GetMD5Hash(Text As String) As String
        Return ConvMD5(Text)
    End Function

    Private Function ReadText(FileName As String) As String
        Try
            Return File.ReadAllText(FileName).Trim()
        Catch ex As Exception
            Return String.Empty
        End Try
    End Function

End Class
End Namespace
