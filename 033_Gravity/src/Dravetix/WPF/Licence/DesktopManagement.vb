' Builds a licence identification code for the current desktop from hardware data read through WMI
' and network interface helpers. The constructor collects the C: volume serial number, a network
' physical address and a MAC address into fields, picks a character table from resources by add-in
' type, and only then derives the ident, so that order must be kept. The ident joins the end of
' the volume serial with the end of the physical address and maps each character through the
' table. Each lookup failure is recorded in MgMsg and MgTitle and shown in a message box only when
' ShowErrorMessage is set.
Option Compare Text

Imports System.Management
Imports System.Runtime.InteropServices
Imports System.Windows.Forms

Imports Dravetix.WIN.Common
Imports Dravetix.Win.FtpUtils.Extension

Namespace Dravetix.WPF.Licence
' .NET plateform Code
Public Class DesktopManagement
    ''' <summary>
    ''' Character table from resources; GetCodeIdent picks one of its characters for each input
    ''' character, by character code offset.
    ''' </summary>
    Private m_InputString As String
    Private m_Ident As String

#Region "Public Properties"
    Public ReadOnly Property Ident As String
        Get
            Return m_Ident
        End Get
    End Property

    Public Property MsgLicenceStatus As String = String.Empty
    Public Property MgTitle As String = String.Empty
    Public Property MgMsg As String = String.Empty

    Private m_ShowErrorMessage As Boolean
    Public Property ShowErrorMessage As Boolean
        Get
            Return m_ShowErrorMessage
        End Get
        Set(value As Boolean)
            m_ShowErrorMessage = value
        End Set
    End Property
#End Region

    Public Sub New(TypeAddin As Enumeration.TypeAddin, FormatWithSpace As Boolean, ShowErrorMessage As Boolean)

        m_ShowErrorMessage = ShowErrorMessage

        ' Must run before GetIdentKey, which reads the fields filled here; the Boolean result is
        ' not checked, so a failure shows up only through those fields.
        GetInfosDeskop()

        ' Only RGY, AC and Vehicule choose a table, and AC and Vehicule share the same one.
        Select Case TypeAddin
            Case Enumeration.TypeAddin.RGY
                m_InputString = Resources.Resources.Lic_RGY
            Case Enumeration.TypeAddin.AC, Enumeration.TypeAddin.Vehicule
                m_InputString = Resources.Resources.Lic_AC
        End Select

        m_Ident = GetIdentKey(FormatWithSpace)
    End Sub

#Region "Read Registry"
    ''' <summary>
    ''' Obtient l'adresse physique réseau dans la base de registre.
    ''' </summary>
    ''' <param name="DefaultValue"></param>
    ''' <returns></returns>
    Private Function GetRegPhysicalAddress(DefaultValue As String) As String
        Return RegistreUtils.CsRegistre.GetValueStrInRegLicence("IdentNwAddress", "BC5FF4EFBF02")
    End Function
#End Region

#Region "GestInfosDesk"

    Private m_VolumeSerialNumber As String
    Private m_NetworkPhysicAddress As String
    Private m_NetworkMacAddress As String

    ''' <summary>
    ''' Return VolumeSerialNumber, Adresse Physic, Mac Addess
    ''' </summary>
    ''' <returns></returns>
    Public ReadOnly Property VolumeSerialNumber As String
        Get
            Return m_VolumeSerialNumber
        End Get
    End Property

    Public ReadOnly Property NetworkPhysicAddress As String
        Get
            Return m_NetworkPhysicAddress
        End Get
    End Property

    Public ReadOnly Property NetworkMacAddress As String
        Get
            Return m_NetworkMacAddress
        End Get
    End Property


    Private Function GetInfosDeskop() As Boolean
        Try
            ' Asks WMI for the logical disk whose device id is c: and then reads its volume serial
            ' as a string.
            Dim Mobj As New ManagementObject("Win32_logicaldisk.deviceid='c:'")
            Mobj.Get()
            m_VolumeSerialNumber = CStr(Mobj("VolumeSerialNumber"))
            m_NetworkPhysicAddress = GetNetworkPhysicAddress()
            m_NetworkMacAddress = Win.Common.CsNetworkInterfaceUtils.GetNetworkMACAddress(False)

            Return True
        Catch ex As Exception
            MgMsg = Resources.Resources.Manager_Msg_ErrorInfosDeskop
            MgTitle = "GetInfosDeskop"
            If ShowErrorMessage Then
                System.Windows.Forms.MessageBox.Show(MgMsg + vbNewLine + ex.Message,
                                      MgTitle, MessageBoxButtons.OK, MessageBoxIcon.Error)
            End If
        End Try
        ' Reached only after an exception; fields assigned before the failure keep their values
        ' and later ones stay Nothing.
        Return False
    End Function

    Friend Function GetProcessorId() As String
        GetProcessorId = String.Empty
        Try
            Dim query As New SelectQuery("Win32_processor")
            Dim search As New ManagementObjectSearcher(query)

            ' When WMI returns several processors the loop keeps the id of the last one; with none
            ' the result stays String.Empty.
            For Each info As ManagementObject In search.Get()
                GetProcessorId = info("processorId").ToString()
            Next
        Catch ex As Exception
            MgMsg = Resources.Resources.Manager_Msg_ErrorInfosDeskop
            MgTitle = "GetProcessorId"
            If ShowErrorMessage Then
                System.Windows.Forms.MessageBox.Show(MgMsg + vbNewLine + ex.Message,
                                        MgTitle, MessageBoxButtons.OK, MessageBoxIcon.Error)
            End If
        End Try

    End Function


    Friend Function GetNetworkPhysicAddress() As String
        GetNetworkPhysicAddress = String.Empty
        Try
            ' On failure the result stays String.Empty, which later makes GetIdentKey return an
            ' empty ident.
            GetNetworkPhysicAddress = Win.Common.CsNetworkInterfaceUtils.GetNetworkPhysicAddress(True, False)
        Catch ex As Exception
            MgMsg = ex.Message
            MgTitle = "GetNetworkPhysicAddress"
            If ShowErrorMessage Then
                System.Windows.Forms.MessageBox.Show(MgMsg,
                                        MgTitle, MessageBoxButtons.OK, MessageBoxIcon.Error)
            End If
        End Try

    End Function

    ''' <summary>
    ''' The letter is formatted into a WMI path, so "D" gives win32_logicaldisk.deviceid="D:".
    ''' </summary>
    Friend Function GetVolumeSerial(Optional ByVal strDriveLetter As String = "C") As String
        GetVolumeSerial = String.Empty
        Try
            'Return value of Serial Number of the Disk
            Dim disk As New ManagementObject(String.Format("win32_logicaldisk.deviceid=""{0}:""", strDriveLetter))
            disk.Get()
            Return disk("VolumeSerialNumber").ToString()
        Catch ex As Exception
            MgMsg = Resources.Resources.Manager_Msg_ErrorInfosDeskop
            MgTitle = "GetVolumeSerial"
            If ShowErrorMessage Then
                System.Windows.Forms.MessageBox.Show(MgMsg,
                                        MgTitle, MessageBoxButtons.OK, MessageBoxIcon.Error)
            End If
        End Try

    End Function

    Friend Function GetMotherBoardID() As String
        GetMotherBoardID = String.Empty
        Try
            Dim query As New SelectQuery("Win32_BaseBoard")
            Dim search As New ManagementObjectSearcher(query)

            ' As with the processor query, the last board returned wins and no board leaves
            ' String.Empty.
            For Each info As ManagementObject In search.Get()
                GetMotherBoardID = info("SerialNumber").ToString()
            Next
        Catch ex As Exception
            MgMsg = Resources.Resources.Manager_Msg_ErrorInfosDeskop
            MgTitle = "GetMotherBoardID"
            If ShowErrorMessage Then
                System.Windows.Forms.MessageBox.Show(MgMsg,
                                        MgTitle, MessageBoxButtons.OK, MessageBoxIcon.Error)
            End If
        End Try

    End Function

#End Region

#Region "Gest Ident"
    ''' <summary>
    ''' Génére la clé d'activation de l'application
    ''' </summary>
    ''' <param name="FormatWithSpace">Indique si on doit formater le code ident avec un espace</param>
    ''' <returns></returns>
    Private Function GetIdentKey(FormatWithSpace As Boolean) As String
        Dim Ident As String = String.Empty
        ' In Visual Basic Nothing compares equal to String.Empty, so a missing address from a
        ' failed lookup also yields an empty ident.
        If NetworkPhysicAddress <> String.Empty Then
            Dim IdentKeyUc = String.Empty
            ' Expects at least 4 characters of serial and 8 of address; for example serial
            ' "1A2B3C4D" and address "00AABBCCDDEE" give "3C4D" + "BBCCDDEE", a 12-character
            ' string.
            Dim VSN As String = VolumeSerialNumber.Substring(VolumeSerialNumber.Length - 4, 4)
            Dim NPA As String = NetworkPhysicAddress.Substring(NetworkPhysicAddress.Length - 8, 8)
            IdentKeyUc = VSN + NPA
            Dim codekey As String = GetCodeIdent(IdentKeyUc)
            If FormatWithSpace Then
                ' FormatKey and UnFormatKey come from the imported FtpUtils extension and only
                ' change how the same code is grouped for display.
                Ident = codekey.FormatKey(" ")
            Else
                Ident = codekey.UnFormatKey
            End If
        End If
        Return Ident
    End Function

    ''' <summary>
    ''' Génération du code Ident
    ''' </summary>
    ''' <returns></returns>
    Private Function GetCodeIdent(CodeString As String) As String

        GetCodeIdent = String.Empty
        If CodeString.Length > 0 Then
            Dim Pos As Integer
            Dim MaxFrag As Integer = 4 ' l'espace qui sera ajouté

            For i As Integer = 0 To CodeString.Length - 1
                ' Subtracting 32 maps printable characters to table indexes starting at 0; for
                ' example "0" has code 48 and selects index 16, and "A" (65) selects index 33.
                Pos = Convert.ToInt16(Convert.ToChar(CodeString.Substring(i, 1))) - 32
                If GetCodeIdent.Length = MaxFrag Then
                    MaxFrag += 4
                End If
                ' Output length equals input length, one table character per input character, in
                ' the same order.
                GetCodeIdent = GetCodeIdent & m_InputString.Substring(Pos, 1)
            Next
        End If
    End Function

#End Region

End Class
End Namespace
