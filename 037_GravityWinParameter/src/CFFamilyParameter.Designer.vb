<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class CFFamilyParameter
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
        Me.Grp_UnionsMaybe = New Infragistics.Win.Misc.UltraGroupBox()
        Me.Chp_UnionsMaybe_Value = New System.Windows.Forms.TextBox()
        Me.Chp_UnionsMaybe_Formula = New System.Windows.Forms.TextBox()
        Me.Cbk_UnionMayBe = New System.Windows.Forms.CheckedListBox()
        Me.BtnCancel = New System.Windows.Forms.Button()
        Me.BtnOk = New System.Windows.Forms.Button()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.Grp_Table_Dim = New Infragistics.Win.Misc.UltraGroupBox()
        Me.Lbx_TableDim = New System.Windows.Forms.ListBox()
        Me.Chp_TableDim_Value = New System.Windows.Forms.TextBox()
        Me.Chp_TableDim_Formula = New System.Windows.Forms.TextBox()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        CType(Me.Grp_UnionsMaybe, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Grp_UnionsMaybe.SuspendLayout()
        Me.Panel1.SuspendLayout()
        CType(Me.Grp_Table_Dim, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Grp_Table_Dim.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.SuspendLayout()
        '
        'Grp_UnionsMaybe
        '
        Me.Grp_UnionsMaybe.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance1.BackColor = System.Drawing.Color.Transparent
        Appearance1.BackColor2 = System.Drawing.Color.Transparent
        Me.Grp_UnionsMaybe.ContentAreaAppearance = Appearance1
        Me.Grp_UnionsMaybe.Controls.Add(Me.Chp_UnionsMaybe_Value)
        Me.Grp_UnionsMaybe.Controls.Add(Me.Chp_UnionsMaybe_Formula)
        Me.Grp_UnionsMaybe.Controls.Add(Me.Cbk_UnionMayBe)
        Appearance4.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Appearance4.BackColor2 = System.Drawing.Color.Gray
        Appearance4.BackGradientStyle = Infragistics.Win.GradientStyle.BackwardDiagonal
        Me.Grp_UnionsMaybe.HeaderAppearance = Appearance4
        Me.Grp_UnionsMaybe.Location = New System.Drawing.Point(3, 3)
        Me.Grp_UnionsMaybe.Name = "Grp_UnionsMaybe"
        Me.Grp_UnionsMaybe.Size = New System.Drawing.Size(478, 133)
        Me.Grp_UnionsMaybe.TabIndex = 2
        Me.Grp_UnionsMaybe.Text = "Paramètre global Type d'union ( UnionsMayBe )"
        Me.Grp_UnionsMaybe.ViewStyle = Infragistics.Win.Misc.GroupBoxViewStyle.Excel2007
        '
        'Chp_UnionsMaybe_Value
        '
        Me.Chp_UnionsMaybe_Value.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Chp_UnionsMaybe_Value.BackColor = System.Drawing.Color.White
        Me.Chp_UnionsMaybe_Value.Location = New System.Drawing.Point(404, 106)
        Me.Chp_UnionsMaybe_Value.Name = "Chp_UnionsMaybe_Value"
        Me.Chp_UnionsMaybe_Value.ReadOnly = True
        Me.Chp_UnionsMaybe_Value.Size = New System.Drawing.Size(69, 20)
        Me.Chp_UnionsMaybe_Value.TabIndex = 2
        Me.Chp_UnionsMaybe_Value.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ToolTip1.SetToolTip(Me.Chp_UnionsMaybe_Value, "Valeur")
        '
        'Chp_UnionsMaybe_Formula
        '
        Me.Chp_UnionsMaybe_Formula.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Chp_UnionsMaybe_Formula.BackColor = System.Drawing.Color.White
        Me.Chp_UnionsMaybe_Formula.Location = New System.Drawing.Point(5, 106)
        Me.Chp_UnionsMaybe_Formula.Name = "Chp_UnionsMaybe_Formula"
        Me.Chp_UnionsMaybe_Formula.ReadOnly = True
        Me.Chp_UnionsMaybe_Formula.Size = New System.Drawing.Size(393, 20)
        Me.Chp_UnionsMaybe_Formula.TabIndex = 1
        Me.ToolTip1.SetToolTip(Me.Chp_UnionsMaybe_Formula, "Expression de la formule")
        '
        'Cbk_UnionMayBe
        '
        Me.Cbk_UnionMayBe.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Cbk_UnionMayBe.BackColor = System.Drawing.Color.AntiqueWhite
        Me.Cbk_UnionMayBe.CheckOnClick = True
        Me.Cbk_UnionMayBe.ColumnWidth = 150
        Me.Cbk_UnionMayBe.FormattingEnabled = True
        Me.Cbk_UnionMayBe.Items.AddRange(New Object() {"Aucun", "Soudure", "Manchon Electrique", "Bride de transition", "Bride Union", "Emboîtement", "Sertissage", "Filetage intérieur", "Filetage extérieur", "Serrage à rebord"})
        Me.Cbk_UnionMayBe.Location = New System.Drawing.Point(5, 21)
        Me.Cbk_UnionMayBe.MultiColumn = True
        Me.Cbk_UnionMayBe.Name = "Cbk_UnionMayBe"
        Me.Cbk_UnionMayBe.Size = New System.Drawing.Size(468, 79)
        Me.Cbk_UnionMayBe.TabIndex = 0
        Me.ToolTip1.SetToolTip(Me.Cbk_UnionMayBe, "Valeurs des types d'unions par défaut...")
        '
        'BtnCancel
        '
        Me.BtnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.BtnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.BtnCancel.Location = New System.Drawing.Point(12, 11)
        Me.BtnCancel.Name = "BtnCancel"
        Me.BtnCancel.Size = New System.Drawing.Size(100, 28)
        Me.BtnCancel.TabIndex = 0
        Me.BtnCancel.Text = "Annuler"
        Me.ToolTip1.SetToolTip(Me.BtnCancel, "Annuler")
        Me.BtnCancel.UseVisualStyleBackColor = True
        '
        'BtnOk
        '
        Me.BtnOk.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BtnOk.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.BtnOk.Location = New System.Drawing.Point(372, 11)
        Me.BtnOk.Name = "BtnOk"
        Me.BtnOk.Size = New System.Drawing.Size(100, 28)
        Me.BtnOk.TabIndex = 1
        Me.BtnOk.Text = "Ok"
        Me.ToolTip1.SetToolTip(Me.BtnOk, "Fermer et applique les valeurs...")
        Me.BtnOk.UseVisualStyleBackColor = True
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.Grp_Table_Dim)
        Me.Panel1.Controls.Add(Me.Grp_UnionsMaybe)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(484, 280)
        Me.Panel1.TabIndex = 3
        '
        'Grp_Table_Dim
        '
        Me.Grp_Table_Dim.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance2.BackColor = System.Drawing.Color.Transparent
        Appearance2.BackColor2 = System.Drawing.Color.Transparent
        Me.Grp_Table_Dim.ContentAreaAppearance = Appearance2
        Me.Grp_Table_Dim.Controls.Add(Me.Lbx_TableDim)
        Me.Grp_Table_Dim.Controls.Add(Me.Chp_TableDim_Value)
        Me.Grp_Table_Dim.Controls.Add(Me.Chp_TableDim_Formula)
        Appearance3.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Appearance3.BackColor2 = System.Drawing.Color.Gray
        Appearance3.BackGradientStyle = Infragistics.Win.GradientStyle.BackwardDiagonal
        Me.Grp_Table_Dim.HeaderAppearance = Appearance3
        Me.Grp_Table_Dim.Location = New System.Drawing.Point(3, 142)
        Me.Grp_Table_Dim.Name = "Grp_Table_Dim"
        Me.Grp_Table_Dim.Size = New System.Drawing.Size(478, 133)
        Me.Grp_Table_Dim.TabIndex = 3
        Me.Grp_Table_Dim.Text = "Paramètre global Table des dimensions ( Table_Dim )"
        Me.Grp_Table_Dim.ViewStyle = Infragistics.Win.Misc.GroupBoxViewStyle.Excel2007
        '
        'Lbx_TableDim
        '
        Me.Lbx_TableDim.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Lbx_TableDim.FormattingEnabled = True
        Me.Lbx_TableDim.Location = New System.Drawing.Point(5, 21)
        Me.Lbx_TableDim.Name = "Lbx_TableDim"
        Me.Lbx_TableDim.Size = New System.Drawing.Size(468, 82)
        Me.Lbx_TableDim.Sorted = True
        Me.Lbx_TableDim.TabIndex = 3
        Me.ToolTip1.SetToolTip(Me.Lbx_TableDim, "Liste des tables ( LookupTable )")
        '
        'Chp_TableDim_Value
        '
        Me.Chp_TableDim_Value.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Chp_TableDim_Value.BackColor = System.Drawing.Color.White
        Me.Chp_TableDim_Value.Location = New System.Drawing.Point(249, 106)
        Me.Chp_TableDim_Value.Name = "Chp_TableDim_Value"
        Me.Chp_TableDim_Value.ReadOnly = True
        Me.Chp_TableDim_Value.Size = New System.Drawing.Size(224, 20)
        Me.Chp_TableDim_Value.TabIndex = 2
        Me.ToolTip1.SetToolTip(Me.Chp_TableDim_Value, "Valeur")
        '
        'Chp_TableDim_Formula
        '
        Me.Chp_TableDim_Formula.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Chp_TableDim_Formula.BackColor = System.Drawing.Color.White
        Me.Chp_TableDim_Formula.Location = New System.Drawing.Point(5, 106)
        Me.Chp_TableDim_Formula.Name = "Chp_TableDim_Formula"
        Me.Chp_TableDim_Formula.ReadOnly = True
        Me.Chp_TableDim_Formula.Size = New System.Drawing.Size(238, 20)
        Me.Chp_TableDim_Formula.TabIndex = 1
        Me.ToolTip1.SetToolTip(Me.Chp_TableDim_Formula, "Expression de la formule")
        '
        'Panel2
        '
        Me.Panel2.Controls.Add(Me.BtnCancel)
        Me.Panel2.Controls.Add(Me.BtnOk)
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel2.Location = New System.Drawing.Point(0, 280)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(484, 51)
        Me.Panel2.TabIndex = 4
        '
        'CFFamilyParameter
        '
        Me.AcceptButton = Me.BtnOk
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.BtnCancel
        Me.ClientSize = New System.Drawing.Size(484, 331)
        Me.ControlBox = False
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.Panel2)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.SizableToolWindow
        Me.MaximumSize = New System.Drawing.Size(500, 500)
        Me.MinimumSize = New System.Drawing.Size(400, 370)
        Me.Name = "CFFamilyParameter"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = " Paramètres de famille"
        CType(Me.Grp_UnionsMaybe, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Grp_UnionsMaybe.ResumeLayout(False)
        Me.Grp_UnionsMaybe.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        CType(Me.Grp_Table_Dim, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Grp_Table_Dim.ResumeLayout(False)
        Me.Grp_Table_Dim.PerformLayout()
        Me.Panel2.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Grp_UnionsMaybe As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents Chp_UnionsMaybe_Value As System.Windows.Forms.TextBox
    Friend WithEvents Chp_UnionsMaybe_Formula As System.Windows.Forms.TextBox
    Friend WithEvents Cbk_UnionMayBe As System.Windows.Forms.CheckedListBox
    Friend WithEvents BtnCancel As System.Windows.Forms.Button
    Friend WithEvents BtnOk As System.Windows.Forms.Button
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents Grp_Table_Dim As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents Chp_TableDim_Value As System.Windows.Forms.TextBox
    Friend WithEvents Chp_TableDim_Formula As System.Windows.Forms.TextBox
    Friend WithEvents Lbx_TableDim As System.Windows.Forms.ListBox
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
End Class
