' Holds constants for licence mail. The registry key and value names for mail account settings are
' private, and the default send-to address is public.
Namespace Gravity.WPF.Licence.Constants
    Public Class LicenceConstants
        Private Const REG_KEY_ACCMANAGER As String =
                "Software\Microsoft\Internet Account Manager"
        Private Const REG_VALUE_DEFACCOUNT As String = "Default Mail Account"
        Private Const REG_VALUE_SMTPSERVERNAME As String = "SMTP Server"
        Private Const REG_VALUE_EMAILTYPE_OUTLOOK As String = "Outlook"
        Private Const REG_VALUE_EMAILTYPE_SMTP As String = "SMTP"

        Public Const DEF_EMAIL_SENDTO As String = "support@licensing.example"

    End Class
End Namespace
