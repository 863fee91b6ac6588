' Holds one licence request for WPF binding: customer identity and address, five entered keys with
' their generated counterparts, SMTP settings, licence type, expiry and provenance. Validation
' attributes mark the required fields, e-mail fields and key pairs, and setters raise
' notifications through the base class so bound views re-read values and errors. The typed
' constructor sets defaults that let the placeholder fields pass while names and keys start empty.
' Option Compare Text makes string <> and = ignore case, which here affects only the Entreprise
' setter.
Option Compare Text

Imports System.ComponentModel.DataAnnotations
Imports Gravity.WIN.Common
Imports Gravity.Win.FtpUtils.DataSet

Namespace Gravity.WPF.Licence.MVVM
    ''' <summary>
    ''' The base class is generic over this same type and supplies NotifyPropertyChanged. The
    ''' Handles Me.PropertyChanged clause at the end relies on the base exposing the PropertyChanged
    ''' event.
    ''' </summary>
    Public Class DataLicenceItem
        Inherits ViewBase(Of DataLicenceItem)

        ''' <summary>
        ''' Sets no field, so strings stay Nothing, Port is 0, the booleans are False and
        ''' DateEcheance is Date.MinValue, unlike the typed constructor's defaults.
        ''' </summary>
        Public Sub New()
        End Sub

        ''' <summary>
        ''' Ident falls back to an empty string when the caller omits it. The provenance is stored
        ''' exactly as given.
        ''' </summary>
        Public Sub New(ByVal TypeProvenance As Enumeration.TypeDataProvenance, Optional Ident As String = "")
            m_TypeProvenance = TypeProvenance
            m_Ident = Ident

            ' Company and person names start empty. The Required attributes therefore report them
            ' until the user types something.
            m_Entreprise = String.Empty
            m_Nom = String.Empty
            m_Prenom = String.Empty
            ' Address, postcode, city and phone numbers start as "-". That is a non-empty value,
            ' so Required is met without user input and a form can validate with only the names
            ' and e-mail filled in.
            m_Adresse = "-"
            m_CodePostal = "-"
            m_Ville = "-"
            m_NoTel = "-"
            m_NoMobile = "-"
            m_SendFrom = String.Empty

            ' Zero selects whichever member of each enumeration has the value 0.
            m_TypeLicence = 0
            m_TypeCodeLicence = 0
            ' Date.Now carries the time of day as well, so the expiry starts at the moment of
            ' construction, not at midnight.
            m_DateEcheance = Date.Now

            ' The entered keys start empty, but the matching KeyGen fields are not set here and
            ' stay Nothing. IdentHold, IdentRow and LicenceXmlFile are left Nothing as well.
            m_Key_1 = String.Empty
            m_Key_2 = String.Empty
            m_Key_3 = String.Empty
            m_Key_4 = String.Empty
            m_Key_5 = String.Empty

            m_UserName = String.Empty
            m_PassWord = String.Empty
            m_ServerName = String.Empty
            m_MailServerType = String.Empty
            ' 465 is the port conventionally used for SMTP over implicit TLS. Authentification and
            ' Security start at 0.
            m_Port = 465
            m_Authentification = 0
            m_Security = 0
            m_ServeurAuthent = False

            m_Souscription = False
            m_Update = False
            ' The default request address is checked by the same CustomEmailAddress attribute as
            ' SendFrom whenever validation runs.
            m_EmailRequestCode = "code.request@vendor.example"
        End Sub

#Region "Licence "

        Private m_Entreprise As String

        <Required(ErrorMessage:="Entreprise : est obligatoire")>
        Public Property Entreprise As String
            Get
                Return m_Entreprise
            End Get
            Set(value As String)
                ' Under Option Compare Text this <> ignores case, and VB treats Nothing as equal
                ' to an empty string. Changing "acme" to "ACME", or "" to Nothing, therefore
                ' neither stores the value nor notifies.
                If m_Entreprise <> value Then
                    m_Entreprise = value
                    NotifyPropertyChanged("Entreprise")
                End If

            End Set
        End Property

        Private m_Nom As String

        <Required(ErrorMessage:="Nom : est obligatoire")>
        Public Property Nom As String
            Get
                Return m_Nom
            End Get
            Set(value As String)
                ' Unlike Entreprise, this setter and the other identity and address setters store
                ' and notify on every assignment, even when the value is unchanged.
                m_Nom = value
                NotifyPropertyChanged("Nom")
            End Set
        End Property

        Private m_Prenom As String

        <Required(ErrorMessage:="Prenom : est obligatoire")>
        Public Property Prenom As String
            Get
                Return m_Prenom
            End Get
            Set(value As String)
                m_Prenom = value
                NotifyPropertyChanged("Prenom")
            End Set
        End Property

        Private m_Adresse As String

        <Required(ErrorMessage:="Adresse : est obligatoire")>
        Public Property Adresse As String
            Get
                Return m_Adresse
            End Get
            Set(value As String)
                m_Adresse = value
                NotifyPropertyChanged("Adresse")
            End Set
        End Property

        Private m_CodePostal As String

        <Required(ErrorMessage:="CodePostal : est obligatoire")>
        Public Property CodePostal As String
            Get
                Return m_CodePostal
            End Get
            Set(value As String)
                m_CodePostal = value
                NotifyPropertyChanged("CodePostal")
            End Set
        End Property

        Private m_Ville As String

        <Required(ErrorMessage:="Ville : est obligatoire")>
        Public Property Ville As String
            Get
                Return m_Ville
            End Get
            Set(value As String)
                m_Ville = value
                NotifyPropertyChanged("Ville")
            End Set
        End Property

        Private m_NoTel As String

        <Required(ErrorMessage:="NoTel : est obligatoire")>
        Public Property NoTel As String
            Get
                Return m_NoTel
            End Get
            Set(value As String)
                m_NoTel = value
                NotifyPropertyChanged("NoTel")
            End Set
        End Property

        Private m_NoMobile As String

        <Required(ErrorMessage:="NoMobile : est obligatoire")>
        Public Property NoMobile As String
            Get
                Return m_NoMobile
            End Get
            Set(value As String)
                m_NoMobile = value
                NotifyPropertyChanged("NoMobile")
            End Set
        End Property

        Private m_SendFrom As String

        <CustomEmailAddress(ErrorMessage:="Email : L'adresse e-mail n'est pas valide")>
        Public Property SendFrom As String
            Get
                Return m_SendFrom
            End Get
            Set(value As String)
                ' Stores and notifies unconditionally. The e-mail attribute above decides whether
                ' the stored text is reported as invalid.
                m_SendFrom = value
                NotifyPropertyChanged("SendFrom")
            End Set
        End Property

        Private m_IdentHold As String
        ''' <summary>
        ''' Neither constructor sets this, so it stays Nothing until assigned.
        ''' </summary>
        Public Property IdentHold As String
            Get
                Return m_IdentHold
            End Get
            Set(value As String)
                m_IdentHold = value
                NotifyPropertyChanged("IdentHold")
            End Set
        End Property

        'ajout identifiant de la licence (retrié du retour du code d'activation)
        Private m_Ident As String
        Public Property Ident As String
            Get
                Return m_Ident
            End Get
            Set(value As String)
                m_Ident = value
                NotifyPropertyChanged("Ident")
            End Set
        End Property

        Private m_TypeLicence As Enumeration.TypeLicence
        Public Property TypeLicence As Enumeration.TypeLicence

            Get
                Return m_TypeLicence
            End Get
            Set(value As Enumeration.TypeLicence)
                ' Equals here is the shared Object.Equals on boxed values. It compares enumeration
                ' values by value and ignores Option Compare Text, so reassigning the same member
                ' raises nothing.
                If Not Equals(m_TypeLicence, value) Then
                    m_TypeLicence = value
                    NotifyPropertyChanged("TypeLicence")
                End If
            End Set
        End Property

        Private m_TypeCodeLicence As Enumeration.TypeCodeLicence
        Public Property TypeCodeLicence As Enumeration.TypeCodeLicence
            Get
                Return m_TypeCodeLicence
            End Get
            Set(value As Enumeration.TypeCodeLicence)
                If Not Equals(m_TypeCodeLicence, value) Then
                    m_TypeCodeLicence = value
                    NotifyPropertyChanged("TypeCodeLicence")
                End If
            End Set
        End Property

        Private m_DateEcheance As Date

        Public Property DateEcheance As Date
            Get
                Return m_DateEcheance
            End Get
            Set(value As Date)
                ' Date equality compares the full value including time. Setting 14:00 on the same
                ' day as a stored 09:30 still counts as a change and notifies.
                If Not Equals(m_DateEcheance, value) Then
                    m_DateEcheance = value
                    NotifyPropertyChanged("DateEcheance")
                End If
            End Set
        End Property

        Private m_KeyGen_1 As String
        Public Property KeyGen_1 As String
            Get
                Return m_KeyGen_1
            End Get
            Set(value As String)
                ' Object.Equals on two strings compares ordinally and case-sensitively. Unlike the
                ' Entreprise setter, "abc" replaced by "ABC" is stored and notified.
                If Not Equals(m_KeyGen_1, value) Then
                    m_KeyGen_1 = value
                    ' The notification passes an empty name instead of "KeyGen_1". By the usual
                    ' PropertyChangedEventArgs convention, listeners then re-read every property,
                    ' so Key_1's comparison is checked again when the generated key changes.
                    NotifyPropertyChanged("")
                End If
            End Set
        End Property

        Private m_Key_1 As String
        ''' <summary>
        ''' The Comparison attribute ties this entered key to KeyGen_1 with EqualTo and carries the
        ''' invalid-key message. Each Key_n is paired in the same way with its KeyGen_n.
        ''' </summary>
        <Comparison("KeyGen_1", ComparisonType.EqualTo, ErrorMessage:="La clé n'est pas valide")>
        Public Property Key_1 As String
            Get
                Return m_Key_1
            End Get
            Set(value As String)
                ' Only Key_1 is named in this notification, so any refresh of other bindings
                ' depends on the KeyGen setters' empty-name notification.
                If Not Equals(m_Key_1, value) Then
                    m_Key_1 = value
                    NotifyPropertyChanged("Key_1")
                End If
            End Set
        End Property

        Private m_KeyGen_2 As String
        Public Property KeyGen_2 As String
            Get
                Return m_KeyGen_2
            End Get
            Set(value As String)
                If Not Equals(m_KeyGen_2, value) Then
                    m_KeyGen_2 = value
                    NotifyPropertyChanged("")
                End If
            End Set
        End Property

        Private m_Key_2 As String
        <Comparison("KeyGen_2", ComparisonType.EqualTo, ErrorMessage:="La clé n'est pas valide")>
        Public Property Key_2 As String
            Get
                Return m_Key_2
            End Get
            Set(value As String)
                If Not Equals(m_Key_2, value) Then
                    m_Key_2 = value
                    NotifyPropertyChanged("Key_2")
                End If
            End Set
        End Property

        Private m_KeyGen_3 As String
        Public Property KeyGen_3 As String
            Get
                Return m_KeyGen_3
            End Get
            Set(value As String)
                ' This check reads the KeyGen_3 property rather than the field. The getter returns
                ' the same field, so the result matches the other KeyGen setters.
                If Not Equals(KeyGen_3, value) Then
                    m_KeyGen_3 = value
                    NotifyPropertyChanged("")
                End If
            End Set
        End Property

        Private m_Key_3 As String
        <Comparison("KeyGen_3", ComparisonType.EqualTo, ErrorMessage:="La clé n'est pas valide")>
        Public Property Key_3 As String
            Get
                Return m_Key_3
            End Get
            Set(value As String)
                If Not Equals(m_Key_3, value) Then
                    m_Key_3 = value
                    NotifyPropertyChanged("Key_3")
                End If
            End Set
        End Property

        Private m_KeyGen_4 As String
        Public Property KeyGen_4 As String
            Get
                Return m_KeyGen_4
            End Get
            Set(value As String)
                If Not Equals(KeyGen_4, value) Then
                    m_KeyGen_4 = value
                    NotifyPropertyChanged("")
                End If
            End Set
        End Property

        Private m_Key_4 As String
        <Comparison("KeyGen_4", ComparisonType.EqualTo, ErrorMessage:="La clé n'est pas valide")>
        Public Property Key_4 As String
            Get
                Return m_Key_4
            End Get
            Set(value As String)
                If Not Equals(m_Key_4, value) Then
                    m_Key_4 = value
                    NotifyPropertyChanged("Key_4")
                End If
            End Set
        End Property

        Private m_KeyGen_5 As String
        Public Property KeyGen_5 As String
            Get
                Return m_KeyGen_5
            End Get
            Set(value As String)
                If Not Equals(m_KeyGen_5, value) Then
                    m_KeyGen_5 = value
                    NotifyPropertyChanged("")
                End If
            End Set
        End Property

        Private m_Key_5 As String
        <Comparison("KeyGen_5", ComparisonType.EqualTo, ErrorMessage:="La clé n'est pas valide")>
        Public Property Key_5 As String
            Get
                Return m_Key_5
            End Get
            Set(value As String)
                If Not Equals(m_Key_5, value) Then
                    m_Key_5 = value
                    NotifyPropertyChanged("Key_5")
                End If
            End Set
        End Property

        Private m_EmailRequestCode As String

        <CustomEmailAddress(ErrorMessage:="Email : L'adresse e-mail n'est pas valide")>
        Public Property EmailRequestCode As String
            Get
                Return m_EmailRequestCode
            End Get
            Set(value As String)
                m_EmailRequestCode = value
                NotifyPropertyChanged("EmailRequestCode")
            End Set
        End Property


        Private m_UserName As String
        Public Property UserName As String
            Get
                Return m_UserName
            End Get
            Set(value As String)
                m_UserName = value
                NotifyPropertyChanged("UserName")
            End Set
        End Property

        Private m_PassWord As String
        Public Property PassWord As String
            Get
                Return m_PassWord
            End Get
            Set(value As String)
                m_PassWord = value
                NotifyPropertyChanged("PassWord")
            End Set
        End Property

        Private m_ServerName As String
        Public Property ServerName As String
            Get
                Return m_ServerName
            End Get
            Set(value As String)
                m_ServerName = value
                NotifyPropertyChanged("ServerName")
            End Set
        End Property

        Private m_Authentification As Integer ' EASendMail.ServerAuthType
        Public Property Authentification As Integer
            Get
                Return m_Authentification
            End Get
            Set(value As Integer)
                m_Authentification = value
                NotifyPropertyChanged("Authentification")
            End Set
        End Property

        Private m_MailServerType As String
        Public Property MailServerType As String
            Get
                Return m_MailServerType
            End Get
            Set(value As String)
                m_MailServerType = value
                NotifyPropertyChanged("MailServerType")
            End Set
        End Property

        Private m_Port As Integer
        Public Property Port As Integer
            Get
                Return m_Port
            End Get
            Set(value As Integer)
                ' The Integer values are boxed and compared by value, so setting 465 again over
                ' 465 raises nothing. Any other number stores and notifies.
                If Not Equals(m_Port, value) Then
                    m_Port = value
                    NotifyPropertyChanged("Port")
                End If

            End Set
        End Property

        Private m_Security As Integer
        Public Property Security As Integer
            Get
                Return m_Security
            End Get
            Set(value As Integer)
                m_Security = value
                NotifyPropertyChanged("Security")
            End Set
        End Property

        Private m_ServeurAuthent As Boolean
        Public Property ServeurAuthent As Boolean
            Get
                Return m_ServeurAuthent
            End Get
            Set(value As Boolean)
                m_ServeurAuthent = value
                NotifyPropertyChanged("ServeurAuthent")
            End Set
        End Property

        Private m_TypeProvenance As Enumeration.TypeDataProvenance
        ''' <summary>
        ''' This setter, and those for Souscription and Update, store without notifying, so a bound
        ''' view shows later changes only after it re-reads for some other reason.
        ''' </summary>
        Public Property TypeProvenance As Enumeration.TypeDataProvenance
            Get
                Return m_TypeProvenance
            End Get
            Set(value As Enumeration.TypeDataProvenance)
                m_TypeProvenance = value
            End Set
        End Property

        Private m_Souscription As Boolean
        Public Property Souscription As Boolean
            Get
                Return m_Souscription
            End Get
            Set(value As Boolean)
                m_Souscription = value
            End Set
        End Property

        Private m_Update As Boolean
        Public Property Update As Boolean
            Get
                Return m_Update
            End Get
            Set(value As Boolean)
                m_Update = value
            End Set
        End Property

        ''' <summary>
        ''' Raises a separate notification for each of Key_1 through Key_4, so anything bound to
        ''' those four keys re-reads them and their validation.
        ''' </summary>
        Private Sub NotifyCodesChanged()
            NotifyPropertyChanged("Key_1")
            NotifyPropertyChanged("Key_2")
            NotifyPropertyChanged("Key_3")
            NotifyPropertyChanged("Key_4")
        End Sub

#End Region

        'charge en ram la row de la table 'tblIdent'
        Private m_IdentRow As DsVersionIdents.TblIdentRow
        ''' <summary>
        ''' The typed DataSet row is kept as a reference without notification. Binding paths through
        ''' it are not refreshed when the row is replaced.
        ''' </summary>
        Public Property IdentRow As DsVersionIdents.TblIdentRow
            Get
                Return m_IdentRow
            End Get
            Set(value As DsVersionIdents.TblIdentRow)
                m_IdentRow = value
            End Set
        End Property

        Private m_LicenceXmlFile As String
        ''' <summary>
        ''' Plain storage with no notification, and neither constructor sets it, so it is Nothing
        ''' until assigned.
        ''' </summary>
        Public Property LicenceXmlFile As String
            Get
                Return m_LicenceXmlFile
            End Get
            Set(value As String)
                m_LicenceXmlFile = value
            End Set
        End Property

        Private Sub DataLicenceItem_PropertyChanged(sender As Object, e As System.ComponentModel.PropertyChangedEventArgs) Handles Me.PropertyChanged
        End Sub
    End Class
End Namespace
