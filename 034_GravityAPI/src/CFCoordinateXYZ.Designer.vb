<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class CFCoordinateXYZ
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
        Dim Appearance8 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance10 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance11 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance9 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance13 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance12 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Me.btnOk = New System.Windows.Forms.Button()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.Chp_Pt1_X = New Infragistics.Win.UltraWinEditors.UltraNumericEditor()
        Me.Lbl_Centre = New Infragistics.Win.Misc.UltraLabel()
        Me.Chp_Pt1_Y = New Infragistics.Win.UltraWinEditors.UltraNumericEditor()
        Me.Chp_Pt1_Z = New Infragistics.Win.UltraWinEditors.UltraNumericEditor()
        Me.Chp_Pt2_Z = New Infragistics.Win.UltraWinEditors.UltraNumericEditor()
        Me.Chp_Pt2_Y = New Infragistics.Win.UltraWinEditors.UltraNumericEditor()
        Me.Chp_Pt2_X = New Infragistics.Win.UltraWinEditors.UltraNumericEditor()
        Me.Lbl_UsePoint = New Infragistics.Win.Misc.UltraLabel()
        Me.Ck_UsePoint = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.Chp_Pt3_Z = New Infragistics.Win.UltraWinEditors.UltraNumericEditor()
        Me.Chp_Pt3_Y = New Infragistics.Win.UltraWinEditors.UltraNumericEditor()
        Me.Chp_Pt3_X = New Infragistics.Win.UltraWinEditors.UltraNumericEditor()
        Me.UltraLabel1 = New Infragistics.Win.Misc.UltraLabel()
        Me.GrpPt1 = New Infragistics.Win.Misc.UltraGroupBox()
        Me.GrpPt2 = New Infragistics.Win.Misc.UltraGroupBox()
        Me.GrpPt3 = New Infragistics.Win.Misc.UltraGroupBox()
        CType(Me.Chp_Pt1_X, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Chp_Pt1_Y, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Chp_Pt1_Z, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Chp_Pt2_Z, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Chp_Pt2_Y, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Chp_Pt2_X, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Ck_UsePoint, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Chp_Pt3_Z, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Chp_Pt3_Y, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Chp_Pt3_X, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GrpPt1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GrpPt1.SuspendLayout()
        CType(Me.GrpPt2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GrpPt2.SuspendLayout()
        CType(Me.GrpPt3, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GrpPt3.SuspendLayout()
        Me.SuspendLayout()
        '
        'btnOk
        '
        Me.btnOk.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnOk.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.btnOk.Location = New System.Drawing.Point(262, 244)
        Me.btnOk.Name = "btnOk"
        Me.btnOk.Size = New System.Drawing.Size(75, 25)
        Me.btnOk.TabIndex = 0
        Me.btnOk.Text = "OK"
        Me.btnOk.UseVisualStyleBackColor = True
        '
        'btnCancel
        '
        Me.btnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Abort
        Me.btnCancel.Location = New System.Drawing.Point(5, 244)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(75, 25)
        Me.btnCancel.TabIndex = 1
        Me.btnCancel.Text = "Annuler"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'Chp_Pt1_X
        '
        Me.Chp_Pt1_X.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Chp_Pt1_X.Location = New System.Drawing.Point(62, 30)
        Me.Chp_Pt1_X.MaskInput = "{double:-4.6}"
        Me.Chp_Pt1_X.Name = "Chp_Pt1_X"
        Me.Chp_Pt1_X.NullText = "0"
        Me.Chp_Pt1_X.NumericType = Infragistics.Win.UltraWinEditors.NumericType.[Double]
        Me.Chp_Pt1_X.Size = New System.Drawing.Size(82, 21)
        Me.Chp_Pt1_X.TabIndex = 3
        '
        'Lbl_Centre
        '
        Appearance8.TextVAlignAsString = "Middle"
        Me.Lbl_Centre.Appearance = Appearance8
        Me.Lbl_Centre.Location = New System.Drawing.Point(15, 30)
        Me.Lbl_Centre.Name = "Lbl_Centre"
        Me.Lbl_Centre.Size = New System.Drawing.Size(44, 20)
        Me.Lbl_Centre.TabIndex = 2
        Me.Lbl_Centre.Text = " XYZ"
        '
        'Chp_Pt1_Y
        '
        Me.Chp_Pt1_Y.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Chp_Pt1_Y.Location = New System.Drawing.Point(150, 30)
        Me.Chp_Pt1_Y.MaskInput = "{double:-4.6}"
        Me.Chp_Pt1_Y.Name = "Chp_Pt1_Y"
        Me.Chp_Pt1_Y.NullText = "0"
        Me.Chp_Pt1_Y.NumericType = Infragistics.Win.UltraWinEditors.NumericType.[Double]
        Me.Chp_Pt1_Y.Size = New System.Drawing.Size(82, 21)
        Me.Chp_Pt1_Y.TabIndex = 4
        '
        'Chp_Pt1_Z
        '
        Me.Chp_Pt1_Z.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Chp_Pt1_Z.Location = New System.Drawing.Point(238, 31)
        Me.Chp_Pt1_Z.MaskInput = "{double:-4.6}"
        Me.Chp_Pt1_Z.Name = "Chp_Pt1_Z"
        Me.Chp_Pt1_Z.NullText = "0"
        Me.Chp_Pt1_Z.NumericType = Infragistics.Win.UltraWinEditors.NumericType.[Double]
        Me.Chp_Pt1_Z.Size = New System.Drawing.Size(82, 21)
        Me.Chp_Pt1_Z.TabIndex = 5
        '
        'Chp_Pt2_Z
        '
        Me.Chp_Pt2_Z.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Chp_Pt2_Z.Location = New System.Drawing.Point(238, 31)
        Me.Chp_Pt2_Z.MaskInput = "{double:-4.6}"
        Me.Chp_Pt2_Z.Name = "Chp_Pt2_Z"
        Me.Chp_Pt2_Z.NullText = "0"
        Me.Chp_Pt2_Z.NumericType = Infragistics.Win.UltraWinEditors.NumericType.[Double]
        Me.Chp_Pt2_Z.Size = New System.Drawing.Size(82, 21)
        Me.Chp_Pt2_Z.TabIndex = 9
        '
        'Chp_Pt2_Y
        '
        Me.Chp_Pt2_Y.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Chp_Pt2_Y.Location = New System.Drawing.Point(150, 31)
        Me.Chp_Pt2_Y.MaskInput = "{double:-4.6}"
        Me.Chp_Pt2_Y.Name = "Chp_Pt2_Y"
        Me.Chp_Pt2_Y.NullText = "0"
        Me.Chp_Pt2_Y.NumericType = Infragistics.Win.UltraWinEditors.NumericType.[Double]
        Me.Chp_Pt2_Y.Size = New System.Drawing.Size(82, 21)
        Me.Chp_Pt2_Y.TabIndex = 8
        '
        'Chp_Pt2_X
        '
        Me.Chp_Pt2_X.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Chp_Pt2_X.Location = New System.Drawing.Point(62, 30)
        Me.Chp_Pt2_X.MaskInput = "{double:-4.6}"
        Me.Chp_Pt2_X.Name = "Chp_Pt2_X"
        Me.Chp_Pt2_X.NullText = "0"
        Me.Chp_Pt2_X.NumericType = Infragistics.Win.UltraWinEditors.NumericType.[Double]
        Me.Chp_Pt2_X.Size = New System.Drawing.Size(82, 21)
        Me.Chp_Pt2_X.TabIndex = 7
        '
        'Lbl_UsePoint
        '
        Appearance10.TextVAlignAsString = "Middle"
        Me.Lbl_UsePoint.Appearance = Appearance10
        Me.Lbl_UsePoint.Location = New System.Drawing.Point(15, 30)
        Me.Lbl_UsePoint.Name = "Lbl_UsePoint"
        Me.Lbl_UsePoint.Size = New System.Drawing.Size(44, 20)
        Me.Lbl_UsePoint.TabIndex = 6
        Me.Lbl_UsePoint.Text = "XYZ"
        '
        'Ck_UsePoint
        '
        Me.Ck_UsePoint.Location = New System.Drawing.Point(5, 218)
        Me.Ck_UsePoint.Name = "Ck_UsePoint"
        Me.Ck_UsePoint.Size = New System.Drawing.Size(332, 20)
        Me.Ck_UsePoint.TabIndex = 14
        Me.Ck_UsePoint.Text = "Convertir en Feet"
        '
        'Chp_Pt3_Z
        '
        Me.Chp_Pt3_Z.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Chp_Pt3_Z.Location = New System.Drawing.Point(238, 30)
        Me.Chp_Pt3_Z.MaskInput = "{double:-4.6}"
        Me.Chp_Pt3_Z.Name = "Chp_Pt3_Z"
        Me.Chp_Pt3_Z.NullText = "0"
        Me.Chp_Pt3_Z.NumericType = Infragistics.Win.UltraWinEditors.NumericType.[Double]
        Me.Chp_Pt3_Z.Size = New System.Drawing.Size(82, 21)
        Me.Chp_Pt3_Z.TabIndex = 13
        '
        'Chp_Pt3_Y
        '
        Me.Chp_Pt3_Y.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Chp_Pt3_Y.Location = New System.Drawing.Point(150, 30)
        Me.Chp_Pt3_Y.MaskInput = "{double:-4.6}"
        Me.Chp_Pt3_Y.Name = "Chp_Pt3_Y"
        Me.Chp_Pt3_Y.NullText = "0"
        Me.Chp_Pt3_Y.NumericType = Infragistics.Win.UltraWinEditors.NumericType.[Double]
        Me.Chp_Pt3_Y.Size = New System.Drawing.Size(82, 21)
        Me.Chp_Pt3_Y.TabIndex = 12
        '
        'Chp_Pt3_X
        '
        Me.Chp_Pt3_X.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Chp_Pt3_X.Location = New System.Drawing.Point(62, 30)
        Me.Chp_Pt3_X.MaskInput = "{double:-4.6}"
        Me.Chp_Pt3_X.Name = "Chp_Pt3_X"
        Me.Chp_Pt3_X.NullText = "0"
        Me.Chp_Pt3_X.NumericType = Infragistics.Win.UltraWinEditors.NumericType.[Double]
        Me.Chp_Pt3_X.Size = New System.Drawing.Size(82, 21)
        Me.Chp_Pt3_X.TabIndex = 11
        '
        'UltraLabel1
        '
        Appearance11.TextVAlignAsString = "Middle"
        Me.UltraLabel1.Appearance = Appearance11
        Me.UltraLabel1.Location = New System.Drawing.Point(15, 30)
        Me.UltraLabel1.Name = "UltraLabel1"
        Me.UltraLabel1.Size = New System.Drawing.Size(44, 20)
        Me.UltraLabel1.TabIndex = 10
        Me.UltraLabel1.Text = "XYZ"
        '
        'GrpPt1
        '
        Me.GrpPt1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance9.BackColor = System.Drawing.Color.Transparent
        Me.GrpPt1.ContentAreaAppearance = Appearance9
        Me.GrpPt1.Controls.Add(Me.Chp_Pt1_X)
        Me.GrpPt1.Controls.Add(Me.Lbl_Centre)
        Me.GrpPt1.Controls.Add(Me.Chp_Pt1_Y)
        Me.GrpPt1.Controls.Add(Me.Chp_Pt1_Z)
        Me.GrpPt1.Location = New System.Drawing.Point(5, 5)
        Me.GrpPt1.Name = "GrpPt1"
        Me.GrpPt1.Size = New System.Drawing.Size(332, 65)
        Me.GrpPt1.TabIndex = 15
        Me.GrpPt1.Text = "Point 1"
        Me.GrpPt1.ViewStyle = Infragistics.Win.Misc.GroupBoxViewStyle.VisualStudio2005
        '
        'GrpPt2
        '
        Me.GrpPt2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance13.BackColor = System.Drawing.Color.Transparent
        Me.GrpPt2.ContentAreaAppearance = Appearance13
        Me.GrpPt2.Controls.Add(Me.Chp_Pt2_X)
        Me.GrpPt2.Controls.Add(Me.Lbl_UsePoint)
        Me.GrpPt2.Controls.Add(Me.Chp_Pt2_Y)
        Me.GrpPt2.Controls.Add(Me.Chp_Pt2_Z)
        Me.GrpPt2.Location = New System.Drawing.Point(5, 76)
        Me.GrpPt2.Name = "GrpPt2"
        Me.GrpPt2.Size = New System.Drawing.Size(332, 65)
        Me.GrpPt2.TabIndex = 16
        Me.GrpPt2.Text = "Point 2"
        Me.GrpPt2.ViewStyle = Infragistics.Win.Misc.GroupBoxViewStyle.VisualStudio2005
        '
        'GrpPt3
        '
        Me.GrpPt3.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance12.BackColor = System.Drawing.Color.Transparent
        Me.GrpPt3.ContentAreaAppearance = Appearance12
        Me.GrpPt3.Controls.Add(Me.Chp_Pt3_Z)
        Me.GrpPt3.Controls.Add(Me.UltraLabel1)
        Me.GrpPt3.Controls.Add(Me.Chp_Pt3_X)
        Me.GrpPt3.Controls.Add(Me.Chp_Pt3_Y)
        Me.GrpPt3.Location = New System.Drawing.Point(5, 147)
        Me.GrpPt3.Name = "GrpPt3"
        Me.GrpPt3.Size = New System.Drawing.Size(332, 65)
        Me.GrpPt3.TabIndex = 17
        Me.GrpPt3.Text = "Point 3"
        Me.GrpPt3.ViewStyle = Infragistics.Win.Misc.GroupBoxViewStyle.VisualStudio2005
        '
        'CFCoordinateXYZ
        '
        Me.AcceptButton = Me.btnOk
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(344, 281)
        Me.ControlBox = False
        Me.Controls.Add(Me.GrpPt3)
        Me.Controls.Add(Me.GrpPt2)
        Me.Controls.Add(Me.GrpPt1)
        Me.Controls.Add(Me.Ck_UsePoint)
        Me.Controls.Add(Me.btnOk)
        Me.Controls.Add(Me.btnCancel)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximumSize = New System.Drawing.Size(500, 500)
        Me.MinimumSize = New System.Drawing.Size(360, 320)
        Me.Name = "CFCoordinateXYZ"
        Me.Text = "Coordonnées de Points ( cm )"
        CType(Me.Chp_Pt1_X, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Chp_Pt1_Y, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Chp_Pt1_Z, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Chp_Pt2_Z, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Chp_Pt2_Y, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Chp_Pt2_X, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Ck_UsePoint, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Chp_Pt3_Z, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Chp_Pt3_Y, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Chp_Pt3_X, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GrpPt1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GrpPt1.ResumeLayout(False)
        Me.GrpPt1.PerformLayout()
        CType(Me.GrpPt2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GrpPt2.ResumeLayout(False)
        Me.GrpPt2.PerformLayout()
        CType(Me.GrpPt3, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GrpPt3.ResumeLayout(False)
        Me.GrpPt3.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Private WithEvents btnOk As System.Windows.Forms.Button
    Private WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents Chp_Pt1_X As Infragistics.Win.UltraWinEditors.UltraNumericEditor
    Friend WithEvents Lbl_Centre As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents Chp_Pt1_Y As Infragistics.Win.UltraWinEditors.UltraNumericEditor
    Friend WithEvents Chp_Pt1_Z As Infragistics.Win.UltraWinEditors.UltraNumericEditor
    Friend WithEvents Chp_Pt2_Z As Infragistics.Win.UltraWinEditors.UltraNumericEditor
    Friend WithEvents Chp_Pt2_Y As Infragistics.Win.UltraWinEditors.UltraNumericEditor
    Friend WithEvents Chp_Pt2_X As Infragistics.Win.UltraWinEditors.UltraNumericEditor
    Friend WithEvents Lbl_UsePoint As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents Ck_UsePoint As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents Chp_Pt3_Z As Infragistics.Win.UltraWinEditors.UltraNumericEditor
    Friend WithEvents Chp_Pt3_Y As Infragistics.Win.UltraWinEditors.UltraNumericEditor
    Friend WithEvents Chp_Pt3_X As Infragistics.Win.UltraWinEditors.UltraNumericEditor
    Friend WithEvents UltraLabel1 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents GrpPt1 As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents GrpPt2 As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents GrpPt3 As Infragistics.Win.Misc.UltraGroupBox
End Class
