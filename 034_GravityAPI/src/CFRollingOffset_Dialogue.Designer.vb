<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class CFRollingOffset_Dialogue
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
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

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim ValueListItem1 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem
        Dim ValueListItem2 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem
        Dim ValueListItem3 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem
        Dim ValueListItem4 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem
        Dim ValueListItem5 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem
        Dim ValueListItem6 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem
        Dim Appearance7 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance8 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance3 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(CFRollingOffset_Dialogue))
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
        Me.ChpOtherAngle.Value = CType(45.0!, Double)
        '
        'OptAngleElbow
        '
        Me.OptAngleElbow.BackColor = System.Drawing.Color.White
        Me.OptAngleElbow.BackColorInternal = System.Drawing.Color.White
        Me.OptAngleElbow.BorderStyle = Infragistics.Win.UIElementBorderStyle.InsetSoft
        Me.OptAngleElbow.CheckedIndex = 2
        Me.OptAngleElbow.Dock = System.Windows.Forms.DockStyle.Fill
        Me.OptAngleElbow.ItemOrigin = New System.Drawing.Point(10, 4)
        ValueListItem1.DataValue = CType(15.0!, Double)
        ValueListItem1.DisplayText = "15°"
        ValueListItem2.DataValue = CType(30.0!, Double)
        ValueListItem2.DisplayText = "30°"
        ValueListItem3.CheckState = System.Windows.Forms.CheckState.Checked
        ValueListItem3.DataValue = CType(45.0!, Double)
        ValueListItem3.DisplayText = "45°"
        ValueListItem4.DataValue = CType(60.0!, Double)
        ValueListItem4.DisplayText = "60°"
        ValueListItem5.DataValue = CType(90.0!, Double)
        ValueListItem5.DisplayText = "90°"
        ValueListItem6.DataValue = CType(0.0!, Double)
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
        Appearance7.BackColor = System.Drawing.Color.Silver
        Appearance7.BackColor2 = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Appearance7.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance7.TextVAlignAsString = "Middle"
        Me.Lbl_ListRules.Appearance = Appearance7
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
        Appearance8.BackColor = System.Drawing.Color.Silver
        Appearance8.BackColor2 = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Appearance8.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance8.TextVAlignAsString = "Middle"
        Me.Lbl_ListSegments.Appearance = Appearance8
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
        Appearance1.TextHAlignAsString = "Center"
        Me.Cb_ListElbows.Appearance = Appearance1
        Me.Cb_ListElbows.AutoSize = False
        Me.Cb_ListElbows.DropDownStyle = Infragistics.Win.DropDownStyle.DropDown
        Me.Cb_ListElbows.Location = New System.Drawing.Point(12, 350)
        Me.Cb_ListElbows.Name = "Cb_ListElbows"
        Me.Cb_ListElbows.Size = New System.Drawing.Size(460, 65)
        Me.Cb_ListElbows.TabIndex = 8
        '
        'LblPipeType
        '
        Me.LblPipeType.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance2.BackColor = System.Drawing.Color.White
        Appearance2.BorderColor = System.Drawing.Color.Silver
        Appearance2.Image = Global.Gravity.API.My.Resources.Resources.Revit_Gravity
        Appearance2.ImageVAlign = Infragistics.Win.VAlign.Middle
        Appearance2.TextHAlignAsString = "Center"
        Appearance2.TextVAlignAsString = "Middle"
        Me.LblPipeType.Appearance = Appearance2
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
        Appearance3.BackColor = System.Drawing.Color.Transparent
        Me.GrpOptAngleElbows.ContentAreaAppearance = Appearance3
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
        Me.TextBox2.Location = New System.Drawing.Point(29, 132)
        Me.TextBox2.Multiline = True
        Me.TextBox2.Name = "TextBox2"
        Me.TextBox2.Size = New System.Drawing.Size(329, 32)
        Me.TextBox2.TabIndex = 3
        Me.TextBox2.Text = "- Tuyaux de même diamètre requis..." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "- Tuyaux sur le même niveau requis..."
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
        Me.TextBox1.Text = "- Tuyaux parallèles requis..." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "- Tuyaux de même diamètre requis..." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "- Tuyaux sur le même niveau r" & _
            "equis..."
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
        Me.Rb_Standard.Text = "Dégauchir à ( Angle ) au centre des deux extrémités des tuyaux"
        Me.Rb_Standard.UseVisualStyleBackColor = False
        '
        'Rb_Fittings
        '
        Me.Rb_Fittings.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Rb_Fittings.BackColor = System.Drawing.Color.Transparent
        Me.Rb_Fittings.Location = New System.Drawing.Point(10, 106)
        Me.Rb_Fittings.Name = "Rb_Fittings"
        Me.Rb_Fittings.Size = New System.Drawing.Size(348, 20)
        Me.Rb_Fittings.TabIndex = 2
        Me.Rb_Fittings.Text = "Dégauchir à ( Angle )"
        Me.Rb_Fittings.UseVisualStyleBackColor = False
        '
        'CFRollingOffset_Dialogue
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
        Me.Name = "CFRollingOffset_Dialogue"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Options de dégauchi"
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
    Public Sub New(ByVal AddinVersion As String)
        MyBase.New()
        InitializeComponent()
        m_AddinVersion = AddinVersion
    End Sub
    Friend WithEvents GrpOptions As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents Rb_Standard As System.Windows.Forms.RadioButton
    Friend WithEvents Rb_Fittings As System.Windows.Forms.RadioButton
    Friend WithEvents TextBox2 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
End Class
