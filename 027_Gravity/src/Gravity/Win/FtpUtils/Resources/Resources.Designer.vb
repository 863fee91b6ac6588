Option Strict On
Option Explicit On

Imports System

Namespace Gravity.Win.FtpUtils.Resources
    
    '''<summary>
    '''  Une classe de ressource fortement typée destinée, entre autres, à la consultation des chaînes localisées.
    '''</summary>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "18.0.0.0"),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Public Class Resources
        
        Private Shared resourceMan As Global.System.Resources.ResourceManager
        
        Private Shared resourceCulture As Global.System.Globalization.CultureInfo
        
        Friend Sub New()
            MyBase.New()
        End Sub
        
        '''<summary>
        '''  Retourne l'instance ResourceManager mise en cache utilisée par cette classe.
        '''</summary>
        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Public Shared ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If Object.ReferenceEquals(resourceMan, Nothing) Then
                    Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("Resources", GetType(Resources).Assembly)
                    resourceMan = temp
                End If
                Return resourceMan
            End Get
        End Property
        
        '''<summary>
        '''  Remplace la propriété CurrentUICulture du thread actuel pour toutes
        '''  les recherches de ressources à l'aide de cette classe de ressource fortement typée.
        '''</summary>
        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Public Shared Property Culture() As Global.System.Globalization.CultureInfo
            Get
                Return resourceCulture
            End Get
            Set
                resourceCulture = value
            End Set
        End Property
        
        Public Shared ReadOnly Property FTP_Mail_DlgEmailFileAttachement_Filter() As String
            Get
                Return ResourceManager.GetString("FTP_Mail_DlgEmailFileAttachement_Filter", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property FTP_Msg_SendMail_Account_Caption() As String
            Get
                Return ResourceManager.GetString("FTP_Msg_SendMail_Account_Caption", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property FTP_Msg_SendMail_Account_Text1() As String
            Get
                Return ResourceManager.GetString("FTP_Msg_SendMail_Account_Text1", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property FTP_Msg_SendMail_Account_Text2() As String
            Get
                Return ResourceManager.GetString("FTP_Msg_SendMail_Account_Text2", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property FTP_Msg_SendSmtpMail_Error_Caption() As String
            Get
                Return ResourceManager.GetString("FTP_Msg_SendSmtpMail_Error_Caption", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property FTP_Msg_SendSmtpMail_Error_Text1() As String
            Get
                Return ResourceManager.GetString("FTP_Msg_SendSmtpMail_Error_Text1", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property FTP_RevitGravityAddIn() As String
            Get
                Return ResourceManager.GetString("FTP_RevitGravityAddIn", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property FtpClient_Msg_ConnectionError_Text() As String
            Get
                Return ResourceManager.GetString("FtpClient_Msg_ConnectionError_Text", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property FtpConnect_ConnectToServer_MsgEvent() As String
            Get
                Return ResourceManager.GetString("FtpConnect_ConnectToServer_MsgEvent", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property FtpConnect_IdentFound_MsgEvent() As String
            Get
                Return ResourceManager.GetString("FtpConnect_IdentFound_MsgEvent", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property FtpConnect_IdentNotFound_MsgEvent() As String
            Get
                Return ResourceManager.GetString("FtpConnect_IdentNotFound_MsgEvent", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property FtpConnect_LicenceFileFound_MsgEvent() As String
            Get
                Return ResourceManager.GetString("FtpConnect_LicenceFileFound_MsgEvent", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property FtpConnect_Msg_LicenceFileError_Caption() As String
            Get
                Return ResourceManager.GetString("FtpConnect_Msg_LicenceFileError_Caption", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property FtpConnect_Msg_LicenceFileError_Text() As String
            Get
                Return ResourceManager.GetString("FtpConnect_Msg_LicenceFileError_Text", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property FtpConnect_Msg_LicenceFileError_Text1() As String
            Get
                Return ResourceManager.GetString("FtpConnect_Msg_LicenceFileError_Text1", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property FtpConnect_ServerConnected_MsgEvent() As String
            Get
                Return ResourceManager.GetString("FtpConnect_ServerConnected_MsgEvent", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property FtpConnect_ServerConnectionError_MsgEvent() As String
            Get
                Return ResourceManager.GetString("FtpConnect_ServerConnectionError_MsgEvent", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property FtpConnect_ServerConnectionEstablished_MsgEvent() As String
            Get
                Return ResourceManager.GetString("FtpConnect_ServerConnectionEstablished_MsgEvent", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property FtpConnect_ServerNotConnected_MsgEvent() As String
            Get
                Return ResourceManager.GetString("FtpConnect_ServerNotConnected_MsgEvent", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property FtpConnect_StatusMessage_MasgEvent() As String
            Get
                Return ResourceManager.GetString("FtpConnect_StatusMessage_MasgEvent", resourceCulture)
            End Get
        End Property
    End Class
End Namespace
