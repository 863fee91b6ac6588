' Gathers network details from two sources: the .NET NetworkInterface API and WMI adapter
' configurations. ScanNetwork collects IP address strings, and ListDevices passes each one to
' GetDeviceType, which runs a WMI query and maps the matching adapter's description to a label.
' GetNetworkPhysicAddress picks a physical address according to its flag and stores it in the
' licence registry. When no address is found and none is stored, it shows a warning once, governed
' by a registry flag. GetNetworkMACAddress reads MAC addresses through WMI.
Option Compare Text

Imports System.Data.SqlTypes
Imports System.Management
Imports System.Net.NetworkInformation
Imports System.Windows.Forms
Imports Gravity.WIN.Common.RegistreUtils


Public Class CsNetworkInterfaceUtils

    ''' <summary>
    ''' Each address returned by ScanNetwork leads to its own WMI query inside GetDeviceType.
    ''' </summary>
    Public Shared Sub ListDevices()
        Dim devices As List(Of String) = ScanNetwork()
        For Each device As String In devices

            Dim typeperiph As String = CsNetworkInterfaceUtils.GetDeviceType(device)

        Next
    End Sub

    ''' <summary>
    ''' Only interfaces whose status is Up contribute, and every unicast address on them is added as
    ''' text. The result is an empty list when no interface is up.
    ''' </summary>
    Public Shared Function ScanNetwork() As List(Of String)
        Dim deviceAddresses As New List(Of String)()
        Dim networks As NetworkInterface() = NetworkInterface.GetAllNetworkInterfaces()

        For Each network As NetworkInterface In networks
            If network.OperationalStatus = OperationalStatus.Up Then
                Dim ipProps As IPInterfaceProperties = network.GetIPProperties()

                For Each ip As UnicastIPAddressInformation In ipProps.UnicastAddresses
                    deviceAddresses.Add(ip.Address.ToString())
                Next
            End If
        Next

        Return deviceAddresses
    End Function


    ''' <summary>
    ''' Returns the label for the first adapter whose IPAddress array holds this exact string and
    ''' whose description contains a keyword. Keywords are tested in order, so a description
    ''' containing both "Mobile" and "Printer" gives "Printer". String.Contains is case-sensitive
    ''' whatever Option Compare says, so "printer" does not match.
    ''' </summary>
    Public Shared Function GetDeviceType(ByVal ipAddress As String) As String

        Using searcher As New ManagementObjectSearcher("SELECT * FROM Win32_NetworkAdapterConfiguration WHERE IPEnabled = True")
        Using results As ManagementObjectCollection = searcher.Get()
        For Each networkAdapter As ManagementObject In results
            ' The Finally block disposes each adapter object, including when a Return leaves the
            ' loop early.
            Try
            Dim IpAddresses As String() = DirectCast(networkAdapter("IPAddress"), String())
            If IpAddresses IsNot Nothing AndAlso IpAddresses.Contains(ipAddress) Then
                Dim description As String = networkAdapter("Description").ToString()
                If description.Contains("Printer") Then
                    Return "Printer"
                ElseIf description.Contains("Mobile") Then
                    Return "Mobile Phone"
                ElseIf description.Contains("Computer") Then
                    Return "Computer"
                ElseIf description.Contains("Scanner") Then
                    Return "Scanner"
                ElseIf description.Contains("TV") Then
                    Return "Smart TV"
                End If
            End If
            Finally
                networkAdapter.Dispose()
            End Try
        Next
        End Using
        End Using

        ' Reached when no adapter holds the address or no description contains a keyword.
        Return "Unknown"

    End Function

    Public Shared Function GetNetworkPhysicAddress(GetFirstAddress As Boolean, ShowError As Boolean) As String
        Dim PhysicAddress As String = String.Empty
        Dim PhysicAddresstest As String = GetNetworkMACAddress(ShowError)
        Dim physicAddress2 As String = String.Empty
        ' The flag is read from the licence key. It is set to False right after the warning is
        ' shown, so the warning appears at most once while the flag stays False.
        Dim ShowIdentNwMsg As Boolean = CsRegistre.GetRegBool(RegRootKey.HKEY_CURRENT_USER, String.Empty, "SOFTWARE\SELRILIN\Licence\GRAVITY", "ShowIdentNwMsg", True, True)


        Try

            Dim isAvailable As Boolean = NetworkInterface.GetIsNetworkAvailable()

            Dim networkInterfaces() As NetworkInterface = Nothing

            Dim CurrentNwCard As NetworkInterface
            If isAvailable Then
                networkInterfaces = NetworkInterface.GetAllNetworkInterfaces()
                If GetFirstAddress Then
                    ' option 1 récuperer la premiere nw card trouvée dans la liste
                    If networkInterfaces.Length > 0 Then
                        ' Index 0 is taken whatever the interface's type or status.
                        CurrentNwCard = networkInterfaces(0)
                        physicAddress2 = CurrentNwCard.GetPhysicalAddress.ToString
                    End If
                Else
                    ' option 2 récuperer la carte ethernet
                    For Each CurrentNwCard In networkInterfaces
                        ' The loop does not exit on a match, so the last non-Bluetooth Ethernet
                        ' interface in the list wins.
                        If CurrentNwCard.NetworkInterfaceType = NetworkInterfaceType.Ethernet AndAlso Not CurrentNwCard.Name.Contains("Bluetooth") Then
                            physicAddress2 = CurrentNwCard.GetPhysicalAddress.ToString
                        End If
                    Next
                End If
            End If
            Dim IdentNwAddressStored As String
            ' The stored value only decides whether to warn; the returned address stays empty in
            ' this branch.
            If physicAddress2 = String.Empty Then
                IdentNwAddressStored = CsRegistre.GetValueStrInRegLicence("IdentNwAddress")
                If IdentNwAddressStored = String.Empty Then
                    If ShowIdentNwMsg Then
                        MessageBox.Show("Vous n’êtes pas connecté à internet !." & vbCrLf & "Pour identifier votre poste, connectez-vous au moins une fois.", "Connection internet", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                        CsRegistre.SetRegBool(RegRootKey.HKEY_CURRENT_USER, String.Empty, "SOFTWARE\SELRILIN\Licence\GRAVITY", "ShowIdentNwMsg", False, True)
                    End If
                End If
            Else
                ' Each successful read overwrites the previously stored IdentNwAddress.
                CsRegistre.SetValueInRegLicence("IdentNwAddress", physicAddress2, Microsoft.Win32.RegistryValueKind.String)
            End If

            PhysicAddress = physicAddress2
        Catch ex As Exception

            ' Any failure, including a registry or message box error, surfaces as this single
            ' exception type with a fixed message.
            Throw New InvalidOperationException("Une erreur c'est produite lors de l'obtention de l'Adresse physique de la carte réseau.")
        End Try
        Return PhysicAddress
    End Function

    ''' <summary>
    ''' Every adapter configuration is visited, not only IP-enabled ones, and the last non-null
    ''' MacAddress wins. Colons are stripped, for example 00:1A:2B:3C:4D:5E becomes 001A2B3C4D5E.
    ''' The result is empty when no adapter reports one.
    ''' </summary>
    Public Shared Function GetNetworkMACAddress(ShowError As Boolean) As String
        Dim PhysicAddress As String = String.Empty
        Try

            'récupération en utilisant System.Management

            Using mc As New ManagementClass("Win32_NetworkAdapterConfiguration")
            Using moc As ManagementObjectCollection = mc.GetInstances
            For Each mo As ManagementObject In moc
                Dim IPEnabled As Boolean = CBool(mo("IPEnabled"))
                Dim objValue As Object = mo("MacAddress")
                If objValue IsNot Nothing Then
                    PhysicAddress = objValue.ToString().Replace(":", String.Empty)
                End If
                ' Each WMI instance is disposed after its values are read.
                mo.Dispose()
            Next
            End Using
            End Using

        Catch ex As Exception
            Throw New InvalidOperationException("Une erreur c'est produite lors de l'obtention de la MACAddress de la carte réseau..")
        End Try
        Return PhysicAddress
    End Function

End Class
