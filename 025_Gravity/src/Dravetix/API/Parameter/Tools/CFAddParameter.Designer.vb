Namespace Dravetix.API.Parameter.Tools
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class CFAddParameter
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
        Me.components = New System.ComponentModel.Container()
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance3 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance4 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance5 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance6 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(CFAddParameter))
        Dim Appearance7 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance8 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Me.GrpOptionsShared = New Infragistics.Win.Misc.UltraGroupBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.CkBoxGroupShared = New System.Windows.Forms.CheckedListBox()
        Me.CkSharedParameter = New System.Windows.Forms.CheckBox()
        Me.GrpOptionsFamily = New Infragistics.Win.Misc.UltraGroupBox()
        Me.CkFamilyParameters = New System.Windows.Forms.CheckBox()
        Me.GrpFilesName = New Infragistics.Win.Misc.UltraGroupBox()
        Me.LblFamilyFileName = New System.Windows.Forms.Label()
        Me.ChpFamilyFileName = New System.Windows.Forms.TextBox()
        Me.BtnSharedFileName = New System.Windows.Forms.Button()
        Me.BtnFamilyFileName = New System.Windows.Forms.Button()
        Me.ChpSharedFileName = New System.Windows.Forms.TextBox()
        Me.LblSharedFileName = New System.Windows.Forms.Label()
        Me.GrpFolders = New Infragistics.Win.Misc.UltraGroupBox()
        Me.LblParameters = New System.Windows.Forms.Label()
        Me.ChpParametersFolder = New System.Windows.Forms.TextBox()
        Me.BtnFamilles = New System.Windows.Forms.Button()
        Me.BtnFindParameters = New System.Windows.Forms.Button()
        Me.ChpFamillyFolder = New System.Windows.Forms.TextBox()
        Me.LblFamille = New System.Windows.Forms.Label()
        Me.BtnAppliquer = New System.Windows.Forms.Button()
        Me.BtnCancel = New System.Windows.Forms.Button()
        Me.BtnOk = New System.Windows.Forms.Button()
        Me.FolderBrowserDialog = New System.Windows.Forms.FolderBrowserDialog()
        Me.ToolTip = New System.Windows.Forms.ToolTip(Me.components)
        Me.OpenFileDialog = New System.Windows.Forms.OpenFileDialog()
        CType(Me.GrpOptionsShared,System.ComponentModel.ISupportInitialize).BeginInit
        Me.GrpOptionsShared.SuspendLayout
        CType(Me.GrpOptionsFamily,System.ComponentModel.ISupportInitialize).BeginInit
        Me.GrpOptionsFamily.SuspendLayout
        CType(Me.GrpFilesName,System.ComponentModel.ISupportInitialize).BeginInit
        Me.GrpFilesName.SuspendLayout
        CType(Me.GrpFolders,System.ComponentModel.ISupportInitialize).BeginInit
        Me.GrpFolders.SuspendLayout
        Me.SuspendLayout
        '
        'GrpOptionsShared
        '
        Me.GrpOptionsShared.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom)  _
            Or System.Windows.Forms.AnchorStyles.Left)  _
            Or System.Windows.Forms.AnchorStyles.Right),System.Windows.Forms.AnchorStyles)
        Appearance1.BackColor = System.Drawing.Color.Transparent
        Appearance1.BackColor2 = System.Drawing.Color.Transparent
        Me.GrpOptionsShared.ContentAreaAppearance = Appearance1
        Me.GrpOptionsShared.Controls.Add(Me.Label1)
        Me.GrpOptionsShared.Controls.Add(Me.CkBoxGroupShared)
        Me.GrpOptionsShared.Controls.Add(Me.CkSharedParameter)
        Appearance2.BackColor = System.Drawing.Color.FromArgb(CType(CType(224,Byte),Integer), CType(CType(224,Byte),Integer), CType(CType(224,Byte),Integer))
        Appearance2.BackColor2 = System.Drawing.Color.Gray
        Appearance2.BackGradientStyle = Infragistics.Win.GradientStyle.VerticalBump
        Me.GrpOptionsShared.HeaderAppearance = Appearance2
        Me.GrpOptionsShared.Location = New System.Drawing.Point(12, 338)
        Me.GrpOptionsShared.Name = "GrpOptionsShared"
        Me.GrpOptionsShared.Size = New System.Drawing.Size(410, 128)
        Me.GrpOptionsShared.TabIndex = 19
        Me.GrpOptionsShared.Text = "Options des paramètres partagés"
        Me.GrpOptionsShared.ViewStyle = Infragistics.Win.Misc.GroupBoxViewStyle.Office2007
        '
        'Label1
        '
        Me.Label1.AutoSize = true
        Me.Label1.Location = New System.Drawing.Point(5, 49)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(135, 13)
        Me.Label1.TabIndex = 4
        Me.Label1.Text = "liste des groupes à importer"
        '
        'CkBoxGroupShared
        '
        Me.CkBoxGroupShared.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom)  _
            Or System.Windows.Forms.AnchorStyles.Left)  _
            Or System.Windows.Forms.AnchorStyles.Right),System.Windows.Forms.AnchorStyles)
        Me.CkBoxGroupShared.CheckOnClick = true
        Me.CkBoxGroupShared.FormattingEnabled = true
        Me.CkBoxGroupShared.Items.AddRange(New Object() {"Communs", "Cotes", "Dimension"})
        Me.CkBoxGroupShared.Location = New System.Drawing.Point(188, 49)
        Me.CkBoxGroupShared.Name = "CkBoxGroupShared"
        Me.CkBoxGroupShared.Size = New System.Drawing.Size(208, 64)
        Me.CkBoxGroupShared.TabIndex = 3
        Me.ToolTip.SetToolTip(Me.CkBoxGroupShared, "liste des groupes à importer")
        '
        'CkSharedParameter
        '
        Me.CkSharedParameter.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left)  _
            Or System.Windows.Forms.AnchorStyles.Right),System.Windows.Forms.AnchorStyles)
        Me.CkSharedParameter.Checked = true
        Me.CkSharedParameter.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CkSharedParameter.Location = New System.Drawing.Point(8, 21)
        Me.CkSharedParameter.Name = "CkSharedParameter"
        Me.CkSharedParameter.Size = New System.Drawing.Size(397, 22)
        Me.CkSharedParameter.TabIndex = 0
        Me.CkSharedParameter.Text = "Importe les paramètres partagés"
        Me.CkSharedParameter.UseVisualStyleBackColor = true
        '
        'GrpOptionsFamily
        '
        Me.GrpOptionsFamily.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left)  _
            Or System.Windows.Forms.AnchorStyles.Right),System.Windows.Forms.AnchorStyles)
        Appearance3.BackColor = System.Drawing.Color.Transparent
        Appearance3.BackColor2 = System.Drawing.Color.Transparent
        Me.GrpOptionsFamily.ContentAreaAppearance = Appearance3
        Me.GrpOptionsFamily.Controls.Add(Me.CkFamilyParameters)
        Appearance4.BackColor = System.Drawing.Color.FromArgb(CType(CType(224,Byte),Integer), CType(CType(224,Byte),Integer), CType(CType(224,Byte),Integer))
        Appearance4.BackColor2 = System.Drawing.Color.Gray
        Appearance4.BackGradientStyle = Infragistics.Win.GradientStyle.VerticalBump
        Me.GrpOptionsFamily.HeaderAppearance = Appearance4
        Me.GrpOptionsFamily.Location = New System.Drawing.Point(12, 182)
        Me.GrpOptionsFamily.Name = "GrpOptionsFamily"
        Me.GrpOptionsFamily.Size = New System.Drawing.Size(410, 150)
        Me.GrpOptionsFamily.TabIndex = 18
        Me.GrpOptionsFamily.Text = "Options des paramètres de famille"
        Me.GrpOptionsFamily.ViewStyle = Infragistics.Win.Misc.GroupBoxViewStyle.Office2007
        '
        'CkFamilyParameters
        '
        Me.CkFamilyParameters.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left)  _
            Or System.Windows.Forms.AnchorStyles.Right),System.Windows.Forms.AnchorStyles)
        Me.CkFamilyParameters.Checked = true
        Me.CkFamilyParameters.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CkFamilyParameters.Location = New System.Drawing.Point(8, 21)
        Me.CkFamilyParameters.Name = "CkFamilyParameters"
        Me.CkFamilyParameters.Size = New System.Drawing.Size(395, 22)
        Me.CkFamilyParameters.TabIndex = 1
        Me.CkFamilyParameters.Text = "Importe les paramètres de famille"
        Me.CkFamilyParameters.UseVisualStyleBackColor = true
        '
        'GrpFilesName
        '
        Me.GrpFilesName.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left)  _
            Or System.Windows.Forms.AnchorStyles.Right),System.Windows.Forms.AnchorStyles)
        Appearance5.BackColor = System.Drawing.Color.Transparent
        Appearance5.BackColor2 = System.Drawing.Color.Transparent
        Me.GrpFilesName.ContentAreaAppearance = Appearance5
        Me.GrpFilesName.Controls.Add(Me.LblFamilyFileName)
        Me.GrpFilesName.Controls.Add(Me.ChpFamilyFileName)
        Me.GrpFilesName.Controls.Add(Me.BtnSharedFileName)
        Me.GrpFilesName.Controls.Add(Me.BtnFamilyFileName)
        Me.GrpFilesName.Controls.Add(Me.ChpSharedFileName)
        Me.GrpFilesName.Controls.Add(Me.LblSharedFileName)
        Appearance6.BackColor = System.Drawing.Color.FromArgb(CType(CType(224,Byte),Integer), CType(CType(224,Byte),Integer), CType(CType(224,Byte),Integer))
        Appearance6.BackColor2 = System.Drawing.Color.Gray
        Appearance6.BackGradientStyle = Infragistics.Win.GradientStyle.VerticalBump
        Me.GrpFilesName.HeaderAppearance = Appearance6
        Me.GrpFilesName.Location = New System.Drawing.Point(12, 97)
        Me.GrpFilesName.Name = "GrpFilesName"
        Me.GrpFilesName.Size = New System.Drawing.Size(410, 79)
        Me.GrpFilesName.TabIndex = 17
        Me.GrpFilesName.Text = "Fichiers"
        Me.GrpFilesName.ViewStyle = Infragistics.Win.Misc.GroupBoxViewStyle.Office2007
        '
        'LblFamilyFileName
        '
        Me.LblFamilyFileName.AutoSize = true
        Me.LblFamilyFileName.Location = New System.Drawing.Point(5, 27)
        Me.LblFamilyFileName.Name = "LblFamilyFileName"
        Me.LblFamilyFileName.Size = New System.Drawing.Size(107, 13)
        Me.LblFamilyFileName.TabIndex = 2
        Me.LblFamilyFileName.Text = "Paramètres de famille"
        '
        'ChpFamilyFileName
        '
        Me.ChpFamilyFileName.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left)  _
            Or System.Windows.Forms.AnchorStyles.Right),System.Windows.Forms.AnchorStyles)
        Me.ChpFamilyFileName.Location = New System.Drawing.Point(118, 24)
        Me.ChpFamilyFileName.Name = "ChpFamilyFileName"
        Me.ChpFamilyFileName.Size = New System.Drawing.Size(244, 20)
        Me.ChpFamilyFileName.TabIndex = 3
        Me.ToolTip.SetToolTip(Me.ChpFamilyFileName, "Nom du fichier de paramètres de famille")
        '
        'BtnSharedFileName
        '
        Me.BtnSharedFileName.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right),System.Windows.Forms.AnchorStyles)
        Me.BtnSharedFileName.Image = CType(resources.GetObject("BtnSharedFileName.Image"),System.Drawing.Image)
        Me.BtnSharedFileName.Location = New System.Drawing.Point(368, 50)
        Me.BtnSharedFileName.Name = "BtnSharedFileName"
        Me.BtnSharedFileName.Size = New System.Drawing.Size(37, 20)
        Me.BtnSharedFileName.TabIndex = 7
        Me.BtnSharedFileName.UseVisualStyleBackColor = true
        '
        'BtnFamilyFileName
        '
        Me.BtnFamilyFileName.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right),System.Windows.Forms.AnchorStyles)
        Me.BtnFamilyFileName.Image = CType(resources.GetObject("BtnFamilyFileName.Image"),System.Drawing.Image)
        Me.BtnFamilyFileName.Location = New System.Drawing.Point(368, 24)
        Me.BtnFamilyFileName.Name = "BtnFamilyFileName"
        Me.BtnFamilyFileName.Size = New System.Drawing.Size(37, 20)
        Me.BtnFamilyFileName.TabIndex = 4
        Me.BtnFamilyFileName.UseVisualStyleBackColor = true
        '
        'ChpSharedFileName
        '
        Me.ChpSharedFileName.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left)  _
            Or System.Windows.Forms.AnchorStyles.Right),System.Windows.Forms.AnchorStyles)
        Me.ChpSharedFileName.Location = New System.Drawing.Point(118, 50)
        Me.ChpSharedFileName.Name = "ChpSharedFileName"
        Me.ChpSharedFileName.Size = New System.Drawing.Size(244, 20)
        Me.ChpSharedFileName.TabIndex = 6
        Me.ToolTip.SetToolTip(Me.ChpSharedFileName, "Nom du fichier de paramètres partagés")
        '
        'LblSharedFileName
        '
        Me.LblSharedFileName.AutoSize = true
        Me.LblSharedFileName.Location = New System.Drawing.Point(5, 53)
        Me.LblSharedFileName.Name = "LblSharedFileName"
        Me.LblSharedFileName.Size = New System.Drawing.Size(104, 13)
        Me.LblSharedFileName.TabIndex = 5
        Me.LblSharedFileName.Text = "Paramètres partagés"
        '
        'GrpFolders
        '
        Me.GrpFolders.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left)  _
            Or System.Windows.Forms.AnchorStyles.Right),System.Windows.Forms.AnchorStyles)
        Appearance7.BackColor = System.Drawing.Color.Transparent
        Appearance7.BackColor2 = System.Drawing.Color.Transparent
        Me.GrpFolders.ContentAreaAppearance = Appearance7
        Me.GrpFolders.Controls.Add(Me.LblParameters)
        Me.GrpFolders.Controls.Add(Me.ChpParametersFolder)
        Me.GrpFolders.Controls.Add(Me.BtnFamilles)
        Me.GrpFolders.Controls.Add(Me.BtnFindParameters)
        Me.GrpFolders.Controls.Add(Me.ChpFamillyFolder)
        Me.GrpFolders.Controls.Add(Me.LblFamille)
        Appearance8.BackColor = System.Drawing.Color.FromArgb(CType(CType(224,Byte),Integer), CType(CType(224,Byte),Integer), CType(CType(224,Byte),Integer))
        Appearance8.BackColor2 = System.Drawing.Color.Gray
        Appearance8.BackGradientStyle = Infragistics.Win.GradientStyle.VerticalBump
        Me.GrpFolders.HeaderAppearance = Appearance8
        Me.GrpFolders.Location = New System.Drawing.Point(12, 12)
        Me.GrpFolders.Name = "GrpFolders"
        Me.GrpFolders.Size = New System.Drawing.Size(410, 79)
        Me.GrpFolders.TabIndex = 16
        Me.GrpFolders.Text = "Dossier"
        Me.GrpFolders.ViewStyle = Infragistics.Win.Misc.GroupBoxViewStyle.Office2007
        '
        'LblParameters
        '
        Me.LblParameters.AutoSize = true
        Me.LblParameters.Location = New System.Drawing.Point(5, 27)
        Me.LblParameters.Name = "LblParameters"
        Me.LblParameters.Size = New System.Drawing.Size(60, 13)
        Me.LblParameters.TabIndex = 2
        Me.LblParameters.Text = "Paramètres"
        '
        'ChpParametersFolder
        '
        Me.ChpParametersFolder.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left)  _
            Or System.Windows.Forms.AnchorStyles.Right),System.Windows.Forms.AnchorStyles)
        Me.ChpParametersFolder.BackColor = System.Drawing.SystemColors.Window
        Me.ChpParametersFolder.Location = New System.Drawing.Point(118, 24)
        Me.ChpParametersFolder.Name = "ChpParametersFolder"
        Me.ChpParametersFolder.Size = New System.Drawing.Size(244, 20)
        Me.ChpParametersFolder.TabIndex = 3
        Me.ToolTip.SetToolTip(Me.ChpParametersFolder, "Dossier contenant le fichier des paramètres de familles et le fichier des paramèt"& _ 
        "res partagés à importer")
        '
        'BtnFamilles
        '
        Me.BtnFamilles.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right),System.Windows.Forms.AnchorStyles)
        Me.BtnFamilles.Image = CType(resources.GetObject("BtnFamilles.Image"),System.Drawing.Image)
        Me.BtnFamilles.Location = New System.Drawing.Point(368, 50)
        Me.BtnFamilles.Name = "BtnFamilles"
        Me.BtnFamilles.Size = New System.Drawing.Size(37, 20)
        Me.BtnFamilles.TabIndex = 7
        Me.BtnFamilles.UseVisualStyleBackColor = true
        '
        'BtnFindParameters
        '
        Me.BtnFindParameters.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right),System.Windows.Forms.AnchorStyles)
        Me.BtnFindParameters.Image = CType(resources.GetObject("BtnFindParameters.Image"),System.Drawing.Image)
        Me.BtnFindParameters.Location = New System.Drawing.Point(368, 24)
        Me.BtnFindParameters.Name = "BtnFindParameters"
        Me.BtnFindParameters.Size = New System.Drawing.Size(37, 20)
        Me.BtnFindParameters.TabIndex = 4
        Me.BtnFindParameters.UseVisualStyleBackColor = true
        '
        'ChpFamillyFolder
        '
        Me.ChpFamillyFolder.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left)  _
            Or System.Windows.Forms.AnchorStyles.Right),System.Windows.Forms.AnchorStyles)
        Me.ChpFamillyFolder.Location = New System.Drawing.Point(118, 50)
        Me.ChpFamillyFolder.Name = "ChpFamillyFolder"
        Me.ChpFamillyFolder.Size = New System.Drawing.Size(244, 20)
        Me.ChpFamillyFolder.TabIndex = 6
        Me.ToolTip.SetToolTip(Me.ChpFamillyFolder, "Dossier contenant les fichiers familles (rfa) dont les paramètres doivent être im"& _ 
        "portés")
        '
        'LblFamille
        '
        Me.LblFamille.AutoSize = true
        Me.LblFamille.Location = New System.Drawing.Point(5, 53)
        Me.LblFamille.Name = "LblFamille"
        Me.LblFamille.Size = New System.Drawing.Size(44, 13)
        Me.LblFamille.TabIndex = 5
        Me.LblFamille.Text = "Familles"
        '
        'BtnAppliquer
        '
        Me.BtnAppliquer.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right),System.Windows.Forms.AnchorStyles)
        Me.BtnAppliquer.Location = New System.Drawing.Point(216, 471)
        Me.BtnAppliquer.Name = "BtnAppliquer"
        Me.BtnAppliquer.Size = New System.Drawing.Size(100, 28)
        Me.BtnAppliquer.TabIndex = 15
        Me.BtnAppliquer.Text = "Appliquer"
        Me.BtnAppliquer.UseVisualStyleBackColor = true
        '
        'BtnCancel
        '
        Me.BtnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left),System.Windows.Forms.AnchorStyles)
        Me.BtnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.BtnCancel.Location = New System.Drawing.Point(12, 471)
        Me.BtnCancel.Name = "BtnCancel"
        Me.BtnCancel.Size = New System.Drawing.Size(100, 28)
        Me.BtnCancel.TabIndex = 14
        Me.BtnCancel.Text = "Annuler"
        Me.BtnCancel.UseVisualStyleBackColor = true
        '
        'BtnOk
        '
        Me.BtnOk.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right),System.Windows.Forms.AnchorStyles)
        Me.BtnOk.Location = New System.Drawing.Point(322, 471)
        Me.BtnOk.Name = "BtnOk"
        Me.BtnOk.Size = New System.Drawing.Size(100, 28)
        Me.BtnOk.TabIndex = 13
        Me.BtnOk.Text = "Ok"
        Me.BtnOk.UseVisualStyleBackColor = true
        '
        'OpenFileDialog
        '
        Me.OpenFileDialog.FileName = "OpenFileDialog1"
        '
        'CFAddParameter
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6!, 13!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.BtnCancel
        Me.ClientSize = New System.Drawing.Size(434, 512)
        Me.Controls.Add(Me.GrpOptionsShared)
        Me.Controls.Add(Me.GrpOptionsFamily)
        Me.Controls.Add(Me.GrpFilesName)
        Me.Controls.Add(Me.GrpFolders)
        Me.Controls.Add(Me.BtnAppliquer)
        Me.Controls.Add(Me.BtnCancel)
        Me.Controls.Add(Me.BtnOk)
        Me.Icon = CType(resources.GetObject("$this.Icon"),System.Drawing.Icon)
        Me.MaximumSize = New System.Drawing.Size(600, 700)
        Me.MinimumSize = New System.Drawing.Size(450, 550)
        Me.Name = "CFAddParameter"
        Me.Text = "Importe des paramètres dans une famille ou familles"
        CType(Me.GrpOptionsShared,System.ComponentModel.ISupportInitialize).EndInit
        Me.GrpOptionsShared.ResumeLayout(false)
        Me.GrpOptionsShared.PerformLayout
        CType(Me.GrpOptionsFamily,System.ComponentModel.ISupportInitialize).EndInit
        Me.GrpOptionsFamily.ResumeLayout(false)
        CType(Me.GrpFilesName,System.ComponentModel.ISupportInitialize).EndInit
        Me.GrpFilesName.ResumeLayout(false)
        Me.GrpFilesName.PerformLayout
        CType(Me.GrpFolders,System.ComponentModel.ISupportInitialize).EndInit
        Me.GrpFolders.ResumeLayout(false)
        Me.GrpFolders.PerformLayout
        Me.ResumeLayout(false)

End Sub
    Friend WithEvents GrpOptionsShared As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents CkSharedParameter As System.Windows.Forms.CheckBox
    Friend WithEvents GrpOptionsFamily As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents CkFamilyParameters As System.Windows.Forms.CheckBox
    Friend WithEvents GrpFilesName As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents LblFamilyFileName As System.Windows.Forms.Label
    Friend WithEvents ChpFamilyFileName As System.Windows.Forms.TextBox
    Friend WithEvents BtnSharedFileName As System.Windows.Forms.Button
    Friend WithEvents BtnFamilyFileName As System.Windows.Forms.Button
    Friend WithEvents ChpSharedFileName As System.Windows.Forms.TextBox
    Friend WithEvents LblSharedFileName As System.Windows.Forms.Label
    Friend WithEvents GrpFolders As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents LblParameters As System.Windows.Forms.Label
    Friend WithEvents ChpParametersFolder As System.Windows.Forms.TextBox
    Friend WithEvents BtnFamilles As System.Windows.Forms.Button
    Friend WithEvents BtnFindParameters As System.Windows.Forms.Button
    Friend WithEvents ChpFamillyFolder As System.Windows.Forms.TextBox
    Friend WithEvents LblFamille As System.Windows.Forms.Label
    Friend WithEvents BtnAppliquer As System.Windows.Forms.Button
    Friend WithEvents BtnCancel As System.Windows.Forms.Button
    Friend WithEvents BtnOk As System.Windows.Forms.Button
    Friend WithEvents FolderBrowserDialog As System.Windows.Forms.FolderBrowserDialog
    Friend WithEvents ToolTip As System.Windows.Forms.ToolTip
    Friend WithEvents OpenFileDialog As System.Windows.Forms.OpenFileDialog
    Friend WithEvents CkBoxGroupShared As System.Windows.Forms.CheckedListBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
End Class
End Namespace
