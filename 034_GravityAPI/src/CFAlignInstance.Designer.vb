<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class CFAlignInstance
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
        Me.components = New System.ComponentModel.Container()
        Dim UltraToolTipInfo8 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Aligne et déplace sur le second point...", Infragistics.Win.ToolTipImage.Info, "Image miniature", Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance29 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo9 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Rotation sur l'axe Z", Infragistics.Win.ToolTipImage.Info, "Image miniature", Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance30 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo10 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Rotation sur l'axe Y", Infragistics.Win.ToolTipImage.Info, "Image miniature", Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance31 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo11 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Rotation sur l'axe X", Infragistics.Win.ToolTipImage.Info, "Image miniature", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraTab1 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Dim UltraToolTipInfo2 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Connecte si aligne et déplace sur le second point checked", Infragistics.Win.ToolTipImage.Info, "Image miniature", Infragistics.Win.DefaultableBoolean.[Default])
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(CFAlignInstance))
        Me.TabPage1 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.CkAlignAndMove = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.LblAngleBasisZ = New Infragistics.Win.Misc.UltraLabel()
        Me.ChpAngleBasisZ = New Infragistics.Win.UltraWinEditors.UltraNumericEditor()
        Me.CkBasisZ = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.LblAngleBasisY = New Infragistics.Win.Misc.UltraLabel()
        Me.ChpAngleBasisY = New Infragistics.Win.UltraWinEditors.UltraNumericEditor()
        Me.CkBasisY = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.LblAngleBasisX = New Infragistics.Win.Misc.UltraLabel()
        Me.ChpAngleBasisX = New Infragistics.Win.UltraWinEditors.UltraNumericEditor()
        Me.CkBasisX = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.TbMain = New Infragistics.Win.UltraWinTabControl.UltraTabControl()
        Me.UltraTabSharedControlsPage1 = New Infragistics.Win.UltraWinTabControl.UltraTabSharedControlsPage()
        Me.BtnOk = New Infragistics.Win.Misc.UltraButton()
        Me.BtnCancel = New Infragistics.Win.Misc.UltraButton()
        Me.UltraToolTipManager = New Infragistics.Win.UltraWinToolTip.UltraToolTipManager(Me.components)
        Me.CkConnect = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.TabPage1.SuspendLayout()
        CType(Me.CkAlignAndMove, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ChpAngleBasisZ, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CkBasisZ, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ChpAngleBasisY, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CkBasisY, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ChpAngleBasisX, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CkBasisX, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TbMain, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TbMain.SuspendLayout()
        CType(Me.CkConnect, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'TabPage1
        '
        Me.TabPage1.Controls.Add(Me.CkConnect)
        Me.TabPage1.Controls.Add(Me.CkAlignAndMove)
        Me.TabPage1.Controls.Add(Me.LblAngleBasisZ)
        Me.TabPage1.Controls.Add(Me.ChpAngleBasisZ)
        Me.TabPage1.Controls.Add(Me.CkBasisZ)
        Me.TabPage1.Controls.Add(Me.LblAngleBasisY)
        Me.TabPage1.Controls.Add(Me.ChpAngleBasisY)
        Me.TabPage1.Controls.Add(Me.CkBasisY)
        Me.TabPage1.Controls.Add(Me.LblAngleBasisX)
        Me.TabPage1.Controls.Add(Me.ChpAngleBasisX)
        Me.TabPage1.Controls.Add(Me.CkBasisX)
        Me.TabPage1.Location = New System.Drawing.Point(1, 23)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Size = New System.Drawing.Size(380, 147)
        '
        'CkAlignAndMove
        '
        Me.CkAlignAndMove.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CkAlignAndMove.BackColor = System.Drawing.Color.Transparent
        Me.CkAlignAndMove.BackColorInternal = System.Drawing.Color.Transparent
        Me.CkAlignAndMove.Location = New System.Drawing.Point(11, 103)
        Me.CkAlignAndMove.Name = "CkAlignAndMove"
        Me.CkAlignAndMove.Size = New System.Drawing.Size(360, 21)
        Me.CkAlignAndMove.TabIndex = 9
        Me.CkAlignAndMove.Text = "Aligne et déplace sur le second point..."
        UltraToolTipInfo8.ToolTipImage = Infragistics.Win.ToolTipImage.Info
        UltraToolTipInfo8.ToolTipText = "Aligne et déplace sur le second point..."
        UltraToolTipInfo8.ToolTipTitle = "Image miniature"
        Me.UltraToolTipManager.SetUltraToolTip(Me.CkAlignAndMove, UltraToolTipInfo8)
        '
        'LblAngleBasisZ
        '
        Appearance29.BackColor = System.Drawing.Color.Transparent
        Appearance29.TextVAlignAsString = "Middle"
        Me.LblAngleBasisZ.Appearance = Appearance29
        Me.LblAngleBasisZ.Location = New System.Drawing.Point(185, 65)
        Me.LblAngleBasisZ.Name = "LblAngleBasisZ"
        Me.LblAngleBasisZ.Size = New System.Drawing.Size(100, 23)
        Me.LblAngleBasisZ.TabIndex = 8
        Me.LblAngleBasisZ.Text = "Angle BasisZ"
        '
        'ChpAngleBasisZ
        '
        Me.ChpAngleBasisZ.Location = New System.Drawing.Point(291, 65)
        Me.ChpAngleBasisZ.MaskInput = "{double:-4.2}"
        Me.ChpAngleBasisZ.MaxValue = 360.0R
        Me.ChpAngleBasisZ.MinValue = -360.0R
        Me.ChpAngleBasisZ.Name = "ChpAngleBasisZ"
        Me.ChpAngleBasisZ.NumericType = Infragistics.Win.UltraWinEditors.NumericType.[Double]
        Me.ChpAngleBasisZ.Size = New System.Drawing.Size(80, 21)
        Me.ChpAngleBasisZ.TabIndex = 7
        '
        'CkBasisZ
        '
        Me.CkBasisZ.BackColor = System.Drawing.Color.Transparent
        Me.CkBasisZ.BackColorInternal = System.Drawing.Color.Transparent
        Me.CkBasisZ.Location = New System.Drawing.Point(11, 66)
        Me.CkBasisZ.Name = "CkBasisZ"
        Me.CkBasisZ.Size = New System.Drawing.Size(156, 21)
        Me.CkBasisZ.TabIndex = 6
        Me.CkBasisZ.Text = "Rotation sur l'axe Z"
        UltraToolTipInfo9.ToolTipImage = Infragistics.Win.ToolTipImage.Info
        UltraToolTipInfo9.ToolTipText = "Rotation sur l'axe Z"
        UltraToolTipInfo9.ToolTipTitle = "Image miniature"
        Me.UltraToolTipManager.SetUltraToolTip(Me.CkBasisZ, UltraToolTipInfo9)
        '
        'LblAngleBasisY
        '
        Appearance30.BackColor = System.Drawing.Color.Transparent
        Appearance30.TextVAlignAsString = "Middle"
        Me.LblAngleBasisY.Appearance = Appearance30
        Me.LblAngleBasisY.Location = New System.Drawing.Point(185, 38)
        Me.LblAngleBasisY.Name = "LblAngleBasisY"
        Me.LblAngleBasisY.Size = New System.Drawing.Size(100, 23)
        Me.LblAngleBasisY.TabIndex = 5
        Me.LblAngleBasisY.Text = "Angle BasisY"
        '
        'ChpAngleBasisY
        '
        Me.ChpAngleBasisY.Location = New System.Drawing.Point(291, 38)
        Me.ChpAngleBasisY.MaskInput = "{double:-4.2}"
        Me.ChpAngleBasisY.MaxValue = 360.0R
        Me.ChpAngleBasisY.MinValue = -360.0R
        Me.ChpAngleBasisY.Name = "ChpAngleBasisY"
        Me.ChpAngleBasisY.NumericType = Infragistics.Win.UltraWinEditors.NumericType.[Double]
        Me.ChpAngleBasisY.Size = New System.Drawing.Size(80, 21)
        Me.ChpAngleBasisY.TabIndex = 4
        '
        'CkBasisY
        '
        Me.CkBasisY.BackColor = System.Drawing.Color.Transparent
        Me.CkBasisY.BackColorInternal = System.Drawing.Color.Transparent
        Me.CkBasisY.Location = New System.Drawing.Point(11, 39)
        Me.CkBasisY.Name = "CkBasisY"
        Me.CkBasisY.Size = New System.Drawing.Size(156, 21)
        Me.CkBasisY.TabIndex = 3
        Me.CkBasisY.Text = "Rotation sur l'axe Y"
        UltraToolTipInfo10.ToolTipImage = Infragistics.Win.ToolTipImage.Info
        UltraToolTipInfo10.ToolTipText = "Rotation sur l'axe Y"
        UltraToolTipInfo10.ToolTipTitle = "Image miniature"
        Me.UltraToolTipManager.SetUltraToolTip(Me.CkBasisY, UltraToolTipInfo10)
        '
        'LblAngleBasisX
        '
        Appearance31.BackColor = System.Drawing.Color.Transparent
        Appearance31.TextVAlignAsString = "Middle"
        Me.LblAngleBasisX.Appearance = Appearance31
        Me.LblAngleBasisX.Location = New System.Drawing.Point(185, 11)
        Me.LblAngleBasisX.Name = "LblAngleBasisX"
        Me.LblAngleBasisX.Size = New System.Drawing.Size(100, 23)
        Me.LblAngleBasisX.TabIndex = 2
        Me.LblAngleBasisX.Text = "Angle BasisX"
        '
        'ChpAngleBasisX
        '
        Me.ChpAngleBasisX.Location = New System.Drawing.Point(291, 11)
        Me.ChpAngleBasisX.MaskInput = "{double:-4.2}"
        Me.ChpAngleBasisX.MaxValue = 360.0R
        Me.ChpAngleBasisX.MinValue = -360.0R
        Me.ChpAngleBasisX.Name = "ChpAngleBasisX"
        Me.ChpAngleBasisX.NumericType = Infragistics.Win.UltraWinEditors.NumericType.[Double]
        Me.ChpAngleBasisX.Size = New System.Drawing.Size(80, 21)
        Me.ChpAngleBasisX.TabIndex = 1
        '
        'CkBasisX
        '
        Me.CkBasisX.BackColor = System.Drawing.Color.Transparent
        Me.CkBasisX.BackColorInternal = System.Drawing.Color.Transparent
        Me.CkBasisX.Location = New System.Drawing.Point(11, 12)
        Me.CkBasisX.Name = "CkBasisX"
        Me.CkBasisX.Size = New System.Drawing.Size(156, 21)
        Me.CkBasisX.TabIndex = 0
        Me.CkBasisX.Text = "Rotation sur l'axe X"
        UltraToolTipInfo11.ToolTipImage = Infragistics.Win.ToolTipImage.Info
        UltraToolTipInfo11.ToolTipText = "Rotation sur l'axe X"
        UltraToolTipInfo11.ToolTipTitle = "Image miniature"
        Me.UltraToolTipManager.SetUltraToolTip(Me.CkBasisX, UltraToolTipInfo11)
        '
        'TbMain
        '
        Me.TbMain.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TbMain.Controls.Add(Me.UltraTabSharedControlsPage1)
        Me.TbMain.Controls.Add(Me.TabPage1)
        Me.TbMain.Location = New System.Drawing.Point(0, 0)
        Me.TbMain.Name = "TbMain"
        Me.TbMain.SharedControlsPage = Me.UltraTabSharedControlsPage1
        Me.TbMain.Size = New System.Drawing.Size(384, 173)
        Me.TbMain.TabIndex = 2
        UltraTab1.Key = "General"
        UltraTab1.TabPage = Me.TabPage1
        UltraTab1.Text = "Général"
        Me.TbMain.Tabs.AddRange(New Infragistics.Win.UltraWinTabControl.UltraTab() {UltraTab1})
        '
        'UltraTabSharedControlsPage1
        '
        Me.UltraTabSharedControlsPage1.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabSharedControlsPage1.Name = "UltraTabSharedControlsPage1"
        Me.UltraTabSharedControlsPage1.Size = New System.Drawing.Size(380, 147)
        '
        'BtnOk
        '
        Me.BtnOk.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BtnOk.ButtonStyle = Infragistics.Win.UIElementButtonStyle.Button
        Me.BtnOk.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.BtnOk.Location = New System.Drawing.Point(292, 179)
        Me.BtnOk.Name = "BtnOk"
        Me.BtnOk.Size = New System.Drawing.Size(80, 25)
        Me.BtnOk.TabIndex = 1
        Me.BtnOk.Text = "&Ok"
        '
        'BtnCancel
        '
        Me.BtnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.BtnCancel.ButtonStyle = Infragistics.Win.UIElementButtonStyle.Button
        Me.BtnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.BtnCancel.Location = New System.Drawing.Point(12, 179)
        Me.BtnCancel.Name = "BtnCancel"
        Me.BtnCancel.Size = New System.Drawing.Size(80, 25)
        Me.BtnCancel.TabIndex = 0
        Me.BtnCancel.Text = "&Annuler"
        '
        'UltraToolTipManager
        '
        Me.UltraToolTipManager.ContainingControl = Me
        '
        'CkConnect
        '
        Me.CkConnect.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CkConnect.BackColor = System.Drawing.Color.Transparent
        Me.CkConnect.BackColorInternal = System.Drawing.Color.Transparent
        Me.CkConnect.Location = New System.Drawing.Point(11, 123)
        Me.CkConnect.Name = "CkConnect"
        Me.CkConnect.Size = New System.Drawing.Size(360, 21)
        Me.CkConnect.TabIndex = 10
        Me.CkConnect.Text = "Connecte"
        UltraToolTipInfo2.ToolTipImage = Infragistics.Win.ToolTipImage.Info
        UltraToolTipInfo2.ToolTipText = "Connecte si aligne et déplace sur le second point checked"
        UltraToolTipInfo2.ToolTipTitle = "Image miniature"
        Me.UltraToolTipManager.SetUltraToolTip(Me.CkConnect, UltraToolTipInfo2)
        '
        'CFAlignInstance
        '
        Me.AcceptButton = Me.BtnOk
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.BtnCancel
        Me.ClientSize = New System.Drawing.Size(384, 211)
        Me.Controls.Add(Me.BtnCancel)
        Me.Controls.Add(Me.BtnOk)
        Me.Controls.Add(Me.TbMain)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximumSize = New System.Drawing.Size(400, 250)
        Me.MinimumSize = New System.Drawing.Size(400, 220)
        Me.Name = "CFAlignInstance"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Aligne Instance"
        Me.TabPage1.ResumeLayout(False)
        Me.TabPage1.PerformLayout()
        CType(Me.CkAlignAndMove, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ChpAngleBasisZ, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CkBasisZ, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ChpAngleBasisY, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CkBasisY, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ChpAngleBasisX, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CkBasisX, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TbMain, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TbMain.ResumeLayout(False)
        CType(Me.CkConnect, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents TbMain As Infragistics.Win.UltraWinTabControl.UltraTabControl
    Friend WithEvents UltraTabSharedControlsPage1 As Infragistics.Win.UltraWinTabControl.UltraTabSharedControlsPage
    Friend WithEvents TabPage1 As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents BtnOk As Infragistics.Win.Misc.UltraButton
    Friend WithEvents BtnCancel As Infragistics.Win.Misc.UltraButton
    Friend WithEvents CkBasisX As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents UltraToolTipManager As Infragistics.Win.UltraWinToolTip.UltraToolTipManager
    Friend WithEvents LblAngleBasisZ As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents ChpAngleBasisZ As Infragistics.Win.UltraWinEditors.UltraNumericEditor
    Friend WithEvents CkBasisZ As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents LblAngleBasisY As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents ChpAngleBasisY As Infragistics.Win.UltraWinEditors.UltraNumericEditor
    Friend WithEvents CkBasisY As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents LblAngleBasisX As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents ChpAngleBasisX As Infragistics.Win.UltraWinEditors.UltraNumericEditor
    Friend WithEvents CkAlignAndMove As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents CkConnect As Infragistics.Win.UltraWinEditors.UltraCheckEditor
End Class
