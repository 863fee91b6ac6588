<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class CFNappeTool_Dialogue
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
        Me.components = New System.ComponentModel.Container
        Dim ValueListItem1 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem
        Dim ValueListItem2 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem
        Dim ValueListItem3 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem
        Dim ValueListItem4 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem
        Dim ValueListItem5 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem
        Dim ValueListItem6 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance3 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance4 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance6 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(CFNappeTool_Dialogue))
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.ChpOtherAngle = New Infragistics.Win.UltraWinEditors.UltraNumericEditor
        Me.OptAngleElbow = New Infragistics.Win.UltraWinEditors.UltraOptionSet
        Me.BtnOk = New System.Windows.Forms.Button
        Me.BtnCancel = New System.Windows.Forms.Button
        Me.Ck_Filter = New Infragistics.Win.UltraWinEditors.UltraCheckEditor
        Me.Lbl_ListRules = New Infragistics.Win.Misc.UltraLabel
        Me.Lbl_ListSegments = New Infragistics.Win.Misc.UltraLabel
        Me.Cb_ListElbows = New Infragistics.Win.UltraWinEditors.UltraComboEditor
        Me.LblPipeType = New Infragistics.Win.Misc.UltraLabel
        Me.GrpOptAngleElbows = New Infragistics.Win.Misc.UltraGroupBox
        Me.GrpOptions = New Infragistics.Win.Misc.UltraGroupBox
        Me.TextBox2 = New System.Windows.Forms.TextBox
        Me.TextBox1 = New System.Windows.Forms.TextBox
        Me.Rb_Standard = New System.Windows.Forms.RadioButton
        Me.Rb_Fittings = New System.Windows.Forms.RadioButton
        CType(Me.ChpOtherAngle, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.OptAngleElbow, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Ck_Filter, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Cb_ListElbows, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GrpOptAngleElbows, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GrpOptAngleElbows.SuspendLayout()
        CType(Me.GrpOptions, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GrpOptions.SuspendLayout()
        Me.SuspendLayout()
        '
        'ChpOtherAngle
        '
        Me.ChpOtherAngle.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ChpOtherAngle.Location = New System.Drawing.Point(5, 146)
        Me.ChpOtherAngle.MaskInput = "{double:2.4}"
        Me.ChpOtherAngle.MaxValue = 90.0R
        Me.ChpOtherAngle.MinValue = 1.0R
        Me.ChpOtherAngle.Name = "ChpOtherAngle"
        Me.ChpOtherAngle.NumericType = Infragistics.Win.UltraWinEditors.NumericType.[Double]
        Me.ChpOtherAngle.Size = New System.Drawing.Size(78, 21)
        Me.ChpOtherAngle.TabIndex = 1
        Me.ToolTip1.SetToolTip(Me.ChpOtherAngle, "Angle des coudes 1-90°")
        Me.ChpOtherAngle.Value = 45.0R
        '
        'OptAngleElbow
        '
        Me.OptAngleElbow.BackColor = System.Drawing.Color.White
        Me.OptAngleElbow.BackColorInternal = System.Drawing.Color.White
        Me.OptAngleElbow.BorderStyle = Infragistics.Win.UIElementBorderStyle.InsetSoft
        Me.OptAngleElbow.CheckedIndex = 2
        Me.OptAngleElbow.Dock = System.Windows.Forms.DockStyle.Fill
        Me.OptAngleElbow.ItemOrigin = New System.Drawing.Point(10, 4)
        ValueListItem1.DataValue = 15.0R
        ValueListItem1.DisplayText = "15°"
        ValueListItem2.DataValue = 30.0R
        ValueListItem2.DisplayText = "30°"
        ValueListItem3.CheckState = System.Windows.Forms.CheckState.Checked
        ValueListItem3.DataValue = 45.0R
        ValueListItem3.DisplayText = "45°"
        ValueListItem4.DataValue = 60.0R
        ValueListItem4.DisplayText = "60°"
        ValueListItem5.DataValue = 90.0R
        ValueListItem5.DisplayText = "90°"
        ValueListItem6.DataValue = 0.0R
        ValueListItem6.DisplayText = "Autre"
        Me.OptAngleElbow.Items.AddRange(New Infragistics.Win.ValueListItem() {ValueListItem1, ValueListItem2, ValueListItem3, ValueListItem4, ValueListItem5, ValueListItem6})
        Me.OptAngleElbow.ItemSpacingVertical = 6
        Me.OptAngleElbow.Location = New System.Drawing.Point(2, 18)
        Me.OptAngleElbow.Name = "OptAngleElbow"
        Me.OptAngleElbow.Size = New System.Drawing.Size(84, 153)
        Me.OptAngleElbow.TabIndex = 0
        Me.OptAngleElbow.Text = "45°"
        Me.ToolTip1.SetToolTip(Me.OptAngleElbow, "Sélectionnez un angle...")
        '
        'BtnOk
        '
        Me.BtnOk.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BtnOk.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.BtnOk.Location = New System.Drawing.Point(384, 427)
        Me.BtnOk.Name = "BtnOk"
        Me.BtnOk.Size = New System.Drawing.Size(88, 23)
        Me.BtnOk.TabIndex = 0
        Me.BtnOk.Text = "Ok"
        Me.BtnOk.UseVisualStyleBackColor = True
        '
        'BtnCancel
        '
        Me.BtnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.BtnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.BtnCancel.Location = New System.Drawing.Point(12, 427)
        Me.BtnCancel.Name = "BtnCancel"
        Me.BtnCancel.Size = New System.Drawing.Size(88, 23)
        Me.BtnCancel.TabIndex = 1
        Me.BtnCancel.Text = "Annuler"
        Me.BtnCancel.UseVisualStyleBackColor = True
        '
        'Ck_Filter
        '
        Me.Ck_Filter.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Ck_Filter.Location = New System.Drawing.Point(12, 329)
        Me.Ck_Filter.Name = "Ck_Filter"
        Me.Ck_Filter.Size = New System.Drawing.Size(460, 15)
        Me.Ck_Filter.TabIndex = 7
        Me.Ck_Filter.Text = "Filtrer les coudes compatibles avec un cheminement standard"
        '
        'Lbl_ListRules
        '
        Me.Lbl_ListRules.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance1.BackColor = System.Drawing.Color.Silver
        Appearance1.BackColor2 = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Appearance1.BackGradientStyle = CType(25, Infragistics.Win.GradientStyle)
        Appearance1.TextVAlignAsString = "Middle"
        Me.Lbl_ListRules.Appearance = Appearance1
        Me.Lbl_ListRules.Location = New System.Drawing.Point(12, 301)
        Me.Lbl_ListRules.Name = "Lbl_ListRules"
        Me.Lbl_ListRules.Size = New System.Drawing.Size(460, 22)
        Me.Lbl_ListRules.TabIndex = 6
        Me.Lbl_ListRules.Text = "Liste des Coudes"
        '
        'Lbl_ListSegments
        '
        Me.Lbl_ListSegments.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance2.BackColor = System.Drawing.Color.Silver
        Appearance2.BackColor2 = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Appearance2.BackGradientStyle = CType(25, Infragistics.Win.GradientStyle)
        Appearance2.TextVAlignAsString = "Middle"
        Me.Lbl_ListSegments.Appearance = Appearance2
        Me.Lbl_ListSegments.Location = New System.Drawing.Point(12, 202)
        Me.Lbl_ListSegments.Name = "Lbl_ListSegments"
        Me.Lbl_ListSegments.Size = New System.Drawing.Size(460, 22)
        Me.Lbl_ListSegments.TabIndex = 4
        Me.Lbl_ListSegments.Text = "Type de canalisation"
        '
        'Cb_ListElbows
        '
        Me.Cb_ListElbows.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance3.TextHAlignAsString = "Center"
        Me.Cb_ListElbows.Appearance = Appearance3
        Me.Cb_ListElbows.AutoSize = False
        Me.Cb_ListElbows.DropDownStyle = CType(1, Infragistics.Win.DropDownStyle)
        Me.Cb_ListElbows.Location = New System.Drawing.Point(12, 350)
        Me.Cb_ListElbows.Name = "Cb_ListElbows"
        Me.Cb_ListElbows.Size = New System.Drawing.Size(460, 65)
        Me.Cb_ListElbows.TabIndex = 8
        '
        'LblPipeType
        '
        Me.LblPipeType.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance4.BackColor = System.Drawing.Color.White
        Appearance4.BorderColor = System.Drawing.Color.Silver
        Appearance4.Image = My.Resources.Resources.Revit_Gravity
        Appearance4.ImageVAlign = Infragistics.Win.VAlign.Middle
        Appearance4.TextHAlignAsString = "Center"
        Appearance4.TextVAlignAsString = "Middle"
        Me.LblPipeType.Appearance = Appearance4
        Me.LblPipeType.BorderStyleOuter = Infragistics.Win.UIElementBorderStyle.Solid
        Me.LblPipeType.ImageSize = New System.Drawing.Size(60, 60)
        Me.LblPipeType.Location = New System.Drawing.Point(12, 230)
        Me.LblPipeType.Name = "LblPipeType"
        Me.LblPipeType.Padding = New System.Drawing.Size(5, 0)
        Me.LblPipeType.Size = New System.Drawing.Size(460, 65)
        Me.LblPipeType.TabIndex = 5
        Me.LblPipeType.Text = "Type de Tuyau"
        '
        'GrpOptAngleElbows
        '
        Me.GrpOptAngleElbows.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance6.BackColor = System.Drawing.Color.Transparent
        Me.GrpOptAngleElbows.ContentAreaAppearance = Appearance6
        Me.GrpOptAngleElbows.Controls.Add(Me.ChpOtherAngle)
        Me.GrpOptAngleElbows.Controls.Add(Me.OptAngleElbow)
        Me.GrpOptAngleElbows.Location = New System.Drawing.Point(384, 12)
        Me.GrpOptAngleElbows.Name = "GrpOptAngleElbows"
        Me.GrpOptAngleElbows.Size = New System.Drawing.Size(88, 173)
        Me.GrpOptAngleElbows.TabIndex = 2
        Me.GrpOptAngleElbows.Text = "Angles"
        Me.GrpOptAngleElbows.ViewStyle = Infragistics.Win.Misc.GroupBoxViewStyle.Office2003
        '
        'GrpOptions
        '
        Me.GrpOptions.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GrpOptions.Controls.Add(Me.TextBox2)
        Me.GrpOptions.Controls.Add(Me.TextBox1)
        Me.GrpOptions.Controls.Add(Me.Rb_Standard)
        Me.GrpOptions.Controls.Add(Me.Rb_Fittings)
        Me.GrpOptions.Location = New System.Drawing.Point(12, 12)
        Me.GrpOptions.Name = "GrpOptions"
        Me.GrpOptions.Size = New System.Drawing.Size(366, 173)
        Me.GrpOptions.TabIndex = 3
        Me.GrpOptions.Text = "Options de placement"
        Me.GrpOptions.ViewStyle = Infragistics.Win.Misc.GroupBoxViewStyle.Office2003
        '
        'TextBox2
        '
        Me.TextBox2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TextBox2.BackColor = System.Drawing.Color.White
        Me.TextBox2.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.TextBox2.ForeColor = System.Drawing.Color.Red
        Me.TextBox2.Location = New System.Drawing.Point(29, 122)
        Me.TextBox2.Multiline = True
        Me.TextBox2.Name = "TextBox2"
        Me.TextBox2.Size = New System.Drawing.Size(329, 42)
        Me.TextBox2.TabIndex = 3
        Me.TextBox2.Text = "- Té à 90° requis..." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "- Tuyaux sur le même niveau requis..." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "- Tuyaux perpendiculaires requis..."
        '
        'TextBox1
        '
        Me.TextBox1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TextBox1.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.TextBox1.ForeColor = System.Drawing.Color.Red
        Me.TextBox1.Location = New System.Drawing.Point(29, 51)
        Me.TextBox1.Multiline = True
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.Size = New System.Drawing.Size(329, 39)
        Me.TextBox1.TabIndex = 1
        Me.TextBox1.Text = "- Té à 90° requis..." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "- Tuyaux sur le même niveau requis..." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "- Tuyaux perpendiculaires requis..."
        '
        'Rb_Standard
        '
        Me.Rb_Standard.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Rb_Standard.BackColor = System.Drawing.Color.Transparent
        Me.Rb_Standard.Checked = True
        Me.Rb_Standard.Location = New System.Drawing.Point(10, 25)
        Me.Rb_Standard.Name = "Rb_Standard"
        Me.Rb_Standard.Size = New System.Drawing.Size(348, 20)
        Me.Rb_Standard.TabIndex = 0
        Me.Rb_Standard.TabStop = True
        Me.Rb_Standard.Text = "Décaler perpendiculairement  sur un tuyau d'une autre altitude..."
        Me.Rb_Standard.UseVisualStyleBackColor = False
        '
        'Rb_Fittings
        '
        Me.Rb_Fittings.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Rb_Fittings.BackColor = System.Drawing.Color.Transparent
        Me.Rb_Fittings.Location = New System.Drawing.Point(10, 96)
        Me.Rb_Fittings.Name = "Rb_Fittings"
        Me.Rb_Fittings.Size = New System.Drawing.Size(348, 20)
        Me.Rb_Fittings.TabIndex = 1
        Me.Rb_Fittings.Text = "Décaler perpendiculairement  avec un coude à ( Angle )"
        Me.Rb_Fittings.UseVisualStyleBackColor = False
        '
        'CFNappeTool_Dialogue
        '
        Me.AcceptButton = Me.BtnOk
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.BtnCancel
        Me.ClientSize = New System.Drawing.Size(484, 461)
        Me.Controls.Add(Me.GrpOptions)
        Me.Controls.Add(Me.GrpOptAngleElbows)
        Me.Controls.Add(Me.LblPipeType)
        Me.Controls.Add(Me.Ck_Filter)
        Me.Controls.Add(Me.Lbl_ListRules)
        Me.Controls.Add(Me.Lbl_ListSegments)
        Me.Controls.Add(Me.Cb_ListElbows)
        Me.Controls.Add(Me.BtnCancel)
        Me.Controls.Add(Me.BtnOk)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MaximumSize = New System.Drawing.Size(600, 500)
        Me.MinimizeBox = False
        Me.MinimumSize = New System.Drawing.Size(500, 500)
        Me.Name = "CFNappeTool_Dialogue"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Options de décalage"
        CType(Me.ChpOtherAngle, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.OptAngleElbow, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Ck_Filter, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Cb_ListElbows, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GrpOptAngleElbows, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GrpOptAngleElbows.ResumeLayout(False)
        Me.GrpOptAngleElbows.PerformLayout()
        CType(Me.GrpOptions, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GrpOptions.ResumeLayout(False)
        Me.GrpOptions.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents BtnOk As System.Windows.Forms.Button
    Friend WithEvents BtnCancel As System.Windows.Forms.Button
    Friend WithEvents Ck_Filter As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents Lbl_ListRules As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents Lbl_ListSegments As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents Cb_ListElbows As Infragistics.Win.UltraWinEditors.UltraComboEditor
    Friend WithEvents LblPipeType As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents GrpOptAngleElbows As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents ChpOtherAngle As Infragistics.Win.UltraWinEditors.UltraNumericEditor
    Friend WithEvents OptAngleElbow As Infragistics.Win.UltraWinEditors.UltraOptionSet
    Friend WithEvents GrpOptions As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents Rb_Standard As System.Windows.Forms.RadioButton
    Friend WithEvents Rb_Fittings As System.Windows.Forms.RadioButton
    Friend WithEvents TextBox2 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
End Class
