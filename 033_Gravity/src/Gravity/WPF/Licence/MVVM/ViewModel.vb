' Backs a WPF licence window: it exposes the licence data held by CsLicenceManager as bindable
' properties and RelayCommands for saving, closing, fetching codes from a server, and building and
' sending a code-request email. The constructor wires everything in a fixed order. It creates the
' manager, takes its DataLicence as the current item, builds the commands and mail settings,
' snapshots the item into DataLicenceCompare, runs Update, and only then sets IsInitialized. The
' two PropertyChanged handlers act only once IsInitialized is True; they either reload from the
' registry or call Update, which recomputes status, title and DataChanged. Option Compare Text
' makes string = and <> in this file case-insensitive, so two attachment paths differing only in
' letter case count as equal.
Option Compare Text

Imports System.ComponentModel

Imports System.Net.Mail
Imports System.IO
Imports System.Windows.Input

Imports System.Exception

Imports <xmlns:ns="ReloadDemo.xsd">

Imports System.Collections.Generic

Imports Gravity.Win.FtpUtils
Imports Gravity.Win.CommonDialog

Imports Gravity.WIN.Common
Imports Gravity.WIN.Common.FilesFolders

Imports FluentFTP

Imports IO = System.IO
Imports SM = System.Management
Imports REG = Microsoft.Win32

Imports VB = Microsoft.VisualBasic
Imports WinForms = System.Windows.Forms

Imports EASendMail
Imports System.Windows
Imports Gravity.WPF.Licence.Manager
Imports Gravity.WPF.Licence.DataSet.DsLicence
Imports Gravity.WPF.Licence.Resources

Namespace Gravity.WPF.Licence.MVVM

    ''' <summary>
    ''' View model for the licence dialog; NotifyPropertyChanged and the PropertyChanged event it
    ''' handles come from ViewBase(Of ViewModel).
    ''' </summary>
    Public Class ViewModel
        Inherits ViewBase(Of ViewModel)

#Region " Variables "

        ''' <summary>
        ''' Owns all licence loading, validation, server lookup and mail-body building; the commands
        ''' and Update read DataLicence, GetValidLicence and MsgLicenceStatus from it.
        ''' </summary>
        Private WithEvents m_ObjLicenceManager As Manager.CsLicenceManager

        Private m_ObjFtpConnect As FtpClient

        Private m_Title As String

        Private m_SelectedIndexTypeLicence As Int32

        Private m_SelectedIndexTypeCodeLicence As Int32

        Private m_DateEcheance As Date

        Private m_IsOutlookInstalled As Boolean

        Private m_AsInternetConnection As Boolean

        Private m_UseSmtpMail As Boolean

        Private m_ExistDataRegistre As Boolean

        Private m_ExistDataFile As Boolean

        Private m_ExistDataServer As Boolean

        ''' <summary>
        ''' Defaults to Hidden, so anything bound to it stays invisible unless a caller sets it to
        ''' Visible.
        ''' </summary>
        Public Property IsDebug As Visibility = Visibility.Hidden

        Private m_AddInVersion As String

        Private m_Ident As String

        Private m_IdentHold As String

        Private m_IdentValid As Boolean

        Private m_FormatWithSpace As Boolean

        Private m_JustLookRegistre As Boolean

        Private m_Status As String

        Private m_StatusMessage As String

        Private m_StatusLicenceMessage As String

        ''' <summary>
        ''' Result of ObjLicenceManager.GetValidLicence, refreshed on every Update.
        ''' </summary>
        Private m_StatusLicence As LicStatus

        Private m_EmailRemarqueMessage As String

        Private m_EmailFileAttachement As String

        ''' <summary>
        ''' Cache for the last body built by the EmailBodyMessage getter; the getter overwrites it
        ''' on every read.
        ''' </summary>
        Private m_EmailBodyMessage As String

        Private m_LicenceXmlFile As String

        Private m_MailServerName As String

        Private m_MailServerType As String

        Private m_SuffixTitle As String

        '------------------------------------ Datas -------------------------------------------
        Private m_DataLicenceServer As DataLicenceItem

        Private m_DataLicenceFile As DataLicenceItem

        Private m_DataLicenceRegistre As DataLicenceItem

        ''' <summary>
        ''' Declared WithEvents so that DataLicenceCurrent_PropertyChanged follows whichever item is
        ''' assigned; assigning a new item unhooks the old one and hooks the new one.
        ''' </summary>
        Private WithEvents m_DataLicenceCurrent As DataLicenceItem

        ''' <summary>
        ''' Snapshot of DataLicenceCurrent, taken at construction and again after each successful
        ''' Apply; Update compares the live item against it to set DataChanged.
        ''' </summary>
        Private Property DataLicenceCompare As DataLicenceItem

        Private m_AsDatasFromServeur As Boolean
        Private m_AsDatasFromRegistre As Boolean
        Private m_AsDatasFromFile As Boolean

        Private m_LicenceRow As TblLicenceRow

        Private m_IdentRow As Gravity.Win.FtpUtils.DataSet.DsVersionIdents.TblIdentRow

        Private m_CodesRow As Gravity.Win.FtpUtils.DataSet.DsVersionIdents.TblCodesRow

        ''' <summary>
        ''' Created when the instance is created, so the typed data set is never Nothing.
        ''' </summary>
        Private m_DsLicence As Gravity.WPF.Licence.DataSet.DsLicence = New Gravity.WPF.Licence.DataSet.DsLicence

        Private m_DataListTypeLicence As List(Of String)

        Private m_DataListTypeCodeLicence As List(Of String)

        ''' <summary>
        ''' One entry per SmtpConnectType member, filled by InitSmtpConnection for a selection list.
        ''' </summary>
        Private m_SmtpConnectTypeItems As List(Of ConnectTypeData)

        ''' <summary>
        ''' Filled by InitSmtpConnection with the three standard SMTP ports.
        ''' </summary>
        Private m_ListSmtpPort As List(Of Integer)


        ''' <summary>
        ''' Drives CanApply and whether Close saves first; set by Update and
        ''' DataLicenceCurrent_PropertyChanged, and cleared after a successful Apply.
        ''' </summary>
        Public Property DataChanged As Boolean

        Private _IsInitialized As Boolean
        ''' <summary>
        ''' Stays False during the constructor, so both PropertyChanged handlers ignore the many
        ''' property assignments made while the object is being built.
        ''' </summary>
        Public Property IsInitialized() As Boolean
            Get
                Return _IsInitialized
            End Get
            Set(ByVal value As Boolean)
                _IsInitialized = Value
            End Set
        End Property

#End Region

#Region " Constructor "

        ''' <summary>
        ''' Any exception thrown during construction is shown in a message box and not rethrown, so
        ''' the view model can exist half-built with IsInitialized still False.
        ''' </summary>
        Public Sub New()
            MyBase.New()
            ' Subscribes to a shared event on the CsLicenceManager type rather than on an
            ' instance, so messages raised before the manager below exists also reach the status
            ' text.
            AddHandler CsLicenceManager.MessageEvent, AddressOf LicenceManager_MessageEvent
            Try

                ' The field is still Nothing here, and VB's = treats Nothing as equal to
                ' String.Empty, so the version is read on every construction.
                If m_AddInVersion = String.Empty Then
                    Me.m_AddInVersion = FileFolderWinUtils.GetAddInVersion()
                End If

                ' Fills the licence-type and code-type lists before any data is loaded, so bound
                ' selection lists have items from the start.
                Me.InitDataListBox(Enumeration.TypeAddin.Gravity, Enumeration.TypeLicence.Aucune)

                Dim useData As Boolean = True
                Dim forceData As Boolean = False

                ' JustLookRegistre still holds its default False at this point, because the field
                ' has not been assigned yet.
                m_ObjLicenceManager = New CsLicenceManager(Enumeration.TypeAddin.Gravity, Enumeration.TypeLicence.Aucune,
                            useData, forceData, JustLookRegistre)

                ' Setting the current item here also hooks DataLicenceCurrent_PropertyChanged
                ' through WithEvents; the handler stays idle until IsInitialized becomes True.
                Me.DataLicenceCurrent = Me.ObjLicenceManager.DataLicence

                ' Commands are built before InitDiverseValues, which reads
                ' DataLicenceCurrent.IdentHold, so that item must already be assigned above.
                Me.InitRelayCommand()
                Me.InitSmtpConnection()
                Me.InitDiverseValues()

                ' The snapshot is a separate new object filled by copying same-named properties,
                ' so later edits to the current item do not change it.
                Me.DataLicenceCompare = New DataLicenceItem
                CopyPropertiesByName.CopyProperties(Me.DataLicenceCompare, Me.DataLicenceCurrent)


                ' Computes the first StatusLicence, Title and DataChanged from the freshly copied
                ' snapshot.
                Me.Update()

                ' Set last so that the PropertyChanged handlers only react to changes made after
                ' construction has finished.
                Me.IsInitialized = True

            Catch ex As Exception
                WinForms.MessageBox.Show(ex.Message, "Erreur Licence Mvvm", WinForms.MessageBoxButtons.OK, WinForms.MessageBoxIcon.Error)
            End Try

        End Sub

        ''' <summary>
        ''' Initialisation de la liste des types de licence et type de code
        ''' </summary>
        Private Sub InitDataListBox(ByVal TypeAddin As Enumeration.TypeAddin, ByVal TypeLicence As Enumeration.TypeLicence)
            ' Any other TypeAddin value leaves both lists unchanged, which is Nothing on first
            ' use.
            Select Case TypeAddin

                Case Enumeration.TypeAddin.Gravity
                    ' Index 0 of each list is the no-licence choice "Aucune", matching the
                    ' SelectedIndex properties' default of 0.
                    Me.DataListTypeLicence = New List(Of String) From {"Aucune", "Gravity", "BelriRix"}
                    Me.DataListTypeCodeLicence = New List(Of String) From {"Aucune", "Location"}

                ' The Sscvs branch offers four licence types instead of three; the code-type list
                ' is the same in both branches.
                Case Enumeration.TypeAddin.Sscvs
                    Me.DataListTypeLicence = New List(Of String) From {"Aucune", "SSCVS", "DwgCleanTools", "BelriRix"}
                    Me.DataListTypeCodeLicence = New List(Of String) From {"Aucune", "Location"}
            End Select

        End Sub

        ''' <summary>
        ''' Initialisation des données diverses
        ''' </summary>
        Private Sub InitDiverseValues()

            ' ExistDataRegistre and ExistDataFile only report whether a stored licence exists in
            ' the registry or in the shared application-data folder; nothing here reads their
            ' contents.
            Me.ExistDataRegistre = RegistreUtils.CsRegistre.ExistFullKey(RegistreUtils.RegRootKey.LocalMachine, "SOFTWARE\SELRILIN\Licence\GRAVITY")

            Dim existFile As String = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData), "SELRILIN\GRAVITY", "AcLicence.xml")
            Me.ExistDataFile = File.Exists(existFile)

            ' When an older ident is stored, it is written into the email remark as a
            ' dash-separated key, so it appears in every mail body built from
            ' EmailRemarqueMessage.
            If Me.DataLicenceCurrent.IdentHold <> String.Empty Then
                Me.m_EmailRemarqueMessage = String.Format("Ancien Ident : {0}", Licence.Extension.IdentFormat.FormatKey(Me.DataLicenceCurrent.IdentHold, "-"))
            End If
        End Sub

        ''' <summary>
        ''' Builds every RelayCommand as an execute lambda paired with its Can... function. Each
        ''' execute body catches and discards exceptions, so a failing action leaves the view
        ''' without an error dialog.
        ''' </summary>
        Private Sub InitRelayCommand()

            ' Apply saves the current item with the second argument True, then reports success or
            ' failure in both Status and the appended status log.
            Me.m_ApplyCmd = New RelayCommand(Sub(Parameter As Object)
                                                 Try

                                                     If ApplyService.SaveLicence(Me.DataLicenceCurrent, True) Then
                                                         Me.Status = Resources.Resources.Lic_MsgSaveValues_Text
                                                         Me.SetStatusMessage(Resources.Resources.Lic_MsgSaveValues_Text)
                                                         ' After a successful save the snapshot is refreshed
                                                         ' and DataChanged cleared, so CanApply turns False
                                                         ' until the user edits again.
                                                         CopyPropertiesByName.CopyProperties(Me.DataLicenceCompare, Me.DataLicenceCurrent)
                                                         Me.DataChanged = False
                                                     Else
                                                         Me.Status = Resources.Resources.Lic_MsgSaveValuesError_Text
                                                         Me.SetStatusMessage(Resources.Resources.Lic_MsgSaveValuesError_Text)
                                                     End If
                                                 Catch ex As Exception
                                                 End Try
                                             End Sub,
                                                   Function(Parameter As Object) Me.CanApply(Parameter))

            ' Close saves first only when DataChanged is True. Unlike Apply, it neither refreshes
            ' the snapshot nor reports the save result.
            Me.m_CloseCmd = New RelayCommand(Sub(Parameter As Object)
                                                 Try

                                                     If Me.DataChanged = True Then
                                                         ApplyService.SaveLicence(Me.DataLicenceCurrent, True)
                                                     End If

                                                     'Fermeture de la fenêtre
                                                     Dim currentWindow As Window = Application.Current.Windows.Cast(Of Window)().Single(Function(w) w.DataContext Is Me)
                                                     ' The window is found with Single on DataContext Is
                                                     ' Me; if no window or more than one window uses this
                                                     ' instance, Single throws and the catch swallows it,
                                                     ' so nothing closes.
                                                     currentWindow.Close()
                                                 Catch ex As System.Exception
                                                 End Try
                                             End Sub,
                                                   Function(Parameter As Object) Me.CanClose(Parameter))

            ' Cancel closes the window passed as the command parameter without saving; a parameter
            ' that is not a Window makes the cast throw, and the catch swallows it.
            Me.m_CancelCmd = New RelayCommand(Sub(Parameter As Object)
                                                  Try
                                                      ' Pending edits are discarded here; DataChanged and
                                                      ' the snapshot are left as they are.
                                                      CType(Parameter, Window).Close()
                                                  Catch ex As System.Exception
                                                  End Try
                                              End Sub,
                                                    Function(Parameter As Object) Me.CanCancel(Parameter))

            ' About looks up the owning window the same way Close does and hands it to
            ' ApplyService.About along with the manager.
            Me.m_AboutCmd = New RelayCommand(Sub(Parameter As Object)
                                                 Try
                                                     Dim currentWindow As Window = Application.Current.Windows.Cast(Of Window)().Single(Function(w) w.DataContext Is Me)
                                                     ApplyService.About(currentWindow, Me.m_ObjLicenceManager)
                                                 Catch ex As System.Exception
                                                 End Try
                                             End Sub,
                                                   Function(Parameter As Object) Me.CanAbout(Parameter))

            ' The parameter is the tab control's item collection; the command selects the item at
            ' index 3, the fourth tab. If the collection has fewer items, the indexer throws and
            ' the catch swallows it.
            Me.m_EmailCmd = New RelayCommand(Sub(Parameter As System.Windows.Controls.ItemCollection)
                                                 Try
                                                     If Not Parameter Is Nothing Then CType(Parameter(3), System.Windows.Controls.TabItem).IsSelected = True
                                                 Catch ex As System.Exception
                                                 End Try
                                             End Sub,
                                                   Function(Parameter As Object) Me.CanEmail(Parameter))

            ' Copy places a freshly built mail body on the clipboard. Reading EmailBodyMessage
            ' rebuilds it from the current remark, so edits to EmailRemarqueMessage are picked up.
            Me.m_CopyMailMsgCommand = New RelayCommand(Sub(Parameter As Object)
                                                           Try
                                                               Dim bodyMsg As String = Me.EmailBodyMessage

                                                               ' Clear runs before SetText, so if SetText fails the
                                                               ' clipboard is left empty instead of keeping old
                                                               ' content.
                                                               WinForms.Clipboard.Clear()
                                                               WinForms.Clipboard.SetText(bodyMsg)

                                                           Catch ex As System.Exception
                                                           End Try
                                                       End Sub,
                                                   Function(Parameter As Object) Me.CanCopyMailMsgCommand(Parameter))

            ' Send builds the body and takes the attachment path, then passes UseSmtpMail so that
            ' ApplyService.SendMailRequestCode picks the sending route.
            Me.m_SendEmailCmd = New RelayCommand(Sub(Parameter As Object)
                                                     Try

                                                         Dim bodyMsg As String = Me.EmailBodyMessage
                                                         Dim fileAttach As String = Me.EmailFileAttachement
                                                         ' An empty body sends nothing and gives no feedback.
                                                         If bodyMsg <> String.Empty Then ApplyService.SendMailRequestCode(bodyMsg, fileAttach, Me.DataLicenceCurrent, Me.UseSmtpMail)

                                                     Catch ex As System.Exception
                                                     End Try
                                                 End Sub,
                                                   Function(Parameter As Object) Me.CanSendEmail(Parameter))

            ' The parameter is the current attachment path as bound from the view; a Nothing
            ' parameter makes ToString throw, and the catch swallows it.
            Me.m_FindMailFileAttachementCmd = New RelayCommand(Sub(Parameter As Object)
                                                                   Try
                                                                       Dim fileAttach As String = Parameter.ToString

                                                                       ' The file picker opens only while no attachment is
                                                                       ' set; once a path is present, running the command
                                                                       ' again does nothing.
                                                                       If fileAttach = String.Empty Then
                                                                           Dim ObjFileAttach As String = ApplyService.GetFileAttachement(fileAttach)
                                                                           ' EmailFileAttachement is updated only when the
                                                                           ' picker returns something different from the empty
                                                                           ' input. Because of Option Compare Text this is a
                                                                           ' case-insensitive comparison.
                                                                           If Not ObjFileAttach = fileAttach Then
                                                                               Me.EmailFileAttachement = ObjFileAttach
                                                                               Parameter = Me.EmailFileAttachement
                                                                           End If
                                                                       End If
                                                                   Catch ex As System.Exception
                                                                   End Try
                                                               End Sub,
                                                   Function(Parameter As Object) Me.CanFindMailFileAttachement(Parameter))

            ' Server fetches licence codes online and replaces the current item with the manager's
            ' refreshed DataLicence whether or not an ident was detected.
            Me.m_ServerCmd = New RelayCommand(Sub(Parameter As Object)
                                                  Try
                                                      ' The parameter must be the MainLicence window; the
                                                      ' implicit conversion throws for anything else, and
                                                      ' the catch swallows it before any server call is
                                                      ' made.
                                                      Dim mainLic As MainLicence = Parameter
                                                      ' The status tab is selected before the request, so
                                                      ' the messages raised through MessageEvent during
                                                      ' the fetch are visible as they arrive.
                                                      mainLic.TabStatusMessage.IsSelected = True
                                                      Me.ObjLicenceManager.GetDataLicenceFromServeur()
                                                      Me.DataLicenceCurrent = Me.ObjLicenceManager.DataLicence
                                                      If Me.ObjLicenceManager.ServerIdentDetected Then
                                                          ' A detected server ident is saved at once with the
                                                          ' second argument False, then Update recomputes
                                                          ' status, title and DataChanged for the new data.
                                                          ApplyService.SaveLicence(Me.DataLicenceCurrent, False)
                                                          Me.Update()

                                                          WinForms.MessageBox.Show(Resources.Resources.Lic_MsgCodesUpdatedAndSaved_Text, Resources.Resources.Lic_MsgCodesUpdated_Caption, WinForms.MessageBoxButtons.OK, WinForms.MessageBoxIcon.Information)
                                                      Else
                                                          ' With no ident detected nothing is saved, and
                                                          ' Update is not called, so Title and StatusLicence
                                                          ' keep their earlier values.
                                                          WinForms.MessageBox.Show(Resources.Resources.Lic_MsgServerLicenceNotFound_Text & vbCrLf & Resources.Resources.Lic_MsgServerLicenceNotFound_Text1, Resources.Resources.Lic_MsgServerLicenceNotFound_Caption, WinForms.MessageBoxButtons.OK, WinForms.MessageBoxIcon.Warning)
                                                      End If
                                                  Catch ex As System.Exception
                                                  End Try
                                              End Sub,
                                                   Function(Parameter As Object) Me.CanServer(Parameter))

            ' Refresh only reruns Update, which re-evaluates licence validity and DataChanged
            ' against the current snapshot.
            Me.m_RefreshIdentCmd = New RelayCommand(Sub(Parameter As Object)
                                                        Try
                                                            Me.Update()
                                                        Catch ex As System.Exception
                                                        End Try
                                                    End Sub,
                                                   Function(Parameter As Object) Me.CanRefreshIdent(Parameter))

            ' Empties the status log that SetStatusMessage appends to.
            Me.m_ClearMessageCmd = New RelayCommand(Sub(Parameter As Object)
                                                        Try
                                                            Me.StatusMessage = String.Empty
                                                        Catch ex As System.Exception
                                                        End Try
                                                    End Sub,
                                                   Function(Parameter As Object) Me.CanClearMessage(Parameter))

            ' Double-clicking the ident shows the manager's licence details through
            ' ApplyService.InfoLicence.
            Me.m_IdentMouseDoubleClickCommand = New RelayCommand(Sub(Parameter As Object)
                                                                     Try
                                                                         ApplyService.InfoLicence(Me.ObjLicenceManager)
                                                                     Catch ex As System.Exception
                                                                     End Try
                                                                 End Sub,
                                                   Function(Parameter As Object) Me.CanIdentMouseDoubleClick(Parameter))

        End Sub

        ''' <summary>
        ''' Detects mail capabilities and fills the SMTP choice lists; it runs once in the
        ''' constructor, so later changes to the mail client or connection are not picked up.
        ''' </summary>
        Private Sub InitSmtpConnection()
            ' Lists every SmtpConnectType value in declaration order.
            Dim listConnect As List(Of SmtpConnectType) = [Enum].GetValues(GetType(SmtpConnectType)).Cast(Of SmtpConnectType).ToList
            Me.SmtpConnectTypeItems = New List(Of ConnectTypeData)
            ' IsOutlookInstalled and AsInternetConnection are read once here and then drive
            ' CanSendEmail, CanSendSmtpEmail and CanServer.
            Me.IsOutlookInstalled = Outlook.CsOutlookMail.OutlookInstalled()
            Me.AsInternetConnection = Utils.CsLicenceUtils.CheckForInternetConnection()

            For i As Int32 = 0 To listConnect.Count - 1
                ' Text is looked up by the loop index i rather than by Value, so it names Value
                ' only while the enum is numbered 0, 1, 2 and so on in declaration order.
                Me.SmtpConnectTypeItems.Add(New ConnectTypeData With {.Index = i, .Value = listConnect(i), .Text = [Enum].GetName(GetType(SmtpConnectType), i)})
            Next

            ' 25 is the plain relay port, 465 is implicit TLS and 587 is message submission.
            Me.ListSmtpPort = New List(Of Integer) From {25, 465, 587}

            ' SMTP becomes the default sending route only when the mail-client check returned
            ' False.
            Me.UseSmtpMail = Not Me.IsOutlookInstalled

        End Sub

        ''' <summary>
        ''' Unlike most properties here, this setter and the ListSmtpPort setter raise no change
        ''' notification, so replacing the list after binding does not refresh the view.
        ''' </summary>
        Public Property SmtpConnectTypeItems As List(Of ConnectTypeData)
            Set(value As List(Of ConnectTypeData))
                Me.m_SmtpConnectTypeItems = value
            End Set
            Get
                Return Me.m_SmtpConnectTypeItems
            End Get
        End Property

        Public Property ListSmtpPort As List(Of Integer)
            Set(value As List(Of Integer))
                Me.m_ListSmtpPort = value
            End Set
            Get
                Return Me.m_ListSmtpPort
            End Get
        End Property

#End Region

#Region " Properties "

        Public Property Title As String
            Get
                Return Me.m_Title
            End Get
            Set(value As String)
                Me.m_Title = value
                ' Each setter passes its own property name as a literal, so renaming a property
                ' without changing the string breaks its binding and any Select Case on
                ' e.PropertyName.
                NotifyPropertyChanged("Title")
            End Set
        End Property

        Public Property SelectedIndexTypeLicence As Int32
            Get
                Return Me.m_SelectedIndexTypeLicence
            End Get
            Set(value As Int32)
                Me.m_SelectedIndexTypeLicence = value
                NotifyPropertyChanged("SelectedIndexTypeLicence")
            End Set
        End Property

        Public Property SelectedIndexTypeCodeLicence As Int32
            Get
                Return Me.m_SelectedIndexTypeCodeLicence
            End Get
            Set(value As Int32)
                Me.m_SelectedIndexTypeCodeLicence = value
                NotifyPropertyChanged("SelectedIndexTypeCodeLicence")
            End Set
        End Property

        Public Property DateEcheance As Date
            Get
                Return Me.m_DateEcheance
            End Get
            Set(value As Date)
                Me.m_DateEcheance = value
                NotifyPropertyChanged("DateEcheance")
            End Set
        End Property

        Public Property IsOutlookInstalled As Boolean
            Get
                Return Me.m_IsOutlookInstalled
            End Get
            Set(value As Boolean)
                Me.m_IsOutlookInstalled = value
                NotifyPropertyChanged("IsOutlookInstalled")
            End Set
        End Property

        Public Property AsInternetConnection As Boolean
            Get
                Return Me.m_AsInternetConnection
            End Get
            Set(value As Boolean)
                Me.m_AsInternetConnection = value
                NotifyPropertyChanged("AsInternetConnection")
            End Set
        End Property

        ''' <summary>
        ''' Passed to ApplyService.SendMailRequestCode to choose between SMTP and the installed mail
        ''' client.
        ''' </summary>
        Public Property UseSmtpMail As Boolean
            Get
                Return Me.m_UseSmtpMail
            End Get
            Set(value As Boolean)
                Me.m_UseSmtpMail = value
                NotifyPropertyChanged("UseSmtpMail")
            End Set
        End Property

        Public Property ExistDataRegistre As Boolean
            Get
                Return Me.m_ExistDataRegistre
            End Get
            Set(value As Boolean)
                Me.m_ExistDataRegistre = value
                NotifyPropertyChanged("ExistDataRegistre")
            End Set
        End Property

        Public Property ExistDataFile As Boolean
            Get
                Return Me.m_ExistDataFile
            End Get
            Set(value As Boolean)
                Me.m_ExistDataFile = value
                NotifyPropertyChanged("ExistDataFile")
            End Set
        End Property

        Public Property ExistDataServer As Boolean
            Get
                Return Me.m_ExistDataServer
            End Get
            Set(value As Boolean)
                Me.m_ExistDataServer = value
                NotifyPropertyChanged("ExistDataServer")
            End Set
        End Property

        Public Property AddInVersion As String
            Get
                Return Me.m_AddInVersion
            End Get
            Set(value As String)
                Me.m_AddInVersion = value
                NotifyPropertyChanged("AddInVersion")
            End Set
        End Property

        ''' <summary>
        ''' Read-only; the manager is created only in the constructor and is never replaced.
        ''' </summary>
        Public ReadOnly Property ObjLicenceManager() As Manager.CsLicenceManager
            Get
                Return Me.m_ObjLicenceManager
            End Get
        End Property

        Public Property DataListTypeLicence As List(Of String)
            Get
                Return Me.m_DataListTypeLicence
            End Get
            Set(value As List(Of String))
                Me.m_DataListTypeLicence = value
                NotifyPropertyChanged("DataListTypeLicence")
            End Set
        End Property

        Public Property DataListTypeCodeLicence As List(Of String)
            Get
                Return Me.m_DataListTypeCodeLicence
            End Get
            Set(value As List(Of String))
                Me.m_DataListTypeCodeLicence = value
                NotifyPropertyChanged("DataListTypeCodeLicence")
            End Set
        End Property

        ''' <summary>
        ''' Information from server found
        ''' </summary>
        Public ReadOnly Property AsDatasFromServeur As Boolean
            Get
                Return Me.m_AsDatasFromServeur
            End Get
        End Property

        ''' <summary>
        ''' Information from Registre found
        ''' </summary>
        Public ReadOnly Property AsDatasFromRegistre As Boolean
            Get
                Return Me.m_AsDatasFromRegistre
            End Get
        End Property

        ''' <summary>
        ''' Information from File found 
        ''' </summary>
        Public ReadOnly Property AsDatasFromFile As Boolean
            Get
                Return Me.m_AsDatasFromFile
            End Get
        End Property

        Public Property LicenceXmlFile As String
            Get
                Return Me.m_LicenceXmlFile
            End Get
            Set(value As String)
                Me.m_LicenceXmlFile = value
                NotifyPropertyChanged("LicenceXmlFile")
            End Set
        End Property

        Public Property MailServerName As String
            Get
                Return Me.m_MailServerName
            End Get
            Set(value As String)
                Me.m_MailServerName = value
                NotifyPropertyChanged("MailServerName")
            End Set
        End Property

        Public Property MailServerType As String
            Get
                Return Me.m_MailServerType
            End Get
            Set(value As String)
                Me.m_MailServerType = value
                NotifyPropertyChanged("MailServerType")
            End Set
        End Property


        Public Property SuffixTitle As String
            Get
                Return Me.m_SuffixTitle
            End Get
            Set(value As String)
                Me.m_SuffixTitle = value
                NotifyPropertyChanged("SuffixTitle")
            End Set
        End Property

        Public Property LicenceRow As TblLicenceRow
            Get
                Return Me.m_LicenceRow
            End Get
            Set(value As TblLicenceRow)
                Me.m_LicenceRow = value
                NotifyPropertyChanged("LicenceRow")
            End Set
        End Property

        Public Property IdentRow As Gravity.Win.FtpUtils.DataSet.DsVersionIdents.TblIdentRow
            Get
                Return Me.m_IdentRow
            End Get
            Set(value As Gravity.Win.FtpUtils.DataSet.DsVersionIdents.TblIdentRow)
                Me.m_IdentRow = value
                NotifyPropertyChanged("IdentRow")
            End Set
        End Property

        Public Property CodesRow As Gravity.Win.FtpUtils.DataSet.DsVersionIdents.TblCodesRow
            Get
                Return Me.m_CodesRow
            End Get
            Set(value As Gravity.Win.FtpUtils.DataSet.DsVersionIdents.TblCodesRow)
                Me.m_CodesRow = value
                NotifyPropertyChanged("CodesRow")
            End Set
        End Property

        Public Property DataLicenceServer As DataLicenceItem
            Get
                Return Me.m_DataLicenceServer
            End Get
            Set(value As DataLicenceItem)
                Me.m_DataLicenceServer = value
                NotifyPropertyChanged("DataLicenceServer")
            End Set
        End Property

        Public Property DataLicenceFile As DataLicenceItem
            Get
                Return Me.m_DataLicenceFile
            End Get
            Set(value As DataLicenceItem)
                Me.m_DataLicenceFile = value
                NotifyPropertyChanged("DataLicenceFile")
            End Set
        End Property

        Public Property DataLicenceRegistre As DataLicenceItem
            Get
                Return Me.m_DataLicenceRegistre
            End Get
            Set(value As DataLicenceItem)
                Me.m_DataLicenceRegistre = value
                NotifyPropertyChanged("DataLicenceRegistre")
            End Set
        End Property

        ''' <summary>
        ''' Assigning a new item raises DataLicenceCurrent; ViewModel_PropertyChanged has an empty
        ''' case for that name, so it triggers nothing extra.
        ''' </summary>
        Public Property DataLicenceCurrent As DataLicenceItem
            Set(data As DataLicenceItem)
                ' Goes through the WithEvents field, so the item-level PropertyChanged handler
                ' moves to the new object.
                m_DataLicenceCurrent = data
                NotifyPropertyChanged("DataLicenceCurrent")

            End Set
            Get
                Return Me.m_DataLicenceCurrent
            End Get
        End Property

        Public Property Status As String
            Get
                Return Me.m_Status
            End Get
            Set(value As String)
                Me.m_Status = value
                NotifyPropertyChanged("Status")
            End Set
        End Property

        Public Property StatusLicence As LicStatus
            Get
                Return Me.m_StatusLicence
            End Get
            Set(value As LicStatus)
                Me.m_StatusLicence = value
                NotifyPropertyChanged("StatusLicence")
            End Set
        End Property

        Public Property StatusMessage As String
            Get
                Return Me.m_StatusMessage
            End Get
            Set(value As String)
                Me.m_StatusMessage = value
                NotifyPropertyChanged("StatusMessage")
            End Set
        End Property

        Public Property StatusLicenceMessage As String
            Get
                Return Me.m_StatusLicenceMessage
            End Get
            Set(value As String)
                Me.m_StatusLicenceMessage = value
                NotifyPropertyChanged("StatusLicenceMessage")
            End Set
        End Property

        ''' <summary>
        ''' After initialization, changing this raises a PropertyChanged that
        ''' ViewModel_PropertyChanged handles by reloading the licence from the registry.
        ''' </summary>
        Public Property JustLookRegistre As Boolean
            Get
                Return Me.m_JustLookRegistre
            End Get
            Set(value As Boolean)
                m_JustLookRegistre = value
                NotifyPropertyChanged("JustLookRegistre")
            End Set
        End Property

        Public Property FormatWithSpace As Boolean
            Get
                Return Me.m_FormatWithSpace
            End Get
            Set(value As Boolean)
                m_FormatWithSpace = value
                NotifyPropertyChanged("FormatWithSpace")
            End Set
        End Property

        Public Property EmailRemarqueMessage As String
            Get
                Return Me.m_EmailRemarqueMessage
            End Get
            Set(value As String)
                Me.m_EmailRemarqueMessage = value
                NotifyPropertyChanged("EmailRemarqueMessage")
            End Set
        End Property

        Public Property EmailFileAttachement As String
            Get
                Return Me.m_EmailFileAttachement
            End Get
            Set(value As String)
                Me.m_EmailFileAttachement = value
                NotifyPropertyChanged("EmailFileAttachement")
            End Set
        End Property

        ''' <summary>
        ''' Each read has a side effect: it rebuilds the body through the manager and overwrites the
        ''' cached field, so every binding refresh or command reads the latest remark.
        ''' </summary>
        Public ReadOnly Property EmailBodyMessage As String
            Get
                ' Requires the manager to exist; reading this before the constructor has created
                ' it throws a NullReferenceException.
                Me.m_EmailBodyMessage = Me.m_ObjLicenceManager.GetMailBody(Me.EmailRemarqueMessage)
                Return Me.m_EmailBodyMessage

            End Get
        End Property

#End Region

#Region " Methods "

        ''' <summary>
        ''' Forwards each manager message both to Status, which is replaced, and to StatusMessage,
        ''' which accumulates.
        ''' </summary>
        Private Sub LicenceManager_MessageEvent(ByVal sender As Object, ByVal e As LicenceMessageEventArgs)
            Me.Status = e.Message
            Me.SetStatusMessage(e.Message)
        End Sub

        ''' <summary>
        ''' Appends one line per message. For example, StatusMessage "A" &amp; vbCrLf plus Msg "B"
        ''' gives "A" &amp; vbCrLf &amp; "B" &amp; vbCrLf; with Clear set to True, only the new line
        ''' is kept.
        ''' </summary>
        Private Sub SetStatusMessage(Msg As String, Optional Clear As Boolean = False)
            If Clear Then Me.StatusMessage = String.Empty
            ' A Nothing StatusMessage concatenates as an empty string, so the first message needs
            ' no special case.
            Me.StatusMessage += Msg & vbCrLf
        End Sub

        ''' <summary>
        ''' Reads the request address from the registry, passing a built-in default; if the stored
        ''' value is empty, that same default is returned.
        ''' </summary>
        Private Function GetSendTo() As String
            Dim mailTo As String = RegistreUtils.CsRegistre.GetRegSZ(RegistreUtils.RegRootKey.LocalMachine, "Licence\GRAVITY", "EmailRequestCode", "support@licensing.example", False)
            If mailTo = String.Empty Then
                mailTo = "support@licensing.example"
            End If

            Return mailTo

        End Function

        ''' <summary>
        ''' Recomputes the derived display state: licence validity and its message, the window
        ''' title, and DataChanged. Commands and both PropertyChanged handlers call it after the
        ''' data changes.
        ''' </summary>
        Public Sub Update()

            ' StatusLicence is set first so that anything reacting to it already sees the current
            ' message on the next line.
            Me.StatusLicence = Me.ObjLicenceManager.GetValidLicence()
            Me.StatusLicenceMessage = Me.ObjLicenceManager.MsgLicenceStatus

            Me.Title = Resources.Resources.Lic_Licence & " (" & Me.DataLicenceCurrent.TypeProvenance.ToString & ")"

            ' Produces "<Lic_Licence> <add-in name> NET (<provenance>)", replacing the title
            ' assigned on the line above.
            Me.Title = String.Format("{0} {1} ({2})", Resources.Resources.Lic_Licence, Enumeration.TypeAddin.Gravity.ToString & " NET", Me.DataLicenceCurrent.TypeProvenance.ToString)

            'Si DataLicence is modified by user Datachanged=true
            Me.DataChanged = CopyPropertiesByName.EqualPropertiesByName(Me.DataLicenceCompare, Me.DataLicenceCurrent) Or Me.DataLicenceCurrent.TypeProvenance = Enumeration.TypeDataProvenance.UserControl

        End Sub

        Private m_MsgApply As String = String.Empty
        ''' <summary>
        ''' Plain notifying text property; nothing in this class sets or reads it.
        ''' </summary>
        Public Property MsgApply As String
            Get
                Return m_MsgApply
            End Get
            Set(value As String)
                m_MsgApply = value
                NotifyPropertyChanged("MsgApply")
            End Set
        End Property

#End Region

#Region " Command "
        Private m_ApplyCmd As ICommand = Nothing
        Public ReadOnly Property ApplyCommand() As ICommand
            Get
                Return Me.m_ApplyCmd
            End Get
        End Property

        ''' <summary>
        ''' Both conditions are required: any validation error in the current item, or DataChanged
        ''' being False, disables Apply.
        ''' </summary>
        Public Function CanApply(ByVal Parameter As Object) As Boolean
            Return Me.DataLicenceCurrent.ErrorCount = 0 AndAlso Me.DataChanged
        End Function

        Private m_CloseCmd As ICommand = Nothing
        Public ReadOnly Property CloseCommand() As ICommand
            Get
                Return Me.m_CloseCmd
            End Get
        End Property

        ''' <summary>
        ''' Close is blocked while the item has validation errors, so Close never saves invalid
        ''' data; Cancel stays available.
        ''' </summary>
        Public Function CanClose(ByVal Parameter As Object) As Boolean
            Return Me.DataLicenceCurrent.ErrorCount = 0
        End Function

        Private m_CancelCmd As ICommand = Nothing
        Public ReadOnly Property CancelCommand() As ICommand
            Get
                Return Me.m_CancelCmd
            End Get
        End Property

        ''' <summary>
        ''' Always enabled, so the user can leave without saving.
        ''' </summary>
        Public Function CanCancel(ByVal Parameter As Object) As Boolean
            Return True
        End Function

        Private m_AboutCmd As ICommand = Nothing
        Public ReadOnly Property AboutCommand() As ICommand
            Get
                Return Me.m_AboutCmd
            End Get
        End Property

        ''' <summary>
        ''' Enabled as soon as the constructor has created the manager.
        ''' </summary>
        Public Function CanAbout(ByVal Parameter As Object) As Boolean
            Return Me.m_ObjLicenceManager IsNot Nothing
        End Function

        Private m_EmailCmd As ICommand = Nothing
        Public ReadOnly Property EmailCommand() As ICommand
            Get
                Return Me.m_EmailCmd
            End Get
        End Property

        ''' <summary>
        ''' Always enabled; the target tab index is fixed inside the execute lambda.
        ''' </summary>
        Public Function CanEmail(ByVal Parameter As Object) As Boolean
            Return True
        End Function

        Private m_CopyMailMsgCommand As ICommand = Nothing
        Public ReadOnly Property CopyMailMsgCommand() As ICommand
            Get
                Return m_CopyMailMsgCommand
            End Get
        End Property

        Public Function CanCopyMailMsgCommand(ByVal Parameter As Object) As Boolean
            Return True
        End Function

        Private m_SendEmailCmd As ICommand = Nothing
        Public ReadOnly Property SendEmailCommand() As ICommand
            Get
                Return m_SendEmailCmd
            End Get
        End Property

        ''' <summary>
        ''' Needs both the mail client and an internet connection, each measured once in
        ''' InitSmtpConnection. And evaluates both sides, which is harmless for two plain Boolean
        ''' fields.
        ''' </summary>
        Public Function CanSendEmail(ByVal Parameter As Object) As Boolean
            Return Me.IsOutlookInstalled And Me.AsInternetConnection
        End Function

        Private m_SendSmtpEmailCmd As ICommand = Nothing
        Public ReadOnly Property SendSmtpEmailCommand() As ICommand
            Get
                Return m_SendSmtpEmailCmd
            End Get
        End Property

        ''' <summary>
        ''' SMTP sending needs only the connection check, since it does not go through the mail
        ''' client.
        ''' </summary>
        Public Function CanSendSmtpEmail(ByVal Parameter As Object) As Boolean
            Return Me.AsInternetConnection
        End Function

        Private m_ServerCmd As ICommand = Nothing
        Public ReadOnly Property ServerCommand() As ICommand
            Get
                Return m_ServerCmd
            End Get
        End Property

        ''' <summary>
        ''' The server lookup is disabled when the startup connectivity check failed.
        ''' </summary>
        Public Function CanServer(ByVal Parameter As Object) As Boolean
            Return Me.AsInternetConnection
        End Function

        Private m_FindMailFileAttachementCmd As ICommand = Nothing
        Public ReadOnly Property FindMailFileAttachementCommand() As ICommand
            Get
                Return m_FindMailFileAttachementCmd
            End Get
        End Property

        Public Function CanFindMailFileAttachement(ByVal Parameter As Object) As Boolean
            Return True
        End Function

        Private m_RefreshIdentCmd As ICommand = Nothing
        Public ReadOnly Property RefreshIdentCommand() As ICommand
            Get
                Return m_RefreshIdentCmd
            End Get
        End Property

        Public Function CanRefreshIdent(ByVal Parameter As Object) As Boolean
            Return True
        End Function

        Private m_ClearMessageCmd As ICommand = Nothing
        Public ReadOnly Property ClearMessageCommand() As ICommand
            Get
                Return m_ClearMessageCmd
            End Get
        End Property

        Public Function CanClearMessage(ByVal Parameter As Object) As Boolean
            Return True
        End Function

        Private m_IdentMouseDoubleClickCommand As ICommand = Nothing
        Public ReadOnly Property IdentMouseDoubleClickCommand() As ICommand
            Get
                Return m_IdentMouseDoubleClickCommand
            End Get
        End Property

        Public Function CanIdentMouseDoubleClick(ByVal Parameter As Object) As Boolean
            Return True
        End Function

        ''' <summary>
        ''' Reacts to this view model's own PropertyChanged events, but only after construction,
        ''' because the constructor sets many properties before IsInitialized is True.
        ''' </summary>
        Private Sub ViewModel_PropertyChanged(sender As Object, e As PropertyChangedEventArgs) Handles MyClass.PropertyChanged
            If IsInitialized = True Then

                Select Case e.PropertyName
                    ' Changing JustLookRegistre makes the manager reload from the registry,
                    ' replaces the current item with its data, and refreshes status and title.
                    Case "JustLookRegistre"
                        Me.m_ObjLicenceManager.DataFromRegistre(Me.JustLookRegistre)
                        Me.DataLicenceCurrent = Me.ObjLicenceManager.DataLicence
                        Me.Update()

                    Case "DataLicenceCurrent"
                End Select

            End If

        End Sub

        ''' <summary>
        ''' Reacts to edits on the current licence item; the case chosen depends on which property
        ''' of the item changed.
        ''' </summary>
        Private Sub DataLicenceCurrent_PropertyChanged(sender As Object, e As PropertyChangedEventArgs) Handles m_DataLicenceCurrent.PropertyChanged
            If IsInitialized = True Then

                Select Case e.PropertyName
                    ' ErrorCount changes are ignored here; CanApply and CanClose read ErrorCount
                    ' directly when the commands re-query.
                    Case "ErrorCount"

                    ' Changing the licence type, code type or due date can change validity, so a
                    ' full Update is run.
                    Case "TypeLicence", "TypeCodeLicence", "DateEcheance"
                        Me.Update()

                    ' Any of the five key parts changing can change validity, so a full Update
                    ' runs here as well.
                    Case "Key_1", "Key_2", "Key_3", "Key_4", "Key_5"
                        Me.Update()

                    ' Other properties only recompute DataChanged, with the same expression Update
                    ' uses, and leave status and title as they were.
                    Case Else
                        Me.DataChanged = CopyPropertiesByName.EqualPropertiesByName(Me.DataLicenceCompare, Me.DataLicenceCurrent) Or Me.DataLicenceCurrent.TypeProvenance = Enumeration.TypeDataProvenance.UserControl

                End Select

            End If
        End Sub

#End Region

#Region " IDisposable "

        Private disposedValue As Boolean

#End Region


    End Class

End Namespace
