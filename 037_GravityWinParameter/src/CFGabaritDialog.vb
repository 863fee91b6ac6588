''' <summary>
''' A dialog with OK and Cancel buttons. OK sets DialogResult to OK before closing, while Cancel
''' only closes, so a caller that checks for OK can tell the two apart. Load sets the caption and
''' raises a flag marking the form as loaded.
''' </summary>
Public Class CFGabaritDialog

#Region "Member"

    Dim m_FormLoaded As Boolean

#End Region

#Region "Event"

    Private Sub Form_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Me.Text = "Dialog"

        If m_FormLoaded Then

        Else


        End If


        m_FormLoaded = True

    End Sub

    Private Sub Form_Shown(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Shown

    End Sub

#End Region

#Region "Function"


#End Region

#Region "Default Dim"

#End Region

#Region "Property"



#End Region

#Region "Button"

    Private Sub BtnCancel_Click(sender As Object, e As EventArgs) Handles BtnCancel.Click

        Me.Close()

    End Sub

    Private Sub BtnOk_Click(sender As Object, e As EventArgs) Handles BtnOk.Click

        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()

    End Sub

#End Region

End Class
