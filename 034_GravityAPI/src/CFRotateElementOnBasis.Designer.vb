<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class CFRotateElementOnBasis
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
        Dim UltraToolTipInfo1 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Executer les rotations", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo2 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Annuler", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance15 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo3 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Rotation sur l'axe Z", Infragistics.Win.ToolTipImage.Info, "Image miniature", Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance20 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo4 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Rotation sur l'axe Y", Infragistics.Win.ToolTipImage.Info, "Image miniature", Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance24 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo5 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Rotation sur l'axe X", Infragistics.Win.ToolTipImage.Info, "Image miniature", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo6 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Reset les valeurs", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance3 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(CFRotateElementOnBasis))
        Me.BtnOk = New Infragistics.Win.Misc.UltraButton()
        Me.BtnCancel = New Infragistics.Win.Misc.UltraButton()
        Me.UltraToolTipManager = New Infragistics.Win.UltraWinToolTip.UltraToolTipManager(Me.components)
        Me.CkBasisZ = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.CkBasisY = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.CkBasisX = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.BtnReset = New Infragistics.Win.Misc.UltraButton()
        Me.ButtonPanel = New System.Windows.Forms.Panel()
        Me.MainPanel = New System.Windows.Forms.Panel()
        Me.LblAngleBasisZ = New Infragistics.Win.Misc.UltraLabel()
        Me.ChpAngleBasisZ = New Infragistics.Win.UltraWinEditors.UltraNumericEditor()
        Me.LblAngleBasisY = New Infragistics.Win.Misc.UltraLabel()
        Me.ChpAngleBasisY = New Infragistics.Win.UltraWinEditors.UltraNumericEditor()
        Me.LblAngleBasisX = New Infragistics.Win.Misc.UltraLabel()
        Me.ChpAngleBasisX = New Infragistics.Win.UltraWinEditors.UltraNumericEditor()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.GrpBasis = New Infragistics.Win.Misc.UltraGroupBox()
        Me.RbView = New Infragistics.Win.UltraWinEditors.UltraRadioButton()
        Me.RbOrigine = New Infragistics.Win.UltraWinEditors.UltraRadioButton()
        Me.RbElement = New Infragistics.Win.UltraWinEditors.UltraRadioButton()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        CType(Me.CkBasisZ, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CkBasisY, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CkBasisX, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ButtonPanel.SuspendLayout()
        Me.MainPanel.SuspendLayout()
        CType(Me.ChpAngleBasisZ, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ChpAngleBasisY, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ChpAngleBasisX, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel1.SuspendLayout()
        CType(Me.GrpBasis, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GrpBasis.SuspendLayout()
        CType(Me.RbView, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RbOrigine, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RbElement, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'BtnOk
        '
        Me.BtnOk.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BtnOk.ButtonStyle = Infragistics.Win.UIElementButtonStyle.Button
        Me.BtnOk.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.BtnOk.Location = New System.Drawing.Point(231, 13)
        Me.BtnOk.Name = "BtnOk"
        Me.BtnOk.Size = New System.Drawing.Size(80, 25)
        Me.BtnOk.TabIndex = 1
        Me.BtnOk.Text = "&Ok"
        UltraToolTipInfo1.ToolTipText = "Executer les rotations"
        Me.UltraToolTipManager.SetUltraToolTip(Me.BtnOk, UltraToolTipInfo1)
        '
        'BtnCancel
        '
        Me.BtnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.BtnCancel.ButtonStyle = Infragistics.Win.UIElementButtonStyle.Button
        Me.BtnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.BtnCancel.Location = New System.Drawing.Point(12, 13)
        Me.BtnCancel.Name = "BtnCancel"
        Me.BtnCancel.Size = New System.Drawing.Size(80, 25)
        Me.BtnCancel.TabIndex = 0
        Me.BtnCancel.Text = "&Annuler"
        UltraToolTipInfo2.ToolTipText = "Annuler"
        Me.UltraToolTipManager.SetUltraToolTip(Me.BtnCancel, UltraToolTipInfo2)
        '
        'UltraToolTipManager
        '
        Me.UltraToolTipManager.ContainingControl = Me
        '
        'CkBasisZ
        '
        Appearance15.ForeColor = System.Drawing.Color.Blue
        Me.CkBasisZ.Appearance = Appearance15
        Me.CkBasisZ.BackColor = System.Drawing.Color.Transparent
        Me.CkBasisZ.BackColorInternal = System.Drawing.Color.Transparent
        Me.CkBasisZ.Location = New System.Drawing.Point(8, 63)
        Me.CkBasisZ.Name = "CkBasisZ"
        Me.CkBasisZ.Size = New System.Drawing.Size(156, 21)
        Me.CkBasisZ.TabIndex = 15
        Me.CkBasisZ.Text = "Rotation sur l'axe Z"
        UltraToolTipInfo3.ToolTipImage = Infragistics.Win.ToolTipImage.Info
        UltraToolTipInfo3.ToolTipText = "Rotation sur l'axe Z"
        UltraToolTipInfo3.ToolTipTitle = "Image miniature"
        Me.UltraToolTipManager.SetUltraToolTip(Me.CkBasisZ, UltraToolTipInfo3)
        '
        'CkBasisY
        '
        Appearance20.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.CkBasisY.Appearance = Appearance20
        Me.CkBasisY.BackColor = System.Drawing.Color.Transparent
        Me.CkBasisY.BackColorInternal = System.Drawing.Color.Transparent
        Me.CkBasisY.Location = New System.Drawing.Point(8, 36)
        Me.CkBasisY.Name = "CkBasisY"
        Me.CkBasisY.Size = New System.Drawing.Size(156, 21)
        Me.CkBasisY.TabIndex = 12
        Me.CkBasisY.Text = "Rotation sur l'axe Y"
        UltraToolTipInfo4.ToolTipImage = Infragistics.Win.ToolTipImage.Info
        UltraToolTipInfo4.ToolTipText = "Rotation sur l'axe Y"
        UltraToolTipInfo4.ToolTipTitle = "Image miniature"
        Me.UltraToolTipManager.SetUltraToolTip(Me.CkBasisY, UltraToolTipInfo4)
        '
        'CkBasisX
        '
        Appearance24.ForeColor = System.Drawing.Color.Red
        Me.CkBasisX.Appearance = Appearance24
        Me.CkBasisX.BackColor = System.Drawing.Color.Transparent
        Me.CkBasisX.BackColorInternal = System.Drawing.Color.Transparent
        Me.CkBasisX.Location = New System.Drawing.Point(8, 9)
        Me.CkBasisX.Name = "CkBasisX"
        Me.CkBasisX.Size = New System.Drawing.Size(156, 21)
        Me.CkBasisX.TabIndex = 9
        Me.CkBasisX.Text = "Rotation sur l'axe X"
        UltraToolTipInfo5.ToolTipImage = Infragistics.Win.ToolTipImage.Info
        UltraToolTipInfo5.ToolTipText = "Rotation sur l'axe X"
        UltraToolTipInfo5.ToolTipTitle = "Image miniature"
        Me.UltraToolTipManager.SetUltraToolTip(Me.CkBasisX, UltraToolTipInfo5)
        '
        'BtnReset
        '
        Me.BtnReset.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BtnReset.ButtonStyle = Infragistics.Win.UIElementButtonStyle.Button
        Me.BtnReset.Location = New System.Drawing.Point(145, 13)
        Me.BtnReset.Name = "BtnReset"
        Me.BtnReset.Size = New System.Drawing.Size(80, 25)
        Me.BtnReset.TabIndex = 2
        Me.BtnReset.Text = "&Reset"
        UltraToolTipInfo6.ToolTipText = "Reset les valeurs"
        Me.UltraToolTipManager.SetUltraToolTip(Me.BtnReset, UltraToolTipInfo6)
        '
        'ButtonPanel
        '
        Me.ButtonPanel.Controls.Add(Me.BtnReset)
        Me.ButtonPanel.Controls.Add(Me.BtnOk)
        Me.ButtonPanel.Controls.Add(Me.BtnCancel)
        Me.ButtonPanel.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.ButtonPanel.Location = New System.Drawing.Point(0, 200)
        Me.ButtonPanel.Name = "ButtonPanel"
        Me.ButtonPanel.Size = New System.Drawing.Size(323, 50)
        Me.ButtonPanel.TabIndex = 3
        '
        'MainPanel
        '
        Me.MainPanel.Controls.Add(Me.LblAngleBasisZ)
        Me.MainPanel.Controls.Add(Me.ChpAngleBasisZ)
        Me.MainPanel.Controls.Add(Me.CkBasisZ)
        Me.MainPanel.Controls.Add(Me.LblAngleBasisY)
        Me.MainPanel.Controls.Add(Me.ChpAngleBasisY)
        Me.MainPanel.Controls.Add(Me.CkBasisY)
        Me.MainPanel.Controls.Add(Me.LblAngleBasisX)
        Me.MainPanel.Controls.Add(Me.ChpAngleBasisX)
        Me.MainPanel.Controls.Add(Me.CkBasisX)
        Me.MainPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.MainPanel.Location = New System.Drawing.Point(0, 108)
        Me.MainPanel.Name = "MainPanel"
        Me.MainPanel.Padding = New System.Windows.Forms.Padding(5)
        Me.MainPanel.Size = New System.Drawing.Size(323, 92)
        Me.MainPanel.TabIndex = 4
        '
        'LblAngleBasisZ
        '
        Appearance1.BackColor = System.Drawing.Color.Transparent
        Appearance1.ForeColor = System.Drawing.Color.Blue
        Appearance1.TextVAlignAsString = "Middle"
        Me.LblAngleBasisZ.Appearance = Appearance1
        Me.LblAngleBasisZ.Location = New System.Drawing.Point(178, 62)
        Me.LblAngleBasisZ.Name = "LblAngleBasisZ"
        Me.LblAngleBasisZ.Size = New System.Drawing.Size(47, 23)
        Me.LblAngleBasisZ.TabIndex = 17
        Me.LblAngleBasisZ.Text = "Angle"
        '
        'ChpAngleBasisZ
        '
        Me.ChpAngleBasisZ.Location = New System.Drawing.Point(231, 62)
        Me.ChpAngleBasisZ.MaskInput = "{double:-4.2}"
        Me.ChpAngleBasisZ.MaxValue = CType(360.0R, Object)
        Me.ChpAngleBasisZ.MinValue = CType(-360.0R, Object)
        Me.ChpAngleBasisZ.Name = "ChpAngleBasisZ"
        Me.ChpAngleBasisZ.NumericType = Infragistics.Win.UltraWinEditors.NumericType.[Double]
        Me.ChpAngleBasisZ.Size = New System.Drawing.Size(80, 21)
        Me.ChpAngleBasisZ.TabIndex = 16
        '
        'LblAngleBasisY
        '
        Appearance2.BackColor = System.Drawing.Color.Transparent
        Appearance2.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer))
        Appearance2.TextVAlignAsString = "Middle"
        Me.LblAngleBasisY.Appearance = Appearance2
        Me.LblAngleBasisY.Location = New System.Drawing.Point(178, 35)
        Me.LblAngleBasisY.Name = "LblAngleBasisY"
        Me.LblAngleBasisY.Size = New System.Drawing.Size(47, 23)
        Me.LblAngleBasisY.TabIndex = 14
        Me.LblAngleBasisY.Text = "Angle"
        '
        'ChpAngleBasisY
        '
        Me.ChpAngleBasisY.Location = New System.Drawing.Point(231, 35)
        Me.ChpAngleBasisY.MaskInput = "{double:-4.2}"
        Me.ChpAngleBasisY.MaxValue = CType(360.0R, Object)
        Me.ChpAngleBasisY.MinValue = CType(-360.0R, Object)
        Me.ChpAngleBasisY.Name = "ChpAngleBasisY"
        Me.ChpAngleBasisY.NumericType = Infragistics.Win.UltraWinEditors.NumericType.[Double]
        Me.ChpAngleBasisY.Size = New System.Drawing.Size(80, 21)
        Me.ChpAngleBasisY.TabIndex = 13
        '
        'LblAngleBasisX
        '
        Appearance3.BackColor = System.Drawing.Color.Transparent
        Appearance3.ForeColor = System.Drawing.Color.Red
        Appearance3.TextVAlignAsString = "Middle"
        Me.LblAngleBasisX.Appearance = Appearance3
        Me.LblAngleBasisX.Location = New System.Drawing.Point(178, 8)
        Me.LblAngleBasisX.Name = "LblAngleBasisX"
        Me.LblAngleBasisX.Size = New System.Drawing.Size(47, 23)
        Me.LblAngleBasisX.TabIndex = 11
        Me.LblAngleBasisX.Text = "Angle"
        '
        'ChpAngleBasisX
        '
        Me.ChpAngleBasisX.Location = New System.Drawing.Point(231, 8)
        Me.ChpAngleBasisX.MaskInput = "{double:-4.2}"
        Me.ChpAngleBasisX.MaxValue = CType(360.0R, Object)
        Me.ChpAngleBasisX.MinValue = CType(-360.0R, Object)
        Me.ChpAngleBasisX.Name = "ChpAngleBasisX"
        Me.ChpAngleBasisX.NumericType = Infragistics.Win.UltraWinEditors.NumericType.[Double]
        Me.ChpAngleBasisX.Size = New System.Drawing.Size(80, 21)
        Me.ChpAngleBasisX.TabIndex = 10
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.GrpBasis)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Padding = New System.Windows.Forms.Padding(3)
        Me.Panel1.Size = New System.Drawing.Size(323, 108)
        Me.Panel1.TabIndex = 5
        '
        'GrpBasis
        '
        Me.GrpBasis.Controls.Add(Me.PictureBox1)
        Me.GrpBasis.Controls.Add(Me.RbView)
        Me.GrpBasis.Controls.Add(Me.RbOrigine)
        Me.GrpBasis.Controls.Add(Me.RbElement)
        Me.GrpBasis.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GrpBasis.Location = New System.Drawing.Point(3, 3)
        Me.GrpBasis.Name = "GrpBasis"
        Me.GrpBasis.Size = New System.Drawing.Size(317, 102)
        Me.GrpBasis.TabIndex = 0
        Me.GrpBasis.Text = "Rotation basée sur les coordonnées de..."
        Me.GrpBasis.ViewStyle = Infragistics.Win.Misc.GroupBoxViewStyle.Office2007
        '
        'RbView
        '
        Me.RbView.BackColor = System.Drawing.Color.Transparent
        Me.RbView.BackColorInternal = System.Drawing.Color.Transparent
        Me.RbView.Location = New System.Drawing.Point(12, 75)
        Me.RbView.Name = "RbView"
        Me.RbView.Size = New System.Drawing.Size(105, 20)
        Me.RbView.TabIndex = 5
        Me.RbView.TabStop = False
        Me.RbView.Text = "La vue"
        '
        'RbOrigine
        '
        Me.RbOrigine.BackColor = System.Drawing.Color.Transparent
        Me.RbOrigine.BackColorInternal = System.Drawing.Color.Transparent
        Me.RbOrigine.Location = New System.Drawing.Point(12, 49)
        Me.RbOrigine.Name = "RbOrigine"
        Me.RbOrigine.Size = New System.Drawing.Size(105, 20)
        Me.RbOrigine.TabIndex = 4
        Me.RbOrigine.TabStop = False
        Me.RbOrigine.Text = "Origine "
        '
        'RbElement
        '
        Me.RbElement.BackColor = System.Drawing.Color.Transparent
        Me.RbElement.BackColorInternal = System.Drawing.Color.Transparent
        Me.RbElement.Checked = True
        Me.RbElement.Location = New System.Drawing.Point(12, 25)
        Me.RbElement.Name = "RbElement"
        Me.RbElement.Size = New System.Drawing.Size(105, 20)
        Me.RbElement.TabIndex = 3
        Me.RbElement.Text = "L'élément"
        '
        'PictureBox1
        '
        Me.PictureBox1.Image = Global.Gravity.API.My.Resources.Resources.Rotate_XYZ
        Me.PictureBox1.Location = New System.Drawing.Point(232, 22)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(75, 75)
        Me.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.PictureBox1.TabIndex = 6
        Me.PictureBox1.TabStop = False
        '
        'CFRotateElementOnBasis
        '
        Me.AcceptButton = Me.BtnOk
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.BtnCancel
        Me.ClientSize = New System.Drawing.Size(323, 250)
        Me.Controls.Add(Me.MainPanel)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.ButtonPanel)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "CFRotateElementOnBasis"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Rotation d'un élément"
        CType(Me.CkBasisZ, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CkBasisY, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CkBasisX, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ButtonPanel.ResumeLayout(False)
        Me.MainPanel.ResumeLayout(False)
        Me.MainPanel.PerformLayout()
        CType(Me.ChpAngleBasisZ, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ChpAngleBasisY, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ChpAngleBasisX, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel1.ResumeLayout(False)
        CType(Me.GrpBasis, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GrpBasis.ResumeLayout(False)
        CType(Me.RbView, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RbOrigine, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RbElement, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents BtnOk As Infragistics.Win.Misc.UltraButton
    Friend WithEvents BtnCancel As Infragistics.Win.Misc.UltraButton
    Friend WithEvents UltraToolTipManager As Infragistics.Win.UltraWinToolTip.UltraToolTipManager
    Friend WithEvents MainPanel As System.Windows.Forms.Panel
    Friend WithEvents LblAngleBasisZ As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents ChpAngleBasisZ As Infragistics.Win.UltraWinEditors.UltraNumericEditor
    Friend WithEvents CkBasisZ As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents LblAngleBasisY As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents ChpAngleBasisY As Infragistics.Win.UltraWinEditors.UltraNumericEditor
    Friend WithEvents CkBasisY As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents LblAngleBasisX As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents ChpAngleBasisX As Infragistics.Win.UltraWinEditors.UltraNumericEditor
    Friend WithEvents CkBasisX As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents ButtonPanel As System.Windows.Forms.Panel
    Friend WithEvents BtnReset As Infragistics.Win.Misc.UltraButton
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents GrpBasis As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents RbView As Infragistics.Win.UltraWinEditors.UltraRadioButton
    Friend WithEvents RbOrigine As Infragistics.Win.UltraWinEditors.UltraRadioButton
    Friend WithEvents RbElement As Infragistics.Win.UltraWinEditors.UltraRadioButton
End Class
