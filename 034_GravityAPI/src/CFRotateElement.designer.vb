Imports Infragistics.Win.Misc
Imports Infragistics.Win.UltraWinEditors


<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class CFRotateElement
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
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance3 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance4 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance5 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ValueListItem1 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem2 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem3 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Me.btnOk = New System.Windows.Forms.Button()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.Chp_Angle = New Infragistics.Win.UltraWinEditors.UltraNumericEditor()
        Me.Lbl_Angle = New Infragistics.Win.Misc.UltraLabel()
        Me.Chp_Dir_X = New Infragistics.Win.UltraWinEditors.UltraNumericEditor()
        Me.Lbl_Direction = New Infragistics.Win.Misc.UltraLabel()
        Me.Chp_Dir_Z = New Infragistics.Win.UltraWinEditors.UltraNumericEditor()
        Me.Chp_Dir_Y = New Infragistics.Win.UltraWinEditors.UltraNumericEditor()
        Me.Chp_Centre_X = New Infragistics.Win.UltraWinEditors.UltraNumericEditor()
        Me.Lbl_Centre = New Infragistics.Win.Misc.UltraLabel()
        Me.Chp_Centre_Y = New Infragistics.Win.UltraWinEditors.UltraNumericEditor()
        Me.Chp_Centre_Z = New Infragistics.Win.UltraWinEditors.UltraNumericEditor()
        Me.Chp_TransForm_Z = New Infragistics.Win.UltraWinEditors.UltraNumericEditor()
        Me.Chp_TransForm_Y = New Infragistics.Win.UltraWinEditors.UltraNumericEditor()
        Me.Chp_TransForm_X = New Infragistics.Win.UltraWinEditors.UltraNumericEditor()
        Me.Lbl_Transform = New Infragistics.Win.Misc.UltraLabel()
        Me.Chp_UsePoint_Z = New Infragistics.Win.UltraWinEditors.UltraNumericEditor()
        Me.Chp_UsePoint_Y = New Infragistics.Win.UltraWinEditors.UltraNumericEditor()
        Me.Chp_UsePoint_X = New Infragistics.Win.UltraWinEditors.UltraNumericEditor()
        Me.Lbl_UsePoint = New Infragistics.Win.Misc.UltraLabel()
        Me.Ck_UsePoint = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.cb_DirVector = New Infragistics.Win.UltraWinEditors.UltraComboEditor()
        CType(Me.Chp_Angle, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Chp_Dir_X, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Chp_Dir_Z, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Chp_Dir_Y, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Chp_Centre_X, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Chp_Centre_Y, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Chp_Centre_Z, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Chp_TransForm_Z, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Chp_TransForm_Y, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Chp_TransForm_X, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Chp_UsePoint_Z, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Chp_UsePoint_Y, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Chp_UsePoint_X, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Ck_UsePoint, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cb_DirVector, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'btnOk
        '
        Me.btnOk.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnOk.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.btnOk.Location = New System.Drawing.Point(222, 391)
        Me.btnOk.Name = "btnOk"
        Me.btnOk.Size = New System.Drawing.Size(75, 25)
        Me.btnOk.TabIndex = 10
        Me.btnOk.Text = "OK"
        Me.btnOk.UseVisualStyleBackColor = True
        '
        'btnCancel
        '
        Me.btnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Abort
        Me.btnCancel.Location = New System.Drawing.Point(12, 391)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(75, 25)
        Me.btnCancel.TabIndex = 9
        Me.btnCancel.Text = "Annuler"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'Chp_Angle
        '
        Me.Chp_Angle.Location = New System.Drawing.Point(174, 12)
        Me.Chp_Angle.MaskInput = "-nnn.nn"
        Me.Chp_Angle.MaxValue = 360
        Me.Chp_Angle.MinValue = -360
        Me.Chp_Angle.Name = "Chp_Angle"
        Me.Chp_Angle.NullText = "2"
        Me.Chp_Angle.NumericType = Infragistics.Win.UltraWinEditors.NumericType.[Double]
        Me.Chp_Angle.Size = New System.Drawing.Size(123, 21)
        Me.Chp_Angle.TabIndex = 12
        '
        'Lbl_Angle
        '
        Appearance1.TextVAlignAsString = "Middle"
        Me.Lbl_Angle.Appearance = Appearance1
        Me.Lbl_Angle.Location = New System.Drawing.Point(12, 12)
        Me.Lbl_Angle.Name = "Lbl_Angle"
        Me.Lbl_Angle.Size = New System.Drawing.Size(156, 20)
        Me.Lbl_Angle.TabIndex = 14
        Me.Lbl_Angle.Text = "Angle"
        '
        'Chp_Dir_X
        '
        Me.Chp_Dir_X.Location = New System.Drawing.Point(174, 66)
        Me.Chp_Dir_X.MaskInput = "-n"
        Me.Chp_Dir_X.MaxValue = 1
        Me.Chp_Dir_X.MinValue = -1
        Me.Chp_Dir_X.Name = "Chp_Dir_X"
        Me.Chp_Dir_X.NullText = "0"
        Me.Chp_Dir_X.ReadOnly = True
        Me.Chp_Dir_X.Size = New System.Drawing.Size(37, 21)
        Me.Chp_Dir_X.TabIndex = 16
        '
        'Lbl_Direction
        '
        Appearance2.TextVAlignAsString = "Middle"
        Me.Lbl_Direction.Appearance = Appearance2
        Me.Lbl_Direction.Location = New System.Drawing.Point(12, 40)
        Me.Lbl_Direction.Name = "Lbl_Direction"
        Me.Lbl_Direction.Size = New System.Drawing.Size(156, 20)
        Me.Lbl_Direction.TabIndex = 15
        Me.Lbl_Direction.Text = "Vecteur de direction XYZ"
        '
        'Chp_Dir_Z
        '
        Me.Chp_Dir_Z.Location = New System.Drawing.Point(260, 66)
        Me.Chp_Dir_Z.MaskInput = "-n"
        Me.Chp_Dir_Z.MaxValue = 1
        Me.Chp_Dir_Z.MinValue = -1
        Me.Chp_Dir_Z.Name = "Chp_Dir_Z"
        Me.Chp_Dir_Z.NullText = "0"
        Me.Chp_Dir_Z.ReadOnly = True
        Me.Chp_Dir_Z.Size = New System.Drawing.Size(37, 21)
        Me.Chp_Dir_Z.TabIndex = 18
        '
        'Chp_Dir_Y
        '
        Me.Chp_Dir_Y.Location = New System.Drawing.Point(217, 66)
        Me.Chp_Dir_Y.MaskInput = "-n"
        Me.Chp_Dir_Y.MaxValue = 1
        Me.Chp_Dir_Y.MinValue = -1
        Me.Chp_Dir_Y.Name = "Chp_Dir_Y"
        Me.Chp_Dir_Y.NullText = "0"
        Me.Chp_Dir_Y.ReadOnly = True
        Me.Chp_Dir_Y.Size = New System.Drawing.Size(37, 21)
        Me.Chp_Dir_Y.TabIndex = 19
        '
        'Chp_Centre_X
        '
        Me.Chp_Centre_X.Location = New System.Drawing.Point(174, 93)
        Me.Chp_Centre_X.MaskInput = "{double:-9.4}"
        Me.Chp_Centre_X.Name = "Chp_Centre_X"
        Me.Chp_Centre_X.NullText = "0"
        Me.Chp_Centre_X.NumericType = Infragistics.Win.UltraWinEditors.NumericType.[Double]
        Me.Chp_Centre_X.Size = New System.Drawing.Size(123, 21)
        Me.Chp_Centre_X.TabIndex = 21
        '
        'Lbl_Centre
        '
        Appearance3.TextVAlignAsString = "Middle"
        Me.Lbl_Centre.Appearance = Appearance3
        Me.Lbl_Centre.Location = New System.Drawing.Point(12, 94)
        Me.Lbl_Centre.Name = "Lbl_Centre"
        Me.Lbl_Centre.Size = New System.Drawing.Size(156, 20)
        Me.Lbl_Centre.TabIndex = 20
        Me.Lbl_Centre.Text = "Centre  de rotation XYZ"
        '
        'Chp_Centre_Y
        '
        Me.Chp_Centre_Y.Location = New System.Drawing.Point(174, 120)
        Me.Chp_Centre_Y.MaskInput = "{double:-9.4}"
        Me.Chp_Centre_Y.Name = "Chp_Centre_Y"
        Me.Chp_Centre_Y.NullText = "0"
        Me.Chp_Centre_Y.NumericType = Infragistics.Win.UltraWinEditors.NumericType.[Double]
        Me.Chp_Centre_Y.Size = New System.Drawing.Size(123, 21)
        Me.Chp_Centre_Y.TabIndex = 22
        '
        'Chp_Centre_Z
        '
        Me.Chp_Centre_Z.Location = New System.Drawing.Point(174, 147)
        Me.Chp_Centre_Z.MaskInput = "{double:-9.4}"
        Me.Chp_Centre_Z.Name = "Chp_Centre_Z"
        Me.Chp_Centre_Z.NullText = "0"
        Me.Chp_Centre_Z.NumericType = Infragistics.Win.UltraWinEditors.NumericType.[Double]
        Me.Chp_Centre_Z.Size = New System.Drawing.Size(123, 21)
        Me.Chp_Centre_Z.TabIndex = 23
        '
        'Chp_TransForm_Z
        '
        Me.Chp_TransForm_Z.Location = New System.Drawing.Point(174, 309)
        Me.Chp_TransForm_Z.MaskInput = "{double:-9.4}"
        Me.Chp_TransForm_Z.Name = "Chp_TransForm_Z"
        Me.Chp_TransForm_Z.NullText = "0"
        Me.Chp_TransForm_Z.NumericType = Infragistics.Win.UltraWinEditors.NumericType.[Double]
        Me.Chp_TransForm_Z.ReadOnly = True
        Me.Chp_TransForm_Z.Size = New System.Drawing.Size(123, 21)
        Me.Chp_TransForm_Z.TabIndex = 27
        '
        'Chp_TransForm_Y
        '
        Me.Chp_TransForm_Y.Location = New System.Drawing.Point(174, 282)
        Me.Chp_TransForm_Y.MaskInput = "{double:-9.4}"
        Me.Chp_TransForm_Y.Name = "Chp_TransForm_Y"
        Me.Chp_TransForm_Y.NullText = "0"
        Me.Chp_TransForm_Y.NumericType = Infragistics.Win.UltraWinEditors.NumericType.[Double]
        Me.Chp_TransForm_Y.ReadOnly = True
        Me.Chp_TransForm_Y.Size = New System.Drawing.Size(123, 21)
        Me.Chp_TransForm_Y.TabIndex = 26
        '
        'Chp_TransForm_X
        '
        Me.Chp_TransForm_X.Location = New System.Drawing.Point(174, 255)
        Me.Chp_TransForm_X.MaskInput = "{double:-9.4}"
        Me.Chp_TransForm_X.Name = "Chp_TransForm_X"
        Me.Chp_TransForm_X.NullText = "0"
        Me.Chp_TransForm_X.NumericType = Infragistics.Win.UltraWinEditors.NumericType.[Double]
        Me.Chp_TransForm_X.ReadOnly = True
        Me.Chp_TransForm_X.Size = New System.Drawing.Size(123, 21)
        Me.Chp_TransForm_X.TabIndex = 25
        '
        'Lbl_Transform
        '
        Appearance4.TextVAlignAsString = "Middle"
        Me.Lbl_Transform.Appearance = Appearance4
        Me.Lbl_Transform.Location = New System.Drawing.Point(12, 256)
        Me.Lbl_Transform.Name = "Lbl_Transform"
        Me.Lbl_Transform.Size = New System.Drawing.Size(156, 20)
        Me.Lbl_Transform.TabIndex = 24
        Me.Lbl_Transform.Text = "Transorm XYZ"
        '
        'Chp_UsePoint_Z
        '
        Me.Chp_UsePoint_Z.Location = New System.Drawing.Point(174, 228)
        Me.Chp_UsePoint_Z.MaskInput = "{double:-9.4}"
        Me.Chp_UsePoint_Z.Name = "Chp_UsePoint_Z"
        Me.Chp_UsePoint_Z.NullText = "0"
        Me.Chp_UsePoint_Z.NumericType = Infragistics.Win.UltraWinEditors.NumericType.[Double]
        Me.Chp_UsePoint_Z.Size = New System.Drawing.Size(123, 21)
        Me.Chp_UsePoint_Z.TabIndex = 31
        '
        'Chp_UsePoint_Y
        '
        Me.Chp_UsePoint_Y.Location = New System.Drawing.Point(174, 201)
        Me.Chp_UsePoint_Y.MaskInput = "{double:-9.4}"
        Me.Chp_UsePoint_Y.Name = "Chp_UsePoint_Y"
        Me.Chp_UsePoint_Y.NullText = "0"
        Me.Chp_UsePoint_Y.NumericType = Infragistics.Win.UltraWinEditors.NumericType.[Double]
        Me.Chp_UsePoint_Y.Size = New System.Drawing.Size(123, 21)
        Me.Chp_UsePoint_Y.TabIndex = 30
        '
        'Chp_UsePoint_X
        '
        Me.Chp_UsePoint_X.Location = New System.Drawing.Point(174, 174)
        Me.Chp_UsePoint_X.MaskInput = "{double:-9.4}"
        Me.Chp_UsePoint_X.Name = "Chp_UsePoint_X"
        Me.Chp_UsePoint_X.NullText = "0"
        Me.Chp_UsePoint_X.NumericType = Infragistics.Win.UltraWinEditors.NumericType.[Double]
        Me.Chp_UsePoint_X.Size = New System.Drawing.Size(123, 21)
        Me.Chp_UsePoint_X.TabIndex = 29
        '
        'Lbl_UsePoint
        '
        Appearance5.TextVAlignAsString = "Middle"
        Me.Lbl_UsePoint.Appearance = Appearance5
        Me.Lbl_UsePoint.Location = New System.Drawing.Point(12, 175)
        Me.Lbl_UsePoint.Name = "Lbl_UsePoint"
        Me.Lbl_UsePoint.Size = New System.Drawing.Size(156, 20)
        Me.Lbl_UsePoint.TabIndex = 28
        Me.Lbl_UsePoint.Text = "Point  XYZ"
        '
        'Ck_UsePoint
        '
        Me.Ck_UsePoint.Location = New System.Drawing.Point(12, 336)
        Me.Ck_UsePoint.Name = "Ck_UsePoint"
        Me.Ck_UsePoint.Size = New System.Drawing.Size(285, 20)
        Me.Ck_UsePoint.TabIndex = 32
        Me.Ck_UsePoint.Text = "Utiliser le point comme centre de rotation"
        '
        'cb_DirVector
        '
        Me.cb_DirVector.DropDownStyle = Infragistics.Win.DropDownStyle.DropDownList
        ValueListItem1.DataValue = 0
        ValueListItem1.DisplayText = "Basis.X"
        ValueListItem2.DataValue = 1
        ValueListItem2.DisplayText = "Basis.Y"
        ValueListItem3.DataValue = 2
        ValueListItem3.DisplayText = "Basis.Z"
        Me.cb_DirVector.Items.AddRange(New Infragistics.Win.ValueListItem() {ValueListItem1, ValueListItem2, ValueListItem3})
        Me.cb_DirVector.Location = New System.Drawing.Point(174, 39)
        Me.cb_DirVector.Name = "cb_DirVector"
        Me.cb_DirVector.Size = New System.Drawing.Size(123, 21)
        Me.cb_DirVector.TabIndex = 33
        '
        'CFRotateElement
        '
        Me.AcceptButton = Me.btnOk
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(317, 428)
        Me.ControlBox = False
        Me.Controls.Add(Me.cb_DirVector)
        Me.Controls.Add(Me.Ck_UsePoint)
        Me.Controls.Add(Me.Chp_UsePoint_Z)
        Me.Controls.Add(Me.Chp_UsePoint_Y)
        Me.Controls.Add(Me.Chp_UsePoint_X)
        Me.Controls.Add(Me.Lbl_UsePoint)
        Me.Controls.Add(Me.Chp_TransForm_Z)
        Me.Controls.Add(Me.Chp_TransForm_Y)
        Me.Controls.Add(Me.Chp_TransForm_X)
        Me.Controls.Add(Me.Lbl_Transform)
        Me.Controls.Add(Me.Chp_Centre_Z)
        Me.Controls.Add(Me.Chp_Centre_Y)
        Me.Controls.Add(Me.Chp_Centre_X)
        Me.Controls.Add(Me.Lbl_Centre)
        Me.Controls.Add(Me.Chp_Dir_Y)
        Me.Controls.Add(Me.Chp_Dir_Z)
        Me.Controls.Add(Me.Chp_Dir_X)
        Me.Controls.Add(Me.Lbl_Direction)
        Me.Controls.Add(Me.Lbl_Angle)
        Me.Controls.Add(Me.Chp_Angle)
        Me.Controls.Add(Me.btnOk)
        Me.Controls.Add(Me.btnCancel)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Name = "CFRotateElement"
        Me.Text = "Rotation d'un élément"
        CType(Me.Chp_Angle, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Chp_Dir_X, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Chp_Dir_Z, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Chp_Dir_Y, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Chp_Centre_X, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Chp_Centre_Y, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Chp_Centre_Z, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Chp_TransForm_Z, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Chp_TransForm_Y, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Chp_TransForm_X, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Chp_UsePoint_Z, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Chp_UsePoint_Y, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Chp_UsePoint_X, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Ck_UsePoint, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cb_DirVector, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Private WithEvents btnOk As System.Windows.Forms.Button
    Private WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents Chp_Angle As Infragistics.Win.UltraWinEditors.UltraNumericEditor
    Friend WithEvents Lbl_Angle As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents Chp_Dir_X As Infragistics.Win.UltraWinEditors.UltraNumericEditor
    Friend WithEvents Lbl_Direction As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents Chp_Dir_Z As Infragistics.Win.UltraWinEditors.UltraNumericEditor
    Friend WithEvents Chp_Dir_Y As Infragistics.Win.UltraWinEditors.UltraNumericEditor
    Friend WithEvents Chp_Centre_X As Infragistics.Win.UltraWinEditors.UltraNumericEditor
    Friend WithEvents Lbl_Centre As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents Chp_Centre_Y As Infragistics.Win.UltraWinEditors.UltraNumericEditor
    Friend WithEvents Chp_Centre_Z As Infragistics.Win.UltraWinEditors.UltraNumericEditor
    Friend WithEvents Chp_TransForm_Z As Infragistics.Win.UltraWinEditors.UltraNumericEditor
    Friend WithEvents Chp_TransForm_Y As Infragistics.Win.UltraWinEditors.UltraNumericEditor
    Friend WithEvents Chp_TransForm_X As Infragistics.Win.UltraWinEditors.UltraNumericEditor
    Friend WithEvents Lbl_Transform As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents Chp_UsePoint_Z As Infragistics.Win.UltraWinEditors.UltraNumericEditor
    Friend WithEvents Chp_UsePoint_Y As Infragistics.Win.UltraWinEditors.UltraNumericEditor
    Friend WithEvents Chp_UsePoint_X As Infragistics.Win.UltraWinEditors.UltraNumericEditor
    Friend WithEvents Lbl_UsePoint As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents Ck_UsePoint As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents cb_DirVector As Infragistics.Win.UltraWinEditors.UltraComboEditor
End Class
