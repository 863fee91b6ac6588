Option Compare Text

Imports System.Text
Imports System.Windows.Forms
Imports System.Management
Imports Gravity.WIN.Common
Imports Gravity.WIN.Common.Converters 
Imports Gravity.WIN.Common.RegistreUtils
Imports Gravity.WIN.Common.Enumeration
Imports Gravity.WPF.Licence.Utils
Imports Gravity.WPF.Licence.Registre
Imports Gravity.WPF.Licence.MVVM
Imports Gravity.WPF.Licence.Extension

Namespace Gravity.WPF.Licence.Manager
''' <summary>
''' Computes machine-bound licence keys and turns them into a licence status. The second constructor
''' reads a registry GUID and maps each of its characters through a resource character table, chosen
''' by add-in type, to build a 12-character ident. Licence data is then loaded from a file, the
''' registry or a server through CsLicenceUtils. GetCodesKeys derives four keys from the ident, the
''' licence type and the parts of the expiry date, stores them in the record and compares them with
''' the stored keys. GetValidLicence turns those comparisons, the expiry date and the remaining
''' trial days into a LicStatus and a status message. Progress is reported through the shared
''' MessageEvent, and the character table must be set before any ident or key is computed.
''' </summary>
Public Class CsLicenceManager

    ''' <summary>
    ''' Set only by GetDataLicenceFromServeur: True when the server returned a record, False when
    ''' there was no connection or no record.
    ''' </summary>
    Private m_ServerIdentDetected As Boolean

    ''' <summary>
    ''' Licence record that the generated keys are written into and compared with; both constructors
    ''' leave it non-Nothing.
    ''' </summary>
    Private m_DataLicence As DataLicenceItem
    ''' <summary>
    ''' True once a record came from detection, a file, the registry or the server; the write-data
    ''' constructor leaves it False.
    ''' </summary>
    Private m_DataLicenceDetected As Boolean

    ''' <summary>
    ''' Source of the current record; it is passed to CsLicenceUtils.GetLicenceDatas and then read
    ''' to choose which detection message to raise.
    ''' </summary>
    Private m_TypeDataProvenance As Gravity.WIN.Common.Enumeration.TypeDataProvenance
    ''' <summary>
    ''' Character table from the resources; GetCodeIdent and GetKey pick one character from it per
    ''' ident character by computed index, so an index past its end throws.
    ''' </summary>
    Private m_InputString As String

    ''' <summary>
    ''' Machine ident used as key input; GetCodesKeys strips spaces and dashes when it is longer
    ''' than 12 characters.
    ''' </summary>
    Private m_Ident As String
    Private m_IdentGuid As String
    Private m_IdentValid As Boolean
    ''' <summary>
    ''' Emptied by the detecting constructor and copied into DataLicence.IdentHold there.
    ''' </summary>
    Private m_IdentHold As String

    ''' <summary>
    ''' Passed to GetIdent to choose FormatKey(" ") or UnFormatKey; it is still False during
    ''' construction.
    ''' </summary>
    Private m_FormatWithSpace As Boolean

    ''' <summary>
    ''' Filled by SetKeysValide: each flag is True when the stored key equals the generated key.
    ''' </summary>
    Private m_Key_1_Valide As Boolean
    Private m_Key_2_Valide As Boolean
    Private m_Key_3_Valide As Boolean
    Private m_Key_4_Valide As Boolean
    Private m_Key_5_Valide As Boolean

    ''' <summary>
    ''' Filled by GetCodesKeys; the fifth key is always empty.
    ''' </summary>
    Private m_Gen_Key_1 As String
    Private m_Gen_Key_2 As String
    Private m_Gen_Key_3 As String
    Private m_Gen_Key_4 As String
    Private m_Gen_Key_5 As String

    ''' <summary>
    ''' Chosen per add-in type by the constructors.
    ''' </summary>
    Private m_LicenceName As String = String.Empty
    Private m_LicenceStatus As LicStatus
    ''' <summary>
    ''' Calendar date of the first run, set by GetEndOfTrialDays when a non-zero time was read.
    ''' </summary>
    Private m_DateFirst As Date

    Private m_DateStart As Date
    ''' <summary>
    ''' Remaining trial days, refreshed by GetValidLicence when the keys do not match.
    ''' </summary>
    Private m_DayEvaluation As Integer
    ''' <summary>
    ''' Days from today to the expiry date stored in the registry; negative once that date has
    ''' passed.
    ''' </summary>
    Private m_EndOfEcheanceDays As Integer

    ''' <summary>
    ''' Day, month and two-digit year of the expiry date, used as key offsets; all stay zero for an
    ''' unlimited licence.
    ''' </summary>
    Private m_DayEcheance As Integer
    Private m_MonthEcheance As Integer
    Private m_YearEcheance As Integer

    Private m_TypeAddin As Gravity.WIN.Common.Enumeration.TypeAddin

    Private m_TypeLicence As Gravity.WIN.Common.Enumeration.TypeLicence

    Private m_ShowEvalVersionMsg As Boolean

    Private m_MgMsg As String = String.Empty
    Private m_MgTitle As String = String.Empty
    Private m_MsgLicenceStatus As String = String.Empty

    Private ShowErrorIdent As Boolean = True

    ''' <summary>
    ''' Length of the trial period in days.
    ''' </summary>
    Public Const LIC_VALIDATE_DAY As Integer = 30

    ''' <summary>
    ''' Shared, so each instance and the shared FTP relay raise the same event, and a subscriber
    ''' gets the messages of every manager.
    ''' </summary>
    Public Shared Event MessageEvent(ByVal sender As Object, ByVal e As LicenceMessageEventArgs)

    '****************************************************************************************
    '           New instance for write licence data
    '****************************************************************************************
    Public Sub New(ByVal Ident As String, TypeAddin As TypeAddin,
                   ByVal TypeLicence As TypeLicence, ByVal TypeCodeLicence As TypeCodeLicence, ByVal EcheanceDate As Date)
        ' Builds a manager from an ident and licence terms that are given, for writing licence
        ' data; the registry ident is not read, so IdentValid stays False.
        MyBase.New()

        m_Ident = Ident
        m_TypeLicence = TypeLicence
        m_TypeAddin = TypeAddin

        m_UseGuidIdent = True

        ' The record gets no keys here; GetCodesKeys or UpdateCodesKeys must be called to fill its
        ' KeyGen fields.
        m_DataLicence = New DataLicenceItem(TypeDataProvenance.None, Ident)
        With m_DataLicence
            .TypeLicence = TypeLicence
            .TypeCodeLicence = TypeCodeLicence
            .DateEcheance = EcheanceDate
        End With

        ' An add-in type not listed leaves the table Nothing, so the next key generation throws
        ' inside GetCodesKeys, which then returns False.
        Select Case TypeAddin
            Case TypeAddin.AddinControles, TypeAddin.Gravity
                'se metre la cle d'enregistrement
                m_InputString = Resources.Resources.Lic_RGY
                m_LicenceName = "GRAVITY"

            Case TypeAddin.AddinSigedoc
                'se metre la cle d'enregistrement
                m_InputString = Resources.Resources.Lic_AC
                m_LicenceName = "SSCVS"
            Case TypeAddin.AddinWindev
                'se metre la cle d'enregistrement
                m_InputString = Resources.Resources.Lic_AC
                m_LicenceName = "SSCVS"

        End Select

    End Sub

    '****************************************************************************************
    '           New instance with import DataLicence of reggistre
    '****************************************************************************************
    Public Sub New(ByVal TypeAddin As Enumeration.TypeAddin,
                   ByVal TypeLicence As Enumeration.TypeLicence, ByVal DetectLicence As Boolean, ByVal WriteDataServer As Boolean, ByVal LookupOnlyRegistre As Boolean)
        ' Builds a manager for this machine: it picks the table, computes the ident, optionally
        ' detects licence data, then generates and checks the keys.
        MyBase.New()

        m_DataLicence = Nothing
        m_TypeLicence = TypeLicence
        m_TypeAddin = TypeAddin

        m_UseGuidIdent = True

        ' The table must be set before GetIdent, because GetCodeIdent indexes into it.
        Select Case m_TypeAddin
            Case TypeAddin.AddinControles, TypeAddin.Gravity
                'se metre la cle d'enregistrement
                m_InputString = Resources.Resources.Lic_RGY
                m_LicenceName = "GRAVITY"
            Case TypeAddin.AddinSigedoc
                'se metre la cle d'enregistrement
                m_InputString = Resources.Resources.Lic_AC
                m_LicenceName = "SSCVS"
            Case TypeAddin.AddinWindev
                'se metre la cle d'enregistrement
                m_InputString = Resources.Resources.Lic_AC
                m_LicenceName = "SSCVS"

        End Select

        m_IdentHold = String.Empty
        ' m_FormatWithSpace is still False here, so the ident comes back unformatted; it is empty
        ' when the registry holds no usable GUID.
        m_Ident = GetIdent(m_FormatWithSpace)
        ' Overrides what GetIdent set: the ident counts as valid only when it is exactly 12
        ' characters.
        m_IdentValid = Me.m_Ident.Length = 12

        If DetectLicence Then

            RaiseEvent MessageEvent(Me, New LicenceMessageEventArgs(Resources.Resources.Manager_Msg_FindLicence))

            m_TypeDataProvenance = TypeDataProvenance.None
            ' Relays FTP status text from CsLicenceUtils to MessageEvent while the licence data is
            ' fetched.
            AddHandler CsLicenceUtils.FtpEvent, AddressOf SentFtpMessage
            m_DataLicence = CsLicenceUtils.GetLicenceDatas(m_TypeDataProvenance, m_Ident, TypeLicence, WriteDataServer, LookupOnlyRegistre)

            If m_DataLicence Is Nothing Then
                m_LicenceStatus = LicStatus.None
                RaiseEvent MessageEvent(Me, New LicenceMessageEventArgs(Resources.Resources.Manager_Msg_NotDetectLicence))
            Else
                Select Case m_TypeDataProvenance
                    Case TypeDataProvenance.Fichier
                        RaiseEvent MessageEvent(Me, New LicenceMessageEventArgs(Resources.Resources.Manager_Msg_LicDetectedFromFile))
                    Case TypeDataProvenance.Registre
                        RaiseEvent MessageEvent(Me, New LicenceMessageEventArgs(Resources.Resources.Manager_Msg_LicDetectedFromRegistry))
                    Case TypeDataProvenance.Server
                        RaiseEvent MessageEvent(Me, New LicenceMessageEventArgs(Resources.Resources.Manager_Msg_LicDetectedFromServer))
                End Select
            End If
        End If

        ' The found record gets this machine's ident, so GetCodesKeys generates keys for this
        ' machine and compares the stored keys with them.
        If m_DataLicence IsNot Nothing Then
            m_DataLicenceDetected = True
            m_DataLicence.IdentHold = m_IdentHold
            m_DataLicence.Ident = m_Ident
            m_EndOfEcheanceDays = GetEndOfEcheanceDays()
            Call GetCodesKeys()
        Else
            ' Placeholder record so callers can read DataLicence without a null check; its keys
            ' stay empty and no key flags are set.
            m_DataLicence = New DataLicenceItem(TypeDataProvenance.None, Me.m_Ident)
        End If

    End Sub

    ''' <summary>
    ''' Shared relay: keeps the FTP sender and passes the status text on unchanged.
    ''' </summary>
    Public Shared Sub SentFtpMessage(sender As Object, e As Gravity.Win.FtpUtils.FtpStatusMessageEventArgs)
        RaiseEvent MessageEvent(sender, New LicenceMessageEventArgs(e.StatusMessage))
    End Sub

#Region "Get datas licence from server or file or registre"
    ''' <summary>
    ''' Reads from the registry when JustLookRegistre is True, otherwise from the XML file; when
    ''' that source returns nothing, the earlier record and provenance stay, and the message
    ''' reflects them.
    ''' </summary>
    Public Sub DataFromRegistre(ByVal JustLookRegistre As Boolean)

        If JustLookRegistre Then
            GetDataLicenceFromRegistre()
        Else
            GetDataLicenceFromFile()
        End If

        If m_DataLicence Is Nothing Then
            m_LicenceStatus = LicStatus.None
            RaiseEvent MessageEvent(Me, New LicenceMessageEventArgs(Resources.Resources.Manager_Msg_NotDetectLicence))
        Else
            Select Case m_TypeDataProvenance
                Case TypeDataProvenance.Fichier
                    RaiseEvent MessageEvent(Me, New LicenceMessageEventArgs(Resources.Resources.Manager_Msg_LicDetectedFromFile))
                Case TypeDataProvenance.Registre
                    RaiseEvent MessageEvent(Me, New LicenceMessageEventArgs(Resources.Resources.Manager_Msg_LicDetectedFromRegistry))
                Case TypeDataProvenance.Server
                    RaiseEvent MessageEvent(Me, New LicenceMessageEventArgs(Resources.Resources.Manager_Msg_LicDetectedFromServer))
            End Select
        End If

    End Sub

    ''' <summary>
    ''' Get Datas of licence with Ftp connexion
    ''' </summary>
    Public Sub GetDataLicenceFromServeur()
        ' Connectivity is checked first; with no connection or no record, the current record is
        ' kept and ServerIdentDetected becomes False.
        Dim oDataLicence As DataLicenceItem = Nothing

        If CsLicenceUtils.CheckForInternetConnection Then
            ' The server is queried with the current Ident, which may be formatted.
            oDataLicence = CsLicenceUtils.GetDataFromServeur(Ident)
            If oDataLicence IsNot Nothing Then
                m_TypeDataProvenance = TypeDataProvenance.Server
                m_DataLicence = oDataLicence
                m_DataLicenceDetected = True
                ' The local ident replaces the server's before keys are regenerated, so the
                ' server's stored keys are checked against this machine.
                m_DataLicence.Ident = m_Ident
                Call GetCodesKeys()

                RaiseEvent MessageEvent(Me, New LicenceMessageEventArgs(Resources.Resources.Lic_MsgCodesUpdated_Text))

                m_ServerIdentDetected = True

            Else
                RaiseEvent MessageEvent(Me, New LicenceMessageEventArgs(Resources.Resources.Manager_Msg_NotDetectLicence))
                m_ServerIdentDetected = False
            End If
        Else
            RaiseEvent MessageEvent(Me, New LicenceMessageEventArgs(Resources.Resources.Manager_Msg_NotConnectionInternet))
            m_ServerIdentDetected = False
        End If

    End Sub

    Public Sub GetDataLicenceFromFile()

        ' The record, provenance and keys change only when the file yields a record; the ident is
        ' reset to this machine's before regeneration.
        Dim oDataLicence As DataLicenceItem = Nothing
        oDataLicence = CsLicenceUtils.GetDataFromXmlFile()
        If oDataLicence IsNot Nothing Then
            m_TypeDataProvenance = TypeDataProvenance.Fichier
            m_DataLicence = oDataLicence

            m_DataLicenceDetected = True
            m_DataLicence.Ident = m_Ident

            Call GetCodesKeys()
        End If

    End Sub
    Public Sub GetDataLicenceFromRegistre()

        ' Same pattern as the file read: nothing changes when the registry yields no record.
        Dim oDataLicence As DataLicenceItem = Nothing
        oDataLicence = CsLicenceUtils.GetDataFromRegistre()
        If oDataLicence IsNot Nothing Then
            m_TypeDataProvenance = TypeDataProvenance.Registre
            m_DataLicence = oDataLicence

            m_DataLicenceDetected = True
            m_DataLicence.Ident = m_Ident

            Call GetCodesKeys()
        End If

    End Sub

#End Region


#Region "Properties"
    Private m_AsInternetConnection As Boolean
    Public Property AsInternetConnection() As Boolean
        Get
            Return m_AsInternetConnection
        End Get
        Set(ByVal Value As Boolean)
            m_AsInternetConnection = Value
        End Set
    End Property
    ''' <summary>
    ''' Setting the ident does not regenerate the keys; GetCodesKeys must run afterwards.
    ''' </summary>
    Public Property Ident() As String
        Get
            Return m_Ident
        End Get

        Set(ByVal newValue As String)
            m_Ident = newValue
        End Set
    End Property
    Public ReadOnly Property IdentHold() As String
        Get
            Return m_IdentHold
        End Get
    End Property
    Public ReadOnly Property IdentValid() As Boolean
        Get
            Return m_IdentValid
        End Get
    End Property
    Public ReadOnly Property Gen_Key_1() As String
        Get
            Return m_Gen_Key_1
        End Get
    End Property
    Public ReadOnly Property Gen_Key_2() As String
        Get
            Return m_Gen_Key_2
        End Get
    End Property
    Public ReadOnly Property Gen_Key_3() As String
        Get
            Return m_Gen_Key_3
        End Get
    End Property
    Public ReadOnly Property Gen_Key_4() As String
        Get
            Return m_Gen_Key_4
        End Get
    End Property
    Public ReadOnly Property Gen_Key_5() As String
        Get
            Return m_Gen_Key_5
        End Get
    End Property
    Public ReadOnly Property Key_1_Valide() As Boolean
        Get
            Return m_Key_1_Valide
        End Get
    End Property
    Public ReadOnly Property Key_2_Valide() As Boolean
        Get
            Return m_Key_2_Valide
        End Get
    End Property
    Public ReadOnly Property Key_3_Valide() As Boolean
        Get
            Return m_Key_3_Valide
        End Get
    End Property
    Public ReadOnly Property Key_4_Valide() As Boolean
        Get
            Return m_Key_4_Valide
        End Get
    End Property
    Public ReadOnly Property Key_5_Valide() As Boolean
        Get
            Return m_Key_5_Valide
        End Get
    End Property
    Public ReadOnly Property DateFirst() As Date
        Get
            Return m_DateFirst
        End Get
    End Property
    Public ReadOnly Property LicName() As String
        Get
            Return m_LicenceName
        End Get
    End Property
    Public ReadOnly Property LicenceStatus() As LicStatus
        Get
            Return m_LicenceStatus
        End Get
    End Property
    Public ReadOnly Property DayEvaluation() As Integer
        Get
            Return m_DayEvaluation
        End Get
    End Property
    Public Property FormatWithSpace() As Boolean
        Get
            Return m_FormatWithSpace
        End Get
        Set(ByVal Value As Boolean)
            m_FormatWithSpace = Value
        End Set
    End Property
    ''' <summary>
    ''' The setter replaces the value computed from the registry expiry date.
    ''' </summary>
    Public Property EndOfEcheanceDays() As Integer
        Get
            Return m_EndOfEcheanceDays
        End Get
        Set(ByVal Value As Integer)
            m_EndOfEcheanceDays = Value
        End Set
    End Property
    Public Property ServerIdentDetected() As Boolean
        Get
            Return m_ServerIdentDetected
        End Get
        Set(ByVal Value As Boolean)
            m_ServerIdentDetected = Value
        End Set
    End Property
    ''' <summary>
    ''' The same object GetCodesKeys writes KeyGen values into, so callers see regenerated keys
    ''' directly.
    ''' </summary>
    Public ReadOnly Property DataLicence() As DataLicenceItem
        Get
            Return m_DataLicence
        End Get
    End Property
    Public ReadOnly Property DataLicenceDetected() As Boolean
        Get
            Return m_DataLicenceDetected
        End Get
    End Property
    Public ReadOnly Property TypeDataProvenance() As Gravity.WIN.Common.Enumeration.TypeDataProvenance
        Get
            Return m_TypeDataProvenance
        End Get
    End Property
    Public ReadOnly Property TypeLicence() As Gravity.WIN.Common.Enumeration.TypeLicence
        Get
            Return m_TypeLicence
        End Get
    End Property
    Public ReadOnly Property TypeAddin() As Gravity.WIN.Common.Enumeration.TypeAddin
        Get
            Return m_TypeAddin
        End Get
    End Property
    Public Property MsgLicenceStatus() As String
        Get
            Return m_MsgLicenceStatus
        End Get
        Set(ByVal Value As String)
            m_MsgLicenceStatus = Value
        End Set
    End Property
    Public Property MgTitle() As String
        Get
            Return m_MgTitle
        End Get
        Set(ByVal Value As String)
            m_MgTitle = Value
        End Set
    End Property
    Public Property MgMsg() As String
        Get
            Return m_MgMsg
        End Get
        Set(ByVal Value As String)
            m_MgMsg = Value
        End Set
    End Property
#Region "Ident utilise GuidId registre"
    ''' <summary>
    ''' Set to True by both constructors.
    ''' </summary>
    Private m_UseGuidIdent As Boolean
    ''' <summary>
    ''' Raw 12-character GUID part taken from the registry by GetGuidId.
    ''' </summary>
    Private m_GuidId As String
    Public ReadOnly Property UseGuidIdent() As Boolean
        Get
            Return m_UseGuidIdent
        End Get
    End Property
    Public ReadOnly Property IdentGuid() As String
        Get
            Return m_IdentGuid
        End Get
    End Property
    Public ReadOnly Property GuidId() As String
        Get
            Return m_GuidId
        End Get
    End Property
    ''' <summary>
    ''' Rebuilds the ident from the registry GUID: only a 12-character GUID is encoded through the
    ''' table, then formatted or unformatted. In every other case it returns an empty string, and
    ''' m_IdentValid is only ever set True here, never reset.
    ''' </summary>
    Public Function GetIdent(ByVal FormatWithSpace As Boolean) As String
        Dim sIdent As String = String.Empty
        Dim cdIdent As String

        m_GuidId = GetGuidId()

        If Me.GuidId.Length = 12 Then

            m_IdentValid = True

            cdIdent = GetCodeIdent(m_GuidId)

            If FormatWithSpace Then
                sIdent = cdIdent.FormatKey(" ")
            Else
                sIdent = cdIdent.UnFormatKey()
            End If
        End If

        GetIdent = sIdent
    End Function
    ''' <summary>
    ''' Maps each character to the table entry at its character code minus 32, so the output has one
    ''' character per input character. Example: '5' has code 53 and gives table index 21.
    ''' </summary>
    Private Function GetCodeIdent(ByVal CodeString As String) As String
        Dim sCode As String = String.Empty
        Dim nKey As Integer
        Dim nIndexOffset As Integer
        Dim nIndex As Integer
        Dim nId As Integer

        If CodeString.Length > 0 Then

            nIndexOffset = 4
            Try
                For nId = 0 To CodeString.Length - 1
                    ' A character below the space gives a negative index, and Substring throws,
                    ' which the Catch turns into an empty ident.
                    nIndex = Convert.ToInt16(Convert.ToChar(CodeString.Substring(nId, 1))) - 32

                    If sCode.Length = nIndexOffset Then
                        nIndexOffset = nIndexOffset + 4
                    End If

                    sCode += m_InputString.Substring(nIndex, 1)

                Next
            Catch ex As Exception
                ' A key table that does not cover the GuidId's characters gives no ident, as GetGuidId
                ' gives none on its own failure: every key is then refused.
                sCode = String.Empty
            End Try
        End If

        GetCodeIdent = sCode
    End Function
#End Region

#End Region

    ''' <summary>
    ''' Checks a candidate record against the keys generated for the current record, together with
    ''' licence type, code type and expiry date. It returns True only when all of them match and
    ''' stays False for a Nothing candidate. ErrorStatus is left unchanged when everything matches.
    ''' </summary>
    Public Function IsValidLicence(ByVal DataLicence As DataLicenceItem, ByRef ErrorStatus As String) As Boolean
        Dim sLic_Name As String = m_MsgLicenceStatus
        Dim Compare As Boolean

        If DataLicence IsNot Nothing Then
            With m_DataLicence
                Compare = ((DataLicence.Key_1 = .KeyGen_1) And (DataLicence.Key_2 = .KeyGen_2) And
                           (DataLicence.Key_3 = .KeyGen_3) And (DataLicence.Key_3 = .KeyGen_3) And
                           (DataLicence.Key_3 = .KeyGen_3) And
                           (DataLicence.TypeLicence = .TypeLicence) And (DataLicence.TypeCodeLicence = .TypeCodeLicence) And
                           (DataLicence.DateEcheance = .DateEcheance))

            End With
        End If

        With m_DataLicence
            ' Select Case False takes the first Case whose condition is False, so ErrorStatus
            ' names the first mismatch in key, type, code type, date order.
            Select Case False
                Case (DataLicence.Key_1 = .KeyGen_1) And (DataLicence.Key_2 = .KeyGen_2) And
                           (DataLicence.Key_3 = .KeyGen_3) And (DataLicence.Key_3 = .KeyGen_3) And
                           (DataLicence.Key_3 = .KeyGen_3)

                    ErrorStatus = Resources.Resources.Manager_Msg_KeyNotValide
                Case DataLicence.TypeLicence = .TypeLicence
                    ErrorStatus = Resources.Resources.Manager_Msg_TypeLicenceInvalid
                Case DataLicence.TypeCodeLicence = .TypeCodeLicence
                    ErrorStatus = Resources.Resources.Manager_Msg_TypeCodeLicenceInvalid
                Case DataLicence.DateEcheance = .DateEcheance
                    ErrorStatus = Resources.Resources.Manager_Msg_EcheanceDateInvalide
            End Select
        End With

        Return Compare
    End Function
    Public Function GetValidLicence() As LicStatus

        ' Keys are regenerated first, so the status reflects the current record and ident.
        Call GetCodesKeys()

        Dim Compare As Boolean

        If m_LicenceName = "SIG" Or m_LicenceName = "SELVITRA" Then
            Compare = True
        Else
            ' Without a machine ident every generated key is empty and would match the empty keys of
            ' a machine with no licence data: an empty key is never valid.
            Compare = (m_Key_1_Valide And m_Key_2_Valide And m_Key_3_Valide And m_Key_4_Valide) And m_Gen_Key_1 <> String.Empty
        End If
        ' Matching keys give Valid, but an expiry-type licence whose date is already past becomes
        ' Expired. Example: DateEcheance yesterday at noon is before Date.Now, so Expired.
        If Compare Then
            If Compare Then
                m_LicenceStatus = LicStatus.Valid
            End If

            If DataLicence.TypeCodeLicence = TypeCodeLicence.Echeance Then
                If DataLicence.DateEcheance < Date.Now Then
                    m_LicenceStatus = LicStatus.Expired
                    Compare = False
                End If
            End If

        Else
            ' Only a key mismatch falls back to the trial count; an expired licence never becomes
            ' a trial. With 20 days left the status is Essais, and with 0 it is Invalid.
            m_DayEvaluation = GetEndOfTrialDays()
            If m_DayEvaluation > 0 Then
                m_LicenceStatus = LicStatus.Essais
            Else
                m_LicenceStatus = LicStatus.Invalid
            End If
        End If

        ' A status of None hits the empty Case Else and leaves the previous message.
        SetValideMessage(m_LicenceStatus)

        Return m_LicenceStatus
    End Function

    ''' <summary>
    ''' Builds the status text from resource strings with the TypeLicence enum name between them;
    ''' the trial text formats the remaining days into its placeholder.
    ''' </summary>
    Private Sub SetValideMessage(ByVal LicStatus As LicStatus)
        Select Case LicStatus
            Case Manager.LicStatus.Valid
                m_MsgLicenceStatus = Resources.Resources.Lic_Licence & Me.TypeLicence.ToString & Resources.Resources.Lic_ValideLocation

            Case Manager.LicStatus.Invalid
                m_MsgLicenceStatus = Resources.Resources.Lic_Licence & Me.TypeLicence.ToString & Resources.Resources.Lic_LicenceInvalide

            Case Manager.LicStatus.Expired
                m_MsgLicenceStatus = Resources.Resources.Lic_Licence & Me.TypeLicence.ToString & Resources.Resources.Lic_LicenceExpirée

            Case Manager.LicStatus.Essais
                m_MsgLicenceStatus = String.Format(Resources.Resources.Lic_VersionEssais_Reste, DayEvaluation)

            Case Else
        End Select

    End Sub

    Public Function UpdateCodesKeys(ByVal Ident As String, ByVal TypeCodeLicence As TypeCodeLicence,
                                    ByVal TypeLicence As TypeLicence,
                                    ByVal DateEcheance As Date) As Boolean

        ' The new ident is stored unformatted; the terms go into the existing record before
        ' regeneration, and the result is that of GetCodesKeys.
        m_Ident = Ident.UnFormatKey

        Me.DataLicence.TypeCodeLicence = TypeCodeLicence
        Me.DataLicence.TypeLicence = TypeLicence
        Me.DataLicence.DateEcheance = DateEcheance
        UpdateCodesKeys = Me.GetCodesKeys()

    End Function
    ''' <summary>
    ''' Generates the four keys from the ident, licence type, add-in offset and expiry parts, writes
    ''' them into the record, then sets the validity flags. It returns False when any step throws.
    ''' </summary>
    Public Function GetCodesKeys() As Boolean
        Dim RetVal As Boolean
        Dim bCompute As Boolean = True
        Dim nTypeLicence As Integer

        m_DayEcheance = 0
        m_MonthEcheance = 0
        m_YearEcheance = 0

        Try

            ' An empty ident is rebuilt from the registry GUID.
            If m_Ident = String.Empty Then
                m_Ident = GetIdent(m_FormatWithSpace)
            End If

            If m_Ident.Length > 12 Then
                m_Ident = m_Ident.Replace(" ", "").Replace("-", "").Trim
            End If

            ' An unlimited licence, like any code type not listed, keeps zero offsets. An expiry
            ' licence uses its date parts: 15/03/2027 gives day 15, month 3 and year 27.
            Select Case Me.DataLicence.TypeCodeLicence
                Case TypeCodeLicence.Illimitee
                    'Rien  calculer 
                    m_DayEcheance = 0
                    m_MonthEcheance = 0
                    m_YearEcheance = 0

                Case TypeCodeLicence.Echeance
                    If DateConverter.DateValide(Me.DataLicence.DateEcheance, False) Then
                        m_DayEcheance = Me.DataLicence.DateEcheance.Day
                        m_MonthEcheance = Me.DataLicence.DateEcheance.Month
                        m_YearEcheance = Me.DataLicence.DateEcheance.Year - 2000
                    Else
                        ' An invalid expiry date turns the record into a trial licence, and all
                        ' generated keys become empty.
                        Me.DataLicence.TypeLicence = TypeLicence.Essais
                        bCompute = False      ' Si la date est incorrect alors on ne calcul plus les cles
                        Call MessageBox.Show(Resources.Resources.Manager_Msg_EcheanceDateInvalide,
                                             Resources.Resources.Manager_Msg_EcheanceDateInvalide_Capion,
                                             MessageBoxButtons.OK, MessageBoxIcon.Error)
                    End If
            End Select

            ' The add-in offset is 4 for the first two add-in types and 0 for the others; it is
            ' added to every key.
            nTypeLicence = 0
            Select Case m_TypeAddin
                Case TypeAddin.AddinControles, TypeAddin.Gravity
                    nTypeLicence = 4
                Case TypeAddin.AddinSigedoc
                    nTypeLicence = 0
                Case TypeAddin.AddinWindev
                    nTypeLicence = 0
            End Select

            ' Each key has its own CodeId base. Example: day 15 with offset 4 gives an Offset of
            ' 19 for the second key.
            If bCompute Then
                m_Gen_Key_1 = GetKey(32, nTypeLicence, Me.DataLicence.TypeLicence)
                m_Gen_Key_2 = GetKey(64, m_DayEcheance + nTypeLicence, Me.DataLicence.TypeLicence)
                m_Gen_Key_3 = GetKey(128, m_MonthEcheance + nTypeLicence, Me.DataLicence.TypeLicence)
                m_Gen_Key_4 = GetKey(256, m_YearEcheance + nTypeLicence, Me.DataLicence.TypeLicence)
                m_Gen_Key_5 = String.Empty
            Else
                m_Gen_Key_1 = String.Empty
                m_Gen_Key_2 = String.Empty
                m_Gen_Key_3 = String.Empty
                m_Gen_Key_4 = String.Empty
                m_Gen_Key_5 = String.Empty
            End If

            ' The keys must be copied into the record before SetKeysValide, which compares the
            ' record's stored keys with these KeyGen fields.
            Call SetDataKeyGeneration()

            Call SetKeysValide()

            ' Reached only when no step threw; otherwise the function returns False, and the
            ' record's KeyGen fields and the flags keep their earlier values.
            RetVal = True

        Catch Ex As Exception

        Finally
        End Try

        GetCodesKeys = RetVal

    End Function
    ''' <summary>
    ''' Each ident character at position i maps to the table entry at its code minus 32, plus
    ''' CodeId, the licence type value, i and Offset. Example: 'A' (65) at i=0, CodeId 32, type
    ''' value 1, Offset 4 gives index 70. The key is as long as the ident without separators and
    ''' empty for an empty ident.
    ''' </summary>
    Public Function GetKey(ByVal CodeId As Integer, ByVal Offset As Integer,
                           ByVal TypeLicence As TypeLicence) As String
        Dim nIndex As Integer
        Dim sCode As String
        Dim tIdent As String
        Dim sKey As String = String.Empty
        Dim nTypeLicence As Integer

        nTypeLicence = TypeLicence

        If m_Ident.Length > 0 Then

            tIdent = m_Ident.Replace(" ", "").Replace("-", "").Trim

            If tIdent.Length > 0 Then

                For i As Integer = 0 To tIdent.Length - 1
                    sCode = tIdent.Substring(i, 1)
                    nIndex = Convert.ToInt16(Convert.ToChar(sCode)) - 32 + CodeId + nTypeLicence + i + Offset
                    sKey += m_InputString.Substring(nIndex, 1)
                Next
            End If
        End If

        GetKey = sKey
    End Function
    ''' <summary>
    ''' Copies the five generated keys into the record for later comparison by SetKeysValide and
    ''' IsValidLicence.
    ''' </summary>
    Private Sub SetDataKeyGeneration()
        If DataLicence IsNot Nothing Then
            With DataLicence
                .KeyGen_1 = m_Gen_Key_1
                .KeyGen_2 = m_Gen_Key_2
                .KeyGen_3 = m_Gen_Key_3
                .KeyGen_4 = m_Gen_Key_4
                .KeyGen_5 = m_Gen_Key_5
            End With
        End If
    End Sub
    ''' <summary>
    ''' Option Compare Text makes these string comparisons ignore case.
    ''' </summary>
    Private Sub SetKeysValide()
        If DataLicence IsNot Nothing Then
            With DataLicence
                m_Key_1_Valide = (.Key_1 = .KeyGen_1)
                m_Key_2_Valide = (.Key_2 = .KeyGen_2)
                m_Key_3_Valide = (.Key_3 = .KeyGen_3)
                m_Key_4_Valide = (.Key_4 = .KeyGen_4)
                m_Key_5_Valide = (.Key_5 = .KeyGen_5)
            End With
        End If
    End Sub
#Region"Registre GetfirstDate SetfirstDate ClearfirstDate "
    ''' <summary>
    ''' Removes the dashes from the registry value and takes 12 characters, skipping the first.
    ''' Example: "8452280-905274397-51872595" gives "452280905274". A value shorter than 13
    ''' characters after removal throws, and the result stays empty.
    ''' </summary>
    Public Function GetGuidId() As String
        Dim sInfoLect As String
        Dim sGuid As String

        ' l'information lue de la base de registre est une chaine du type : 8452280-905274397-51872595

        GetGuidId = String.Empty

        Try

            sInfoLect = CsRegistre.GetHKCRRegGuid("GuidId")
            If sInfoLect.Length > 0 Then

                sGuid = sInfoLect.Replace("-", "")

                GetGuidId = sGuid.Substring(1, 12)

            End If

        Catch ex As Exception

        End Try

        Return GetGuidId
    End Function

    ''' <summary>
    ''' Counts whole days from the first-run date to today and returns 30 minus that count while it
    ''' is below 30, otherwise 0. Example: first run 10 days ago gives 20. A read of the 1970
    ''' default gives 0, and a future first-run date gives more than 30.
    ''' </summary>
    Public Function GetEndOfTrialDays() As Integer

        Dim dateDiff As TimeSpan
        Dim nDayCount As Integer

        GetEndOfTrialDays = 0

        Try

            Dim nFileTime As Long
            Dim dtInit As DateTime = New DateTime(1970, 1, 1)
            Dim dtLoad As DateTime
            Dim dtFirst As Date
            Dim dtToDay As Date = Date.Today

            ' Lecture du premier appel a une procedure
            nFileTime = CsRegistre.GetHKCRRegDate("ProgId", dtInit.ToFileTime())
            dtLoad = DateTime.FromFileTime(nFileTime)
            dtFirst = New Date(dtLoad.Year, dtLoad.Month, dtLoad.Day)

            If nFileTime <> 0 Then

                dateDiff = dtToDay.Subtract(dtFirst)
                nDayCount = CInt(dateDiff.TotalDays)

                m_DateFirst = dtFirst

                If nDayCount < LIC_VALIDATE_DAY Then

                    Return LIC_VALIDATE_DAY - nDayCount

                End If
            End If

        Catch ex As Exception
            Return 0
        End Try
    End Function

    ''' <summary>
    ''' Whole days from today to the expiry date stored in the registry, negative once it has
    ''' passed; 0 when the read or the date conversion throws.
    ''' </summary>
    Public Function GetEndOfEcheanceDays() As Integer
        Dim dateDiff As TimeSpan

        GetEndOfEcheanceDays = 0
        Try

            Dim dtTo As Date
            Dim dtToDay As Date = Date.Today

            With CsLicenceRegistre.GetEcheanceLicence
                dtTo = New Date(.Year, .Month, .Day)
            End With

            dateDiff = dtTo.Subtract(dtToDay)

            Return CInt(dateDiff.TotalDays)

        Catch ex As Exception
            Return 0
        End Try

    End Function

    ''' <summary>
    ''' This method and the two that follow read a file time through GetHKCURegDate and keep only
    ''' the calendar date; zero or an exception gives Date.MinValue.
    ''' </summary>
    Public Function GetStartDate() As Date
        GetStartDate = Date.MinValue
        Try

            Dim nFileTime As Long
            Dim dtLoad As DateTime
            Dim dtFirst As Date
            Dim dtToDay As Date = Date.Today

            nFileTime = CsRegistre.GetHKCURegDate("ProgId0", 0)
            If nFileTime <> 0 Then
                dtLoad = DateTime.FromFileTime(nFileTime)
                dtFirst = New Date(dtLoad.Year, dtLoad.Month, dtLoad.Day)
                Return dtFirst
            End If

        Catch ex As Exception
            Return Date.MinValue
        End Try
    End Function
    Public Function GetInstallDate() As Date
        GetInstallDate = Date.MinValue
        Try

            Dim nFileTime As Long
            Dim dtLoad As DateTime
            Dim dtFirst As Date
            Dim dtToDay As Date = Date.Today

            nFileTime = CsRegistre.GetHKCURegDate("ProgId", 0)
            If nFileTime <> 0 Then
                dtLoad = DateTime.FromFileTime(nFileTime)
                dtFirst = New Date(dtLoad.Year, dtLoad.Month, dtLoad.Day)
                Return dtFirst
            End If

        Catch ex As Exception
            Return Date.MinValue
        End Try
    End Function
    Public Function GetEndDate() As Date
        GetEndDate = Date.MinValue
        Try

            Dim nFileTime As Long
            Dim dtLoad As DateTime
            Dim dtFirst As Date
            Dim dtToDay As Date = Date.Today

            nFileTime = CsRegistre.GetHKCURegDate("ProgId1", 0)
            If nFileTime <> 0 Then
                dtLoad = DateTime.FromFileTime(nFileTime)
                dtFirst = New Date(dtLoad.Year, dtLoad.Month, dtLoad.Day)
                Return dtFirst
            End If

        Catch ex As Exception
            Return Date.MinValue
        End Try
    End Function


    ''' <summary>
    ''' Returns the raw first-run file time, with the current time as the default passed to the
    ''' read.
    ''' </summary>
    Public Function GetFirstDate() As Long
        GetFirstDate = CsRegistre.GetHKCRRegDate("ProgId", Date.Now.ToFileTime())
    End Function
    ''' <summary>
    ''' Writes the raw file time that GetEndOfTrialDays later reads.
    ''' </summary>
    Public Function SetFirstDate(ByVal lDate As Long) As Boolean
        SetFirstDate = CsRegistre.SetHKCRRegDate("ProgId", lDate)

    End Function
    ''' <summary>
    ''' An invalid date shows an error box and returns False without writing.
    ''' </summary>
    Public Function SetFirstDate(ByVal NewDate As Date) As Boolean
        If DateConverter.DateValide(NewDate, False) Then
            SetFirstDate = CsRegistre.SetHKCRRegDate("ProgId", NewDate.ToFileTime())
        Else
            MessageBox.Show(Resources.Resources.Manager_Msg_DateInvalide, "SetFirstDate", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End If
    End Function
    ''' <summary>
    ''' Resets the first-run time to now, so GetEndOfTrialDays then returns the full 30 days.
    ''' </summary>
    Public Sub ClearFirstDate()
        Dim dtNow As Date = Date.Now
        CsRegistre.SetHKCRRegDate("ProgId", dtNow.ToFileTime())
    End Sub
#End Region

    ''' <summary>
    ''' Removes spaces and dashes so formatted and unformatted keys compare alike.
    ''' </summary>
    Private Function ConvertCode(ByVal Key As String) As String
        Return Key.Replace(" ", String.Empty).Trim.Replace("-", String.Empty).Trim
    End Function

    ''' <summary>
    ''' Loads the five stored keys when the licence registry key exists, otherwise empties them so
    ''' no stored key can match a non-empty generated key.
    ''' </summary>
    Private Sub GetKeysRegValues()

        With DataLicence

            If CsRegistre.ExistFullKey(RegRootKey.HKEY_LOCAL_MACHINE, "SOFTWARE\SELRILIN\Licence\GRAVITY") Then
                .Key_1 = CsLicenceRegistre.GetLicenceKey("Key_1")
                .Key_2 = CsLicenceRegistre.GetLicenceKey("Key_2")
                .Key_3 = CsLicenceRegistre.GetLicenceKey("Key_3")
                .Key_4 = CsLicenceRegistre.GetLicenceKey("Key_4")
                .Key_5 = CsLicenceRegistre.GetLicenceKey("Key_5")
            Else
                .Key_1 = String.Empty
                .Key_2 = String.Empty
                .Key_3 = String.Empty
                .Key_4 = String.Empty
                .Key_5 = String.Empty
            End If
        End With
    End Sub

    ''' <summary>
    ''' Builds a plain-text code request: the ident formatted with spaces, then the contact fields
    ''' and the remark, each trimmed. Trim turns a Nothing field into an empty string.
    ''' </summary>
    Public Function GetMailBody(ByVal RemarqueEmailMessage As String) As String
        With DataLicence

            Dim sbMessage As New StringBuilder
            sbMessage.Append(Resources.Resources.Lic_TxtMailBody_RequestCode)
            sbMessage.Append(ControlChars.NewLine)
            sbMessage.Append(ControlChars.NewLine)
            sbMessage.Append(Resources.Resources.Lic_TxtMailBody_Ident)
            sbMessage.Append(Trim(Ident.FormatKey(" ")))
            sbMessage.Append(ControlChars.NewLine)
            sbMessage.Append(ControlChars.NewLine)
            sbMessage.Append(Resources.Resources.Lic_TxtMailBody_Entreprise)
            sbMessage.Append(Trim(DataLicence.Entreprise))
            sbMessage.Append(ControlChars.NewLine)
            sbMessage.Append(Resources.Resources.Lic_TxtMailBody_Nom)
            sbMessage.Append(Trim(DataLicence.Nom))
            sbMessage.Append(ControlChars.NewLine)
            sbMessage.Append(Resources.Resources.Lic_TxtMailBody_Prenom)
            sbMessage.Append(Trim(DataLicence.Prenom))
            sbMessage.Append(ControlChars.NewLine)
            sbMessage.Append(Resources.Resources.Lic_TxtMailBody_Adresse)
            sbMessage.Append(Trim(DataLicence.Adresse))
            sbMessage.Append(ControlChars.NewLine)
            sbMessage.Append(Resources.Resources.Lic_TxtMailBody_CodePostal)
            sbMessage.Append(Trim(DataLicence.CodePostal))
            sbMessage.Append(ControlChars.NewLine)
            sbMessage.Append(Resources.Resources.Lic_TxtMailBody_Ville)
            sbMessage.Append(Trim(DataLicence.Ville))
            sbMessage.Append(ControlChars.NewLine)
            sbMessage.Append(Resources.Resources.Lic_TxtMailBody_NoTel)
            sbMessage.Append(Trim(DataLicence.NoTel))
            sbMessage.Append(ControlChars.NewLine)
            sbMessage.Append(Resources.Resources.Lic_TxtMailBody_NoMobile)
            sbMessage.Append(Trim(DataLicence.NoMobile))
            sbMessage.Append(ControlChars.NewLine)
            sbMessage.Append(Resources.Resources.Lic_TxtMailBody_AdresseEmail)
            sbMessage.Append(Trim(DataLicence.SendFrom))
            sbMessage.Append(ControlChars.NewLine)
            sbMessage.Append(ControlChars.NewLine)
            sbMessage.Append(Resources.Resources.Lic_TxtMailBody_Remarque)
            sbMessage.Append(Trim(RemarqueEmailMessage))
            sbMessage.Append(ControlChars.NewLine)
            GetMailBody = sbMessage.ToString
        End With
    End Function

End Class

End Namespace
