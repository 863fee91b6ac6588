<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class CFSettingsClamp
    Inherits System.Windows.Forms.Form

    'Form remplace la méthode Dispose pour nettoyer la liste des composants.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Requise par le Concepteur Windows Form
    Private components As System.ComponentModel.IContainer

    'REMARQUE : la procédure suivante est requise par le Concepteur Windows Form
    'Elle peut être modifiée à l'aide du Concepteur Windows Form.  
    'Ne la modifiez pas à l'aide de l'éditeur de code.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()

        Me.Panel_Settings = New System.Windows.Forms.Panel()
        Me.CbDefaultFamilyName = New System.Windows.Forms.ComboBox()
        Me.ChpElementId = New System.Windows.Forms.TextBox()
        Me.LblElementId = New System.Windows.Forms.Label()
        Me.CkLookOnPipe = New System.Windows.Forms.CheckBox()
        Me.LblDefaultFamilyName = New System.Windows.Forms.Label()
        Me.Panel_Button = New System.Windows.Forms.Panel()
        Me.BtnCancel = New System.Windows.Forms.Button()
        Me.BtnOk = New System.Windows.Forms.Button()
        Me.Panel_Settings.SuspendLayout()
        Me.Panel_Button.SuspendLayout()
        Me.SuspendLayout()
        '
        'Panel_Settings
        '
        Me.Panel_Settings.Controls.Add(Me.CbDefaultFamilyName)
        Me.Panel_Settings.Controls.Add(Me.ChpElementId)
        Me.Panel_Settings.Controls.Add(Me.LblElementId)
        Me.Panel_Settings.Controls.Add(Me.CkLookOnPipe)
        Me.Panel_Settings.Controls.Add(Me.LblDefaultFamilyName)
        Me.Panel_Settings.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel_Settings.Location = New System.Drawing.Point(0, 0)
        Me.Panel_Settings.Name = "Panel_Settings"
        Me.Panel_Settings.Size = New System.Drawing.Size(434, 95)
        Me.Panel_Settings.TabIndex = 0
        '
        'CbDefaultFamilyName
        '
        Me.CbDefaultFamilyName.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CbDefaultFamilyName.FormattingEnabled = True
        Me.CbDefaultFamilyName.Location = New System.Drawing.Point(152, 12)
        Me.CbDefaultFamilyName.Name = "CbDefaultFamilyName"
        Me.CbDefaultFamilyName.Size = New System.Drawing.Size(270, 21)
        Me.CbDefaultFamilyName.TabIndex = 5
        '
        'ChpElementId
        '
        Me.ChpElementId.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ChpElementId.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ChpElementId.Enabled = False
        Me.ChpElementId.Location = New System.Drawing.Point(152, 39)
        Me.ChpElementId.Name = "ChpElementId"
        Me.ChpElementId.ReadOnly = True
        Me.ChpElementId.Size = New System.Drawing.Size(270, 20)
        Me.ChpElementId.TabIndex = 4
        '
        'LblElementId
        '
        Me.LblElementId.Location = New System.Drawing.Point(12, 37)
        Me.LblElementId.Name = "LblElementId"
        Me.LblElementId.Size = New System.Drawing.Size(134, 23)
        Me.LblElementId.TabIndex = 3
        Me.LblElementId.Text = "Element Id"
        Me.LblElementId.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'CkLookOnPipe
        '
        Me.CkLookOnPipe.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CkLookOnPipe.Location = New System.Drawing.Point(152, 65)
        Me.CkLookOnPipe.Name = "CkLookOnPipe"
        Me.CkLookOnPipe.Size = New System.Drawing.Size(270, 24)
        Me.CkLookOnPipe.TabIndex = 2
        Me.CkLookOnPipe.Text = "Verouiller sur le tuyau"
        Me.CkLookOnPipe.UseVisualStyleBackColor = False
        '
        'LblDefaultFamilyName
        '
        Me.LblDefaultFamilyName.Location = New System.Drawing.Point(12, 9)
        Me.LblDefaultFamilyName.Name = "LblDefaultFamilyName"
        Me.LblDefaultFamilyName.Size = New System.Drawing.Size(134, 23)
        Me.LblDefaultFamilyName.TabIndex = 0
        Me.LblDefaultFamilyName.Text = "Famille par défaut"
        Me.LblDefaultFamilyName.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Panel_Button
        '
        Me.Panel_Button.Controls.Add(Me.BtnCancel)
        Me.Panel_Button.Controls.Add(Me.BtnOk)
        Me.Panel_Button.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel_Button.Location = New System.Drawing.Point(0, 95)
        Me.Panel_Button.Name = "Panel_Button"
        Me.Panel_Button.Size = New System.Drawing.Size(434, 60)
        Me.Panel_Button.TabIndex = 1
        '
        'BtnCancel
        '
        Me.BtnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.BtnCancel.Location = New System.Drawing.Point(12, 15)
        Me.BtnCancel.Name = "BtnCancel"
        Me.BtnCancel.Size = New System.Drawing.Size(100, 30)
        Me.BtnCancel.TabIndex = 1
        Me.BtnCancel.Text = "Annuler"
        Me.BtnCancel.UseVisualStyleBackColor = True
        '
        'BtnOk
        '
        Me.BtnOk.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BtnOk.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.BtnOk.Location = New System.Drawing.Point(322, 15)
        Me.BtnOk.Name = "BtnOk"
        Me.BtnOk.Size = New System.Drawing.Size(100, 30)
        Me.BtnOk.TabIndex = 0
        Me.BtnOk.Text = "Ok"
        Me.BtnOk.UseVisualStyleBackColor = True
        '
        'CFSettingsClamp
        '
        Me.AcceptButton = Me.BtnOk
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.BtnCancel
        Me.ClientSize = New System.Drawing.Size(434, 155)
        Me.ControlBox = False
        Me.Controls.Add(Me.Panel_Settings)
        Me.Controls.Add(Me.Panel_Button)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Name = "CFSettingsClamp"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Clamp Settings"
        Me.Panel_Settings.ResumeLayout(False)
        Me.Panel_Settings.PerformLayout()
        Me.Panel_Button.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Panel_Settings As Panel
    Friend WithEvents Panel_Button As Panel
    Friend WithEvents BtnCancel As Button
    Friend WithEvents BtnOk As Button
    Friend WithEvents LblDefaultFamilyName As Label
    Friend WithEvents CkLookOnPipe As CheckBox
    Friend WithEvents ChpElementId As TextBox
    Friend WithEvents LblElementId As Label
    Friend WithEvents CbDefaultFamilyName As ComboBox
End Class
