<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class CFInitUsers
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(CFInitUsers))
        Me.Panel_Button = New System.Windows.Forms.Panel()
        Me.BtnOk = New System.Windows.Forms.Button()
        Me.Panel_Settings = New System.Windows.Forms.Panel()
        Me.LblStatus = New System.Windows.Forms.Label()
        Me.CkWriteGabarit = New System.Windows.Forms.CheckBox()
        Me.CheckedListBoxVersions = New Dravetix.Win.Controls.CheckedListBoxSelectAll()
        Me.BtnCopyLmToCU = New System.Windows.Forms.Button()
        Me.LabelLine = New System.Windows.Forms.Label()
        Me.ToolTip = New System.Windows.Forms.ToolTip(Me.components)
        Me.Panel_Button.SuspendLayout()
        Me.Panel_Settings.SuspendLayout()
        Me.SuspendLayout()
        '
        'Panel_Button
        '
        Me.Panel_Button.Controls.Add(Me.LabelLine)
        Me.Panel_Button.Controls.Add(Me.BtnOk)
        Me.Panel_Button.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel_Button.Location = New System.Drawing.Point(0, 192)
        Me.Panel_Button.Name = "Panel_Button"
        Me.Panel_Button.Size = New System.Drawing.Size(334, 52)
        Me.Panel_Button.TabIndex = 5
        '
        'BtnOk
        '
        Me.BtnOk.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BtnOk.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.BtnOk.Location = New System.Drawing.Point(222, 10)
        Me.BtnOk.Name = "BtnOk"
        Me.BtnOk.Size = New System.Drawing.Size(100, 30)
        Me.BtnOk.TabIndex = 0
        Me.BtnOk.Text = "Fermer"
        Me.ToolTip.SetToolTip(Me.BtnOk, "Fermer")
        Me.BtnOk.UseVisualStyleBackColor = True
        '
        'Panel_Settings
        '
        Me.Panel_Settings.Controls.Add(Me.LblStatus)
        Me.Panel_Settings.Controls.Add(Me.CkWriteGabarit)
        Me.Panel_Settings.Controls.Add(Me.CheckedListBoxVersions)
        Me.Panel_Settings.Controls.Add(Me.BtnCopyLmToCU)
        Me.Panel_Settings.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel_Settings.Location = New System.Drawing.Point(0, 0)
        Me.Panel_Settings.Name = "Panel_Settings"
        Me.Panel_Settings.Size = New System.Drawing.Size(334, 244)
        Me.Panel_Settings.TabIndex = 4
        '
        'LblStatus
        '
        Me.LblStatus.BackColor = System.Drawing.Color.White
        Me.LblStatus.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.LblStatus.Location = New System.Drawing.Point(170, 41)
        Me.LblStatus.Name = "LblStatus"
        Me.LblStatus.Size = New System.Drawing.Size(152, 124)
        Me.LblStatus.TabIndex = 3
        Me.LblStatus.Text = "-"
        Me.ToolTip.SetToolTip(Me.LblStatus, "Status")
        '
        'CkWriteGabarit
        '
        Me.CkWriteGabarit.AutoSize = True
        Me.CkWriteGabarit.Checked = True
        Me.CkWriteGabarit.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CkWriteGabarit.Location = New System.Drawing.Point(12, 169)
        Me.CkWriteGabarit.Name = "CkWriteGabarit"
        Me.CkWriteGabarit.Size = New System.Drawing.Size(152, 17)
        Me.CkWriteGabarit.TabIndex = 2
        Me.CkWriteGabarit.Text = "Inclure les Gabarits Dravetix"
        Me.ToolTip.SetToolTip(Me.CkWriteGabarit, "Inclure les gabarits Dravetix dans Revit.ini")
        Me.CkWriteGabarit.UseVisualStyleBackColor = True
        '
        'CheckedListBoxVersions
        '
        Me.CheckedListBoxVersions.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CheckedListBoxVersions.CheckOnClick = True
        Me.CheckedListBoxVersions.FormattingEnabled = True
        Me.CheckedListBoxVersions.Items.AddRange(New Object() {"Sélectionne Tout", "Sélectionne Tout", "electionne Tout", "Selectionne tout"})
        Me.CheckedListBoxVersions.Location = New System.Drawing.Point(12, 41)
        Me.CheckedListBoxVersions.Name = "CheckedListBoxVersions"
        Me.CheckedListBoxVersions.Size = New System.Drawing.Size(152, 124)
        Me.CheckedListBoxVersions.TabIndex = 1
        Me.ToolTip.SetToolTip(Me.CheckedListBoxVersions, "Sélectionnez les versions à initialiser ...")
        '
        'BtnCopyLmToCU
        '
        Me.BtnCopyLmToCU.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BtnCopyLmToCU.Location = New System.Drawing.Point(12, 12)
        Me.BtnCopyLmToCU.Name = "BtnCopyLmToCU"
        Me.BtnCopyLmToCU.Size = New System.Drawing.Size(310, 23)
        Me.BtnCopyLmToCU.TabIndex = 0
        Me.BtnCopyLmToCU.Text = "Initialise les paramètres par défaut"
        Me.ToolTip.SetToolTip(Me.BtnCopyLmToCU, "Initialise les paramètres par défaut des versions sélectionnées ...")
        Me.BtnCopyLmToCU.UseVisualStyleBackColor = True
        '
        'LabelLine
        '
        Me.LabelLine.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.LabelLine.Dock = System.Windows.Forms.DockStyle.Top
        Me.LabelLine.Location = New System.Drawing.Point(0, 0)
        Me.LabelLine.Margin = New System.Windows.Forms.Padding(0)
        Me.LabelLine.Name = "LabelLine"
        Me.LabelLine.Padding = New System.Windows.Forms.Padding(5, 0, 5, 0)
        Me.LabelLine.Size = New System.Drawing.Size(334, 2)
        Me.LabelLine.TabIndex = 1
        '
        'CFInitUsers
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(334, 244)
        Me.Controls.Add(Me.Panel_Button)
        Me.Controls.Add(Me.Panel_Settings)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "CFInitUsers"
        Me.Text = "Initalise les Utilisateurs"
        Me.Panel_Button.ResumeLayout(False)
        Me.Panel_Settings.ResumeLayout(False)
        Me.Panel_Settings.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Panel_Button As System.Windows.Forms.Panel
    Friend WithEvents BtnOk As System.Windows.Forms.Button
    Friend WithEvents Panel_Settings As System.Windows.Forms.Panel
    Friend WithEvents BtnCopyLmToCU As System.Windows.Forms.Button
    Friend WithEvents CheckedListBoxVersions As Dravetix.Win.Controls.CheckedListBoxSelectAll
    Friend WithEvents CkWriteGabarit As System.Windows.Forms.CheckBox
    Friend WithEvents LblStatus As System.Windows.Forms.Label
    Friend WithEvents LabelLine As System.Windows.Forms.Label
    Friend WithEvents ToolTip As System.Windows.Forms.ToolTip
End Class
