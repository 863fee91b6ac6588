<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class CFFolderDialogue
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(CFFolderDialogue))
        Dim Appearance4 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance14 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance9 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Me.BtnCancel = New System.Windows.Forms.Button()
        Me.LblParameters = New System.Windows.Forms.Label()
        Me.ChpParametersFolder = New System.Windows.Forms.TextBox()
        Me.BtnFindParameters = New System.Windows.Forms.Button()
        Me.BtnFamilles = New System.Windows.Forms.Button()
        Me.ChpFamillesFolder = New System.Windows.Forms.TextBox()
        Me.LblFamilles = New System.Windows.Forms.Label()
        Me.FolderBrowserDialog = New System.Windows.Forms.FolderBrowserDialog()
        Me.BtnOk = New System.Windows.Forms.Button()
        Me.BtnAppliquer = New System.Windows.Forms.Button()
        Me.ToolTip = New System.Windows.Forms.ToolTip(Me.components)
        Me.ChpFamilyFileName = New System.Windows.Forms.TextBox()
        Me.BtnSharedFileName = New System.Windows.Forms.Button()
        Me.BtnFamilyFileName = New System.Windows.Forms.Button()
        Me.ChpSharedFileName = New System.Windows.Forms.TextBox()
        Me.GrpDossiers = New Infragistics.Win.Misc.UltraGroupBox()
        Me.UltraGroupBox1 = New Infragistics.Win.Misc.UltraGroupBox()
        Me.LblFamilyFileName = New System.Windows.Forms.Label()
        Me.LblSharedFileName = New System.Windows.Forms.Label()
        Me.OpenFileDialog = New System.Windows.Forms.OpenFileDialog()
        CType(Me.GrpDossiers, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GrpDossiers.SuspendLayout()
        CType(Me.UltraGroupBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraGroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'BtnCancel
        '
        Me.BtnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.BtnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.BtnCancel.Location = New System.Drawing.Point(12, 182)
        Me.BtnCancel.Name = "BtnCancel"
        Me.BtnCancel.Size = New System.Drawing.Size(100, 28)
        Me.BtnCancel.TabIndex = 1
        Me.BtnCancel.Text = "Annuler"
        Me.ToolTip.SetToolTip(Me.BtnCancel, "Annuler")
        Me.BtnCancel.UseVisualStyleBackColor = True
        '
        'LblParameters
        '
        Me.LblParameters.AutoSize = True
        Me.LblParameters.Location = New System.Drawing.Point(5, 27)
        Me.LblParameters.Name = "LblParameters"
        Me.LblParameters.Size = New System.Drawing.Size(60, 13)
        Me.LblParameters.TabIndex = 0
        Me.LblParameters.Text = "Paramètres"
        '
        'ChpParametersFolder
        '
        Me.ChpParametersFolder.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ChpParametersFolder.Location = New System.Drawing.Point(71, 24)
        Me.ChpParametersFolder.Name = "ChpParametersFolder"
        Me.ChpParametersFolder.Size = New System.Drawing.Size(294, 20)
        Me.ChpParametersFolder.TabIndex = 1
        Me.ToolTip.SetToolTip(Me.ChpParametersFolder, "Emplacement des fichiers Paramètres")
        '
        'BtnFindParameters
        '
        Me.BtnFindParameters.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BtnFindParameters.Image = CType(resources.GetObject("BtnFindParameters.Image"), System.Drawing.Image)
        Me.BtnFindParameters.Location = New System.Drawing.Point(371, 24)
        Me.BtnFindParameters.Name = "BtnFindParameters"
        Me.BtnFindParameters.Size = New System.Drawing.Size(37, 20)
        Me.BtnFindParameters.TabIndex = 2
        Me.ToolTip.SetToolTip(Me.BtnFindParameters, "Recherche le dossier des fichiers Paramètres")
        Me.BtnFindParameters.UseVisualStyleBackColor = True
        '
        'BtnFamilles
        '
        Me.BtnFamilles.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BtnFamilles.Image = CType(resources.GetObject("BtnFamilles.Image"), System.Drawing.Image)
        Me.BtnFamilles.Location = New System.Drawing.Point(371, 50)
        Me.BtnFamilles.Name = "BtnFamilles"
        Me.BtnFamilles.Size = New System.Drawing.Size(37, 20)
        Me.BtnFamilles.TabIndex = 5
        Me.ToolTip.SetToolTip(Me.BtnFamilles, "Recherche le dossier des fichiers contenant les Familles")
        Me.BtnFamilles.UseVisualStyleBackColor = True
        '
        'ChpFamillesFolder
        '
        Me.ChpFamillesFolder.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ChpFamillesFolder.Location = New System.Drawing.Point(71, 50)
        Me.ChpFamillesFolder.Name = "ChpFamillesFolder"
        Me.ChpFamillesFolder.Size = New System.Drawing.Size(294, 20)
        Me.ChpFamillesFolder.TabIndex = 4
        Me.ToolTip.SetToolTip(Me.ChpFamillesFolder, "Emplacement des fichiers Familles")
        '
        'LblFamilles
        '
        Me.LblFamilles.AutoSize = True
        Me.LblFamilles.Location = New System.Drawing.Point(5, 53)
        Me.LblFamilles.Name = "LblFamilles"
        Me.LblFamilles.Size = New System.Drawing.Size(44, 13)
        Me.LblFamilles.TabIndex = 3
        Me.LblFamilles.Text = "Familles"
        '
        'BtnOk
        '
        Me.BtnOk.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BtnOk.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.BtnOk.Location = New System.Drawing.Point(325, 182)
        Me.BtnOk.Name = "BtnOk"
        Me.BtnOk.Size = New System.Drawing.Size(100, 28)
        Me.BtnOk.TabIndex = 0
        Me.BtnOk.Text = "Ok"
        Me.ToolTip.SetToolTip(Me.BtnOk, "Appliquer les valeurs et Fermer")
        Me.BtnOk.UseVisualStyleBackColor = True
        '
        'BtnAppliquer
        '
        Me.BtnAppliquer.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BtnAppliquer.Location = New System.Drawing.Point(219, 182)
        Me.BtnAppliquer.Name = "BtnAppliquer"
        Me.BtnAppliquer.Size = New System.Drawing.Size(100, 28)
        Me.BtnAppliquer.TabIndex = 4
        Me.BtnAppliquer.Text = "Appliquer"
        Me.ToolTip.SetToolTip(Me.BtnAppliquer, "Appliquer les valeurs")
        Me.BtnAppliquer.UseVisualStyleBackColor = True
        '
        'ChpFamilyFileName
        '
        Me.ChpFamilyFileName.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ChpFamilyFileName.Location = New System.Drawing.Point(118, 24)
        Me.ChpFamilyFileName.Name = "ChpFamilyFileName"
        Me.ChpFamilyFileName.Size = New System.Drawing.Size(247, 20)
        Me.ChpFamilyFileName.TabIndex = 1
        Me.ToolTip.SetToolTip(Me.ChpFamilyFileName, "Nom du fichier de paramètres de Famille")
        '
        'BtnSharedFileName
        '
        Me.BtnSharedFileName.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BtnSharedFileName.Image = CType(resources.GetObject("BtnSharedFileName.Image"), System.Drawing.Image)
        Me.BtnSharedFileName.Location = New System.Drawing.Point(371, 50)
        Me.BtnSharedFileName.Name = "BtnSharedFileName"
        Me.BtnSharedFileName.Size = New System.Drawing.Size(37, 20)
        Me.BtnSharedFileName.TabIndex = 5
        Me.ToolTip.SetToolTip(Me.BtnSharedFileName, "Recherche le fichier de paramètres Partagés")
        Me.BtnSharedFileName.UseVisualStyleBackColor = True
        '
        'BtnFamilyFileName
        '
        Me.BtnFamilyFileName.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BtnFamilyFileName.Image = CType(resources.GetObject("BtnFamilyFileName.Image"), System.Drawing.Image)
        Me.BtnFamilyFileName.Location = New System.Drawing.Point(371, 24)
        Me.BtnFamilyFileName.Name = "BtnFamilyFileName"
        Me.BtnFamilyFileName.Size = New System.Drawing.Size(37, 20)
        Me.BtnFamilyFileName.TabIndex = 2
        Me.ToolTip.SetToolTip(Me.BtnFamilyFileName, "Recherche le fichier de paramètres de Famille")
        Me.BtnFamilyFileName.UseVisualStyleBackColor = True
        '
        'ChpSharedFileName
        '
        Me.ChpSharedFileName.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ChpSharedFileName.Location = New System.Drawing.Point(118, 50)
        Me.ChpSharedFileName.Name = "ChpSharedFileName"
        Me.ChpSharedFileName.Size = New System.Drawing.Size(247, 20)
        Me.ChpSharedFileName.TabIndex = 4
        Me.ToolTip.SetToolTip(Me.ChpSharedFileName, "Nom du fichier de paramètres Partagé")
        '
        'GrpDossiers
        '
        Me.GrpDossiers.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance4.BackColor = System.Drawing.Color.Transparent
        Appearance4.BackColor2 = System.Drawing.Color.Transparent
        Me.GrpDossiers.ContentAreaAppearance = Appearance4
        Me.GrpDossiers.Controls.Add(Me.LblParameters)
        Me.GrpDossiers.Controls.Add(Me.ChpParametersFolder)
        Me.GrpDossiers.Controls.Add(Me.BtnFamilles)
        Me.GrpDossiers.Controls.Add(Me.BtnFindParameters)
        Me.GrpDossiers.Controls.Add(Me.ChpFamillesFolder)
        Me.GrpDossiers.Controls.Add(Me.LblFamilles)
        Appearance1.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Appearance1.BackColor2 = System.Drawing.Color.Gray
        Appearance1.BackGradientStyle = Infragistics.Win.GradientStyle.GlassTop50
        Me.GrpDossiers.HeaderAppearance = Appearance1
        Me.GrpDossiers.Location = New System.Drawing.Point(12, 12)
        Me.GrpDossiers.Name = "GrpDossiers"
        Me.GrpDossiers.Size = New System.Drawing.Size(413, 79)
        Me.GrpDossiers.TabIndex = 2
        Me.GrpDossiers.Text = "Dossier"
        Me.GrpDossiers.ViewStyle = Infragistics.Win.Misc.GroupBoxViewStyle.Office2007
        '
        'UltraGroupBox1
        '
        Me.UltraGroupBox1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance14.BackColor = System.Drawing.Color.Transparent
        Appearance14.BackColor2 = System.Drawing.Color.Transparent
        Me.UltraGroupBox1.ContentAreaAppearance = Appearance14
        Me.UltraGroupBox1.Controls.Add(Me.LblFamilyFileName)
        Me.UltraGroupBox1.Controls.Add(Me.ChpFamilyFileName)
        Me.UltraGroupBox1.Controls.Add(Me.BtnSharedFileName)
        Me.UltraGroupBox1.Controls.Add(Me.BtnFamilyFileName)
        Me.UltraGroupBox1.Controls.Add(Me.ChpSharedFileName)
        Me.UltraGroupBox1.Controls.Add(Me.LblSharedFileName)
        Appearance9.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Appearance9.BackColor2 = System.Drawing.Color.Gray
        Appearance9.BackGradientStyle = Infragistics.Win.GradientStyle.GlassTop50
        Me.UltraGroupBox1.HeaderAppearance = Appearance9
        Me.UltraGroupBox1.Location = New System.Drawing.Point(12, 97)
        Me.UltraGroupBox1.Name = "UltraGroupBox1"
        Me.UltraGroupBox1.Size = New System.Drawing.Size(413, 79)
        Me.UltraGroupBox1.TabIndex = 3
        Me.UltraGroupBox1.Text = "Fichiers"
        Me.UltraGroupBox1.ViewStyle = Infragistics.Win.Misc.GroupBoxViewStyle.Office2007
        '
        'LblFamilyFileName
        '
        Me.LblFamilyFileName.AutoSize = True
        Me.LblFamilyFileName.Location = New System.Drawing.Point(5, 27)
        Me.LblFamilyFileName.Name = "LblFamilyFileName"
        Me.LblFamilyFileName.Size = New System.Drawing.Size(107, 13)
        Me.LblFamilyFileName.TabIndex = 0
        Me.LblFamilyFileName.Text = "Paramètres de famille"
        '
        'LblSharedFileName
        '
        Me.LblSharedFileName.AutoSize = True
        Me.LblSharedFileName.Location = New System.Drawing.Point(5, 53)
        Me.LblSharedFileName.Name = "LblSharedFileName"
        Me.LblSharedFileName.Size = New System.Drawing.Size(104, 13)
        Me.LblSharedFileName.TabIndex = 3
        Me.LblSharedFileName.Text = "Paramètres partagés"
        '
        'OpenFileDialog
        '
        Me.OpenFileDialog.FileName = "OpenFileDialog1"
        '
        'CFFolderDialogue
        '
        Me.AcceptButton = Me.BtnOk
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.BtnCancel
        Me.ClientSize = New System.Drawing.Size(434, 221)
        Me.Controls.Add(Me.UltraGroupBox1)
        Me.Controls.Add(Me.GrpDossiers)
        Me.Controls.Add(Me.BtnAppliquer)
        Me.Controls.Add(Me.BtnCancel)
        Me.Controls.Add(Me.BtnOk)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MaximumSize = New System.Drawing.Size(1000, 260)
        Me.MinimizeBox = False
        Me.MinimumSize = New System.Drawing.Size(450, 260)
        Me.Name = "CFFolderDialogue"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Dossiers des fichiers Auto-Paramètres"
        CType(Me.GrpDossiers, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GrpDossiers.ResumeLayout(False)
        Me.GrpDossiers.PerformLayout()
        CType(Me.UltraGroupBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraGroupBox1.ResumeLayout(False)
        Me.UltraGroupBox1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents BtnCancel As System.Windows.Forms.Button
    Friend WithEvents LblParameters As System.Windows.Forms.Label
    Friend WithEvents ChpParametersFolder As System.Windows.Forms.TextBox
    Friend WithEvents BtnFindParameters As System.Windows.Forms.Button
    Friend WithEvents BtnFamilles As System.Windows.Forms.Button
    Friend WithEvents ChpFamillesFolder As System.Windows.Forms.TextBox
    Friend WithEvents LblFamilles As System.Windows.Forms.Label
    Friend WithEvents FolderBrowserDialog As System.Windows.Forms.FolderBrowserDialog
    Friend WithEvents BtnOk As System.Windows.Forms.Button
    Friend WithEvents BtnAppliquer As System.Windows.Forms.Button
    Friend WithEvents ToolTip As System.Windows.Forms.ToolTip
    Friend WithEvents GrpDossiers As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents UltraGroupBox1 As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents LblFamilyFileName As System.Windows.Forms.Label
    Friend WithEvents ChpFamilyFileName As System.Windows.Forms.TextBox
    Friend WithEvents BtnSharedFileName As System.Windows.Forms.Button
    Friend WithEvents BtnFamilyFileName As System.Windows.Forms.Button
    Friend WithEvents ChpSharedFileName As System.Windows.Forms.TextBox
    Friend WithEvents LblSharedFileName As System.Windows.Forms.Label
    Friend WithEvents OpenFileDialog As System.Windows.Forms.OpenFileDialog
End Class
