<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class CFRollingOffset
    Inherits System.Windows.Forms.Form

    'Form écrase la méthode Dispose pour nettoyer la liste des composants.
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
        Dim ValueListItem1 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem2 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem3 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem4 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem5 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem6 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(CFRollingOffset))
        Me.GrpOptions = New System.Windows.Forms.GroupBox()
        Me.RadioButton0 = New System.Windows.Forms.RadioButton()
        Me.RadioButton3 = New System.Windows.Forms.RadioButton()
        Me.RadioButton2 = New System.Windows.Forms.RadioButton()
        Me.RadioButton1 = New System.Windows.Forms.RadioButton()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.ChpOtherAngle = New Infragistics.Win.UltraWinEditors.UltraNumericEditor()
        Me.BtnOk = New System.Windows.Forms.Button()
        Me.BtnCancel = New System.Windows.Forms.Button()
        Me.Ck_Filter = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.Lbl_ListRules = New Infragistics.Win.Misc.UltraLabel()
        Me.Lbl_ListSegments = New Infragistics.Win.Misc.UltraLabel()
        Me.Cb_ListElbows = New Infragistics.Win.UltraWinEditors.UltraComboEditor()
        Me.LblPipeType = New Infragistics.Win.Misc.UltraLabel()
        Me.GrpOptAngleElbows = New Infragistics.Win.Misc.UltraGroupBox()
        Me.OptAngleElbow = New Infragistics.Win.UltraWinEditors.UltraOptionSet()
        Me.CkShowPlane = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.CkRotateAxeZ = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.CkRotateAxePipe = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.GrpOptions.SuspendLayout()
        CType(Me.ChpOtherAngle, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Ck_Filter, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Cb_ListElbows, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GrpOptAngleElbows, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GrpOptAngleElbows.SuspendLayout()
        CType(Me.OptAngleElbow, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CkShowPlane, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CkRotateAxeZ, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CkRotateAxePipe, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'GrpOptions
        '
        Me.GrpOptions.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GrpOptions.Controls.Add(Me.RadioButton0)
        Me.GrpOptions.Controls.Add(Me.RadioButton3)
        Me.GrpOptions.Controls.Add(Me.RadioButton2)
        Me.GrpOptions.Controls.Add(Me.RadioButton1)
        Me.GrpOptions.Location = New System.Drawing.Point(12, 12)
        Me.GrpOptions.Name = "GrpOptions"
        Me.GrpOptions.Size = New System.Drawing.Size(407, 195)
        Me.GrpOptions.TabIndex = 1
        Me.GrpOptions.TabStop = False
        Me.GrpOptions.Text = "Options "
        '
        'RadioButton0
        '
        Me.RadioButton0.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.RadioButton0.Checked = True
        Me.RadioButton0.Location = New System.Drawing.Point(6, 24)
        Me.RadioButton0.Name = "RadioButton0"
        Me.RadioButton0.Size = New System.Drawing.Size(393, 24)
        Me.RadioButton0.TabIndex = 0
        Me.RadioButton0.TabStop = True
        Me.RadioButton0.Text = "Normal"
        Me.RadioButton0.UseVisualStyleBackColor = True
        '
        'RadioButton3
        '
        Me.RadioButton3.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.RadioButton3.Location = New System.Drawing.Point(6, 146)
        Me.RadioButton3.Name = "RadioButton3"
        Me.RadioButton3.Size = New System.Drawing.Size(393, 40)
        Me.RadioButton3.TabIndex = 3
        Me.RadioButton3.Text = "Basculez entre la nouvelle méthode Pipe.Create statique et le document obsolète.C" & _
            "reate.NewPipe."
        Me.RadioButton3.UseVisualStyleBackColor = True
        '
        'RadioButton2
        '
        Me.RadioButton2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.RadioButton2.Location = New System.Drawing.Point(6, 100)
        Me.RadioButton2.Name = "RadioButton2"
        Me.RadioButton2.Size = New System.Drawing.Size(393, 40)
        Me.RadioButton2.TabIndex = 2
        Me.RadioButton2.Text = "Placez les deux raccords à ( Angle ) et connectez-les au lieu de placer explicitem" & _
            "ent le segment de tube déporté."
        Me.RadioButton2.UseVisualStyleBackColor = True
        '
        'RadioButton1
        '
        Me.RadioButton1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.RadioButton1.Location = New System.Drawing.Point(6, 54)
        Me.RadioButton1.Name = "RadioButton1"
        Me.RadioButton1.Size = New System.Drawing.Size(393, 40)
        Me.RadioButton1.TabIndex = 1
        Me.RadioButton1.Text = "Place soit une ligne de modèle pour représenter le résultat du calcul de décalage " & _
            "de laminage, soit insérer un segment de tuyau réel et les raccords associés."
        Me.RadioButton1.UseVisualStyleBackColor = False
        '
        'ChpOtherAngle
        '
        Me.ChpOtherAngle.Location = New System.Drawing.Point(5, 169)
        Me.ChpOtherAngle.MaskInput = "{double:2.4}"
        Me.ChpOtherAngle.MaxValue = CType(90.0R, Object)
        Me.ChpOtherAngle.MinValue = CType(1.0R, Object)
        Me.ChpOtherAngle.Name = "ChpOtherAngle"
        Me.ChpOtherAngle.NumericType = Infragistics.Win.UltraWinEditors.NumericType.[Double]
        Me.ChpOtherAngle.Size = New System.Drawing.Size(137, 21)
        Me.ChpOtherAngle.TabIndex = 22
        Me.ToolTip1.SetToolTip(Me.ChpOtherAngle, "Angle des coudes 1-90°")
        Me.ChpOtherAngle.Value = CType(45.0R, Object)
        '
        'BtnOk
        '
        Me.BtnOk.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BtnOk.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.BtnOk.Location = New System.Drawing.Point(484, 514)
        Me.BtnOk.Name = "BtnOk"
        Me.BtnOk.Size = New System.Drawing.Size(88, 23)
        Me.BtnOk.TabIndex = 5
        Me.BtnOk.Text = "Ok"
        Me.BtnOk.UseVisualStyleBackColor = True
        '
        'BtnCancel
        '
        Me.BtnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.BtnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.BtnCancel.Location = New System.Drawing.Point(12, 514)
        Me.BtnCancel.Name = "BtnCancel"
        Me.BtnCancel.Size = New System.Drawing.Size(88, 23)
        Me.BtnCancel.TabIndex = 6
        Me.BtnCancel.Text = "Annuler"
        Me.BtnCancel.UseVisualStyleBackColor = True
        '
        'Ck_Filter
        '
        Me.Ck_Filter.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Ck_Filter.Location = New System.Drawing.Point(12, 415)
        Me.Ck_Filter.Name = "Ck_Filter"
        Me.Ck_Filter.Size = New System.Drawing.Size(560, 15)
        Me.Ck_Filter.TabIndex = 14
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
        Me.Lbl_ListRules.Location = New System.Drawing.Point(12, 387)
        Me.Lbl_ListRules.Name = "Lbl_ListRules"
        Me.Lbl_ListRules.Size = New System.Drawing.Size(560, 22)
        Me.Lbl_ListRules.TabIndex = 13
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
        Me.Lbl_ListSegments.Location = New System.Drawing.Point(12, 288)
        Me.Lbl_ListSegments.Name = "Lbl_ListSegments"
        Me.Lbl_ListSegments.Size = New System.Drawing.Size(560, 22)
        Me.Lbl_ListSegments.TabIndex = 11
        Me.Lbl_ListSegments.Text = "Type de canalisation"
        '
        'Cb_ListElbows
        '
        Me.Cb_ListElbows.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance3.TextHAlignAsString = "Center"
        Me.Cb_ListElbows.Appearance = Appearance3
        Me.Cb_ListElbows.AutoSize = False
        Me.Cb_ListElbows.DropDownStyle = Infragistics.Win.DropDownStyle.DropDownList
        Me.Cb_ListElbows.Location = New System.Drawing.Point(12, 436)
        Me.Cb_ListElbows.Name = "Cb_ListElbows"
        Me.Cb_ListElbows.Size = New System.Drawing.Size(560, 65)
        Me.Cb_ListElbows.TabIndex = 10
        '
        'LblPipeType
        '
        Me.LblPipeType.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance4.BackColor = System.Drawing.Color.White
        Appearance4.BorderColor = System.Drawing.Color.Silver
        Appearance4.Image = My.Resources.Resources.Revit_Gravity
        Appearance4.ImageVAlign = Infragistics.Win.VAlign.Bottom
        Appearance4.TextHAlignAsString = "Center"
        Appearance4.TextVAlignAsString = "Middle"
        Me.LblPipeType.Appearance = Appearance4
        Me.LblPipeType.BorderStyleOuter = CType(4, Infragistics.Win.UIElementBorderStyle)
        Me.LblPipeType.ImageSize = New System.Drawing.Size(60, 60)
        Me.LblPipeType.Location = New System.Drawing.Point(12, 316)
        Me.LblPipeType.Name = "LblPipeType"
        Me.LblPipeType.Padding = New System.Drawing.Size(5, 0)
        Me.LblPipeType.Size = New System.Drawing.Size(560, 65)
        Me.LblPipeType.TabIndex = 15
        Me.LblPipeType.Text = "Type de Tuyau"
        '
        'GrpOptAngleElbows
        '
        Me.GrpOptAngleElbows.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance5.BackColor = System.Drawing.Color.Transparent
        Me.GrpOptAngleElbows.ContentAreaAppearance = Appearance5
        Me.GrpOptAngleElbows.Controls.Add(Me.ChpOtherAngle)
        Me.GrpOptAngleElbows.Controls.Add(Me.OptAngleElbow)
        Me.GrpOptAngleElbows.Location = New System.Drawing.Point(425, 12)
        Me.GrpOptAngleElbows.Name = "GrpOptAngleElbows"
        Me.GrpOptAngleElbows.Size = New System.Drawing.Size(147, 195)
        Me.GrpOptAngleElbows.TabIndex = 26
        Me.GrpOptAngleElbows.Text = "Angles"
        Me.GrpOptAngleElbows.ViewStyle = CType(2, Infragistics.Win.Misc.GroupBoxViewStyle)
        '
        'OptAngleElbow
        '
        Me.OptAngleElbow.BackColor = System.Drawing.Color.White
        Me.OptAngleElbow.BackColorInternal = System.Drawing.Color.White
        Me.OptAngleElbow.BorderStyle = CType(7, Infragistics.Win.UIElementBorderStyle)
        Me.OptAngleElbow.CheckedIndex = 2
        Me.OptAngleElbow.Dock = System.Windows.Forms.DockStyle.Fill
        Me.OptAngleElbow.ItemOrigin = New System.Drawing.Point(10, 4)
        ValueListItem1.DataValue = CType(15.0R, Object)
        ValueListItem1.DisplayText = "15°"
        ValueListItem2.DataValue = CType(30.0R, Object)
        ValueListItem2.DisplayText = "30°"
        ValueListItem3.CheckState = System.Windows.Forms.CheckState.Checked
        ValueListItem3.DataValue = CType(45.0R, Object)
        ValueListItem3.DisplayText = "45°"
        ValueListItem4.DataValue = CType(60.0R, Object)
        ValueListItem4.DisplayText = "60°"
        ValueListItem5.DataValue = CType(90.0R, Object)
        ValueListItem5.DisplayText = "90°"
        ValueListItem6.DataValue = CType(0.0R, Object)
        ValueListItem6.DisplayText = "Autre"
        Me.OptAngleElbow.Items.AddRange(New Infragistics.Win.ValueListItem() {ValueListItem1, ValueListItem2, ValueListItem3, ValueListItem4, ValueListItem5, ValueListItem6})
        Me.OptAngleElbow.ItemSpacingVertical = 10
        Me.OptAngleElbow.Location = New System.Drawing.Point(2, 18)
        Me.OptAngleElbow.Name = "OptAngleElbow"
        Me.OptAngleElbow.Size = New System.Drawing.Size(143, 175)
        Me.OptAngleElbow.TabIndex = 21
        Me.OptAngleElbow.Text = "45°"
        '
        'CkShowPlane
        '
        Me.CkShowPlane.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CkShowPlane.Location = New System.Drawing.Point(12, 219)
        Me.CkShowPlane.Name = "CkShowPlane"
        Me.CkShowPlane.Size = New System.Drawing.Size(560, 15)
        Me.CkShowPlane.TabIndex = 27
        Me.CkShowPlane.Text = "Affiche le plan"
        '
        'CkRotateAxeZ
        '
        Me.CkRotateAxeZ.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CkRotateAxeZ.Checked = True
        Me.CkRotateAxeZ.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CkRotateAxeZ.Location = New System.Drawing.Point(12, 240)
        Me.CkRotateAxeZ.Name = "CkRotateAxeZ"
        Me.CkRotateAxeZ.Size = New System.Drawing.Size(560, 15)
        Me.CkRotateAxeZ.TabIndex = 28
        Me.CkRotateAxeZ.Text = "Rotation sur l'axe Z"
        '
        'CkRotateAxePipe
        '
        Me.CkRotateAxePipe.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CkRotateAxePipe.Checked = True
        Me.CkRotateAxePipe.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CkRotateAxePipe.Location = New System.Drawing.Point(12, 261)
        Me.CkRotateAxePipe.Name = "CkRotateAxePipe"
        Me.CkRotateAxePipe.Size = New System.Drawing.Size(560, 15)
        Me.CkRotateAxePipe.TabIndex = 29
        Me.CkRotateAxePipe.Text = "Rotation sur l'axe Tuyau"
        '
        'CFRollingOffset
        '
        Me.AcceptButton = Me.BtnOk
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.BtnCancel
        Me.ClientSize = New System.Drawing.Size(584, 549)
        Me.Controls.Add(Me.CkRotateAxePipe)
        Me.Controls.Add(Me.CkRotateAxeZ)
        Me.Controls.Add(Me.CkShowPlane)
        Me.Controls.Add(Me.GrpOptAngleElbows)
        Me.Controls.Add(Me.LblPipeType)
        Me.Controls.Add(Me.Ck_Filter)
        Me.Controls.Add(Me.Lbl_ListRules)
        Me.Controls.Add(Me.Lbl_ListSegments)
        Me.Controls.Add(Me.Cb_ListElbows)
        Me.Controls.Add(Me.BtnCancel)
        Me.Controls.Add(Me.BtnOk)
        Me.Controls.Add(Me.GrpOptions)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MaximumSize = New System.Drawing.Size(600, 800)
        Me.MinimizeBox = False
        Me.MinimumSize = New System.Drawing.Size(400, 540)
        Me.Name = "CFRollingOffset"
        Me.Text = "Options RollingOffset"
        Me.GrpOptions.ResumeLayout(False)
        CType(Me.ChpOtherAngle, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Ck_Filter, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Cb_ListElbows, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GrpOptAngleElbows, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GrpOptAngleElbows.ResumeLayout(False)
        Me.GrpOptAngleElbows.PerformLayout()
        CType(Me.OptAngleElbow, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CkShowPlane, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CkRotateAxeZ, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CkRotateAxePipe, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents GrpOptions As System.Windows.Forms.GroupBox
    Friend WithEvents RadioButton3 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton2 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton1 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton0 As System.Windows.Forms.RadioButton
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
    Friend WithEvents CkShowPlane As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents CkRotateAxeZ As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents CkRotateAxePipe As Infragistics.Win.UltraWinEditors.UltraCheckEditor
End Class
