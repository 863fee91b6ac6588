<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class CFGetConnectors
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
        Dim Appearance4 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance9 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance10 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance5 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance6 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance7 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance8 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance11 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance12 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance18 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance20 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance16 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance17 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance3 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance13 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance14 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance15 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance19 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance23 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance24 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance21 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance22 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Me.btnOk = New System.Windows.Forms.Button()
        Me.Lbl_Con1_Direction = New Infragistics.Win.Misc.UltraLabel()
        Me.GrpCn_1 = New Infragistics.Win.Misc.UltraGroupBox()
        Me.Chp_Cn1_Origine_Z = New System.Windows.Forms.TextBox()
        Me.Chp_Cn1_Origine_Y = New System.Windows.Forms.TextBox()
        Me.Chp_Cn1_Origine_X = New System.Windows.Forms.TextBox()
        Me.Chp_Cn1_Dir_Z = New System.Windows.Forms.TextBox()
        Me.Chp_Cn1_Dir_Y = New System.Windows.Forms.TextBox()
        Me.Chp_Cn1_Dir_X = New System.Windows.Forms.TextBox()
        Me.UltraLabel1 = New Infragistics.Win.Misc.UltraLabel()
        Me.UltraLabel2 = New Infragistics.Win.Misc.UltraLabel()
        Me.UltraLabel3 = New Infragistics.Win.Misc.UltraLabel()
        Me.Lbl_Con1_Origine_Z = New Infragistics.Win.Misc.UltraLabel()
        Me.Lbl_Con1_Origine_Y = New Infragistics.Win.Misc.UltraLabel()
        Me.Lbl_Con1_Origine_X = New Infragistics.Win.Misc.UltraLabel()
        Me.Lbl_Cn1_Origine = New Infragistics.Win.Misc.UltraLabel()
        Me.GrpCn_2 = New Infragistics.Win.Misc.UltraGroupBox()
        Me.Chp_Cn2_Origine_Z = New System.Windows.Forms.TextBox()
        Me.Chp_Cn2_Origine_Y = New System.Windows.Forms.TextBox()
        Me.Chp_Cn2_Origine_X = New System.Windows.Forms.TextBox()
        Me.Chp_Cn2_Dir_Z = New System.Windows.Forms.TextBox()
        Me.Chp_Cn2_Dir_Y = New System.Windows.Forms.TextBox()
        Me.Chp_Cn2_Dir_X = New System.Windows.Forms.TextBox()
        Me.UltraLabel4 = New Infragistics.Win.Misc.UltraLabel()
        Me.UltraLabel5 = New Infragistics.Win.Misc.UltraLabel()
        Me.UltraLabel6 = New Infragistics.Win.Misc.UltraLabel()
        Me.Lbl_Con2_Origine_Z = New Infragistics.Win.Misc.UltraLabel()
        Me.Lbl_Con2_Origine_Y = New Infragistics.Win.Misc.UltraLabel()
        Me.Lbl_Con2_Origine_X = New Infragistics.Win.Misc.UltraLabel()
        Me.Lbl_Cn2_Origine = New Infragistics.Win.Misc.UltraLabel()
        Me.Lbl_Con2_Direction = New Infragistics.Win.Misc.UltraLabel()
        Me.LblRadiusUnit_1 = New Infragistics.Win.Misc.UltraLabel()
        Me.LblRadius_1 = New Infragistics.Win.Misc.UltraLabel()
        Me.UltraLabel9 = New Infragistics.Win.Misc.UltraLabel()
        Me.UltraLabel10 = New Infragistics.Win.Misc.UltraLabel()
        Me.ChpRadius_1 = New System.Windows.Forms.TextBox()
        Me.ChpDiameter_1 = New System.Windows.Forms.TextBox()
        Me.ChpDiameter_2 = New System.Windows.Forms.TextBox()
        Me.ChpRadius_2 = New System.Windows.Forms.TextBox()
        Me.LblRadiusUnit_2 = New Infragistics.Win.Misc.UltraLabel()
        Me.LblRadius_2 = New Infragistics.Win.Misc.UltraLabel()
        CType(Me.GrpCn_1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GrpCn_1.SuspendLayout()
        CType(Me.GrpCn_2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GrpCn_2.SuspendLayout()
        Me.SuspendLayout()
        '
        'btnOk
        '
        Me.btnOk.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnOk.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.btnOk.Location = New System.Drawing.Point(431, 468)
        Me.btnOk.Name = "btnOk"
        Me.btnOk.Size = New System.Drawing.Size(75, 25)
        Me.btnOk.TabIndex = 12
        Me.btnOk.Text = "OK"
        Me.btnOk.UseVisualStyleBackColor = True
        '
        'Lbl_Con1_Direction
        '
        Me.Lbl_Con1_Direction.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance1.TextVAlignAsString = "Middle"
        Me.Lbl_Con1_Direction.Appearance = Appearance1
        Me.Lbl_Con1_Direction.Location = New System.Drawing.Point(15, 31)
        Me.Lbl_Con1_Direction.Name = "Lbl_Con1_Direction"
        Me.Lbl_Con1_Direction.Size = New System.Drawing.Size(143, 20)
        Me.Lbl_Con1_Direction.TabIndex = 34
        Me.Lbl_Con1_Direction.Text = "Vecteur de direction XYZ"
        '
        'GrpCn_1
        '
        Me.GrpCn_1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance4.BackColor = System.Drawing.Color.Transparent
        Me.GrpCn_1.ContentAreaAppearance = Appearance4
        Me.GrpCn_1.Controls.Add(Me.ChpDiameter_1)
        Me.GrpCn_1.Controls.Add(Me.ChpRadius_1)
        Me.GrpCn_1.Controls.Add(Me.UltraLabel9)
        Me.GrpCn_1.Controls.Add(Me.UltraLabel10)
        Me.GrpCn_1.Controls.Add(Me.LblRadiusUnit_1)
        Me.GrpCn_1.Controls.Add(Me.LblRadius_1)
        Me.GrpCn_1.Controls.Add(Me.Chp_Cn1_Origine_Z)
        Me.GrpCn_1.Controls.Add(Me.Chp_Cn1_Origine_Y)
        Me.GrpCn_1.Controls.Add(Me.Chp_Cn1_Origine_X)
        Me.GrpCn_1.Controls.Add(Me.Chp_Cn1_Dir_Z)
        Me.GrpCn_1.Controls.Add(Me.Chp_Cn1_Dir_Y)
        Me.GrpCn_1.Controls.Add(Me.Chp_Cn1_Dir_X)
        Me.GrpCn_1.Controls.Add(Me.UltraLabel1)
        Me.GrpCn_1.Controls.Add(Me.UltraLabel2)
        Me.GrpCn_1.Controls.Add(Me.UltraLabel3)
        Me.GrpCn_1.Controls.Add(Me.Lbl_Con1_Origine_Z)
        Me.GrpCn_1.Controls.Add(Me.Lbl_Con1_Origine_Y)
        Me.GrpCn_1.Controls.Add(Me.Lbl_Con1_Origine_X)
        Me.GrpCn_1.Controls.Add(Me.Lbl_Cn1_Origine)
        Me.GrpCn_1.Controls.Add(Me.Lbl_Con1_Direction)
        Me.GrpCn_1.Location = New System.Drawing.Point(12, 12)
        Me.GrpCn_1.Name = "GrpCn_1"
        Me.GrpCn_1.Size = New System.Drawing.Size(492, 220)
        Me.GrpCn_1.TabIndex = 51
        Me.GrpCn_1.Text = "Connecteur 1"
        Me.GrpCn_1.ViewStyle = Infragistics.Win.Misc.GroupBoxViewStyle.Office2003
        '
        'Chp_Cn1_Origine_Z
        '
        Me.Chp_Cn1_Origine_Z.BackColor = System.Drawing.Color.White
        Me.Chp_Cn1_Origine_Z.Location = New System.Drawing.Point(220, 164)
        Me.Chp_Cn1_Origine_Z.Name = "Chp_Cn1_Origine_Z"
        Me.Chp_Cn1_Origine_Z.ReadOnly = True
        Me.Chp_Cn1_Origine_Z.Size = New System.Drawing.Size(256, 20)
        Me.Chp_Cn1_Origine_Z.TabIndex = 53
        Me.Chp_Cn1_Origine_Z.Text = "0.00"
        Me.Chp_Cn1_Origine_Z.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Chp_Cn1_Origine_Y
        '
        Me.Chp_Cn1_Origine_Y.BackColor = System.Drawing.Color.White
        Me.Chp_Cn1_Origine_Y.Location = New System.Drawing.Point(220, 138)
        Me.Chp_Cn1_Origine_Y.Name = "Chp_Cn1_Origine_Y"
        Me.Chp_Cn1_Origine_Y.ReadOnly = True
        Me.Chp_Cn1_Origine_Y.Size = New System.Drawing.Size(256, 20)
        Me.Chp_Cn1_Origine_Y.TabIndex = 52
        Me.Chp_Cn1_Origine_Y.Text = "0.00"
        Me.Chp_Cn1_Origine_Y.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Chp_Cn1_Origine_X
        '
        Me.Chp_Cn1_Origine_X.BackColor = System.Drawing.Color.White
        Me.Chp_Cn1_Origine_X.Location = New System.Drawing.Point(220, 111)
        Me.Chp_Cn1_Origine_X.Name = "Chp_Cn1_Origine_X"
        Me.Chp_Cn1_Origine_X.ReadOnly = True
        Me.Chp_Cn1_Origine_X.Size = New System.Drawing.Size(256, 20)
        Me.Chp_Cn1_Origine_X.TabIndex = 51
        Me.Chp_Cn1_Origine_X.Text = "0.00"
        Me.Chp_Cn1_Origine_X.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Chp_Cn1_Dir_Z
        '
        Me.Chp_Cn1_Dir_Z.BackColor = System.Drawing.Color.White
        Me.Chp_Cn1_Dir_Z.Location = New System.Drawing.Point(220, 84)
        Me.Chp_Cn1_Dir_Z.Name = "Chp_Cn1_Dir_Z"
        Me.Chp_Cn1_Dir_Z.ReadOnly = True
        Me.Chp_Cn1_Dir_Z.Size = New System.Drawing.Size(256, 20)
        Me.Chp_Cn1_Dir_Z.TabIndex = 50
        Me.Chp_Cn1_Dir_Z.Text = "0,0,0"
        Me.Chp_Cn1_Dir_Z.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Chp_Cn1_Dir_Y
        '
        Me.Chp_Cn1_Dir_Y.BackColor = System.Drawing.Color.White
        Me.Chp_Cn1_Dir_Y.Location = New System.Drawing.Point(220, 58)
        Me.Chp_Cn1_Dir_Y.Name = "Chp_Cn1_Dir_Y"
        Me.Chp_Cn1_Dir_Y.ReadOnly = True
        Me.Chp_Cn1_Dir_Y.Size = New System.Drawing.Size(256, 20)
        Me.Chp_Cn1_Dir_Y.TabIndex = 49
        Me.Chp_Cn1_Dir_Y.Text = "0,0,0"
        Me.Chp_Cn1_Dir_Y.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Chp_Cn1_Dir_X
        '
        Me.Chp_Cn1_Dir_X.BackColor = System.Drawing.Color.White
        Me.Chp_Cn1_Dir_X.Location = New System.Drawing.Point(220, 31)
        Me.Chp_Cn1_Dir_X.Name = "Chp_Cn1_Dir_X"
        Me.Chp_Cn1_Dir_X.ReadOnly = True
        Me.Chp_Cn1_Dir_X.Size = New System.Drawing.Size(256, 20)
        Me.Chp_Cn1_Dir_X.TabIndex = 48
        Me.Chp_Cn1_Dir_X.Text = "0,0,0"
        Me.Chp_Cn1_Dir_X.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'UltraLabel1
        '
        Me.UltraLabel1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance9.TextHAlignAsString = "Right"
        Appearance9.TextVAlignAsString = "Middle"
        Me.UltraLabel1.Appearance = Appearance9
        Me.UltraLabel1.Location = New System.Drawing.Point(164, 84)
        Me.UltraLabel1.Name = "UltraLabel1"
        Me.UltraLabel1.Size = New System.Drawing.Size(50, 20)
        Me.UltraLabel1.TabIndex = 47
        Me.UltraLabel1.Text = "Basis Z"
        '
        'UltraLabel2
        '
        Me.UltraLabel2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance10.TextHAlignAsString = "Right"
        Appearance10.TextVAlignAsString = "Middle"
        Me.UltraLabel2.Appearance = Appearance10
        Me.UltraLabel2.Location = New System.Drawing.Point(164, 58)
        Me.UltraLabel2.Name = "UltraLabel2"
        Me.UltraLabel2.Size = New System.Drawing.Size(50, 20)
        Me.UltraLabel2.TabIndex = 46
        Me.UltraLabel2.Text = "Basis Y"
        '
        'UltraLabel3
        '
        Me.UltraLabel3.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance5.TextHAlignAsString = "Right"
        Appearance5.TextVAlignAsString = "Middle"
        Me.UltraLabel3.Appearance = Appearance5
        Me.UltraLabel3.Location = New System.Drawing.Point(164, 31)
        Me.UltraLabel3.Name = "UltraLabel3"
        Me.UltraLabel3.Size = New System.Drawing.Size(50, 20)
        Me.UltraLabel3.TabIndex = 45
        Me.UltraLabel3.Text = "Basis X"
        '
        'Lbl_Con1_Origine_Z
        '
        Me.Lbl_Con1_Origine_Z.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance6.TextHAlignAsString = "Right"
        Appearance6.TextVAlignAsString = "Middle"
        Me.Lbl_Con1_Origine_Z.Appearance = Appearance6
        Me.Lbl_Con1_Origine_Z.Location = New System.Drawing.Point(164, 164)
        Me.Lbl_Con1_Origine_Z.Name = "Lbl_Con1_Origine_Z"
        Me.Lbl_Con1_Origine_Z.Size = New System.Drawing.Size(50, 20)
        Me.Lbl_Con1_Origine_Z.TabIndex = 44
        Me.Lbl_Con1_Origine_Z.Text = "Z"
        '
        'Lbl_Con1_Origine_Y
        '
        Me.Lbl_Con1_Origine_Y.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance7.TextHAlignAsString = "Right"
        Appearance7.TextVAlignAsString = "Middle"
        Me.Lbl_Con1_Origine_Y.Appearance = Appearance7
        Me.Lbl_Con1_Origine_Y.Location = New System.Drawing.Point(164, 138)
        Me.Lbl_Con1_Origine_Y.Name = "Lbl_Con1_Origine_Y"
        Me.Lbl_Con1_Origine_Y.Size = New System.Drawing.Size(50, 20)
        Me.Lbl_Con1_Origine_Y.TabIndex = 43
        Me.Lbl_Con1_Origine_Y.Text = "Y"
        '
        'Lbl_Con1_Origine_X
        '
        Me.Lbl_Con1_Origine_X.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance8.TextHAlignAsString = "Right"
        Appearance8.TextVAlignAsString = "Middle"
        Me.Lbl_Con1_Origine_X.Appearance = Appearance8
        Me.Lbl_Con1_Origine_X.Location = New System.Drawing.Point(164, 111)
        Me.Lbl_Con1_Origine_X.Name = "Lbl_Con1_Origine_X"
        Me.Lbl_Con1_Origine_X.Size = New System.Drawing.Size(50, 20)
        Me.Lbl_Con1_Origine_X.TabIndex = 42
        Me.Lbl_Con1_Origine_X.Text = "X"
        '
        'Lbl_Cn1_Origine
        '
        Me.Lbl_Cn1_Origine.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance11.TextVAlignAsString = "Middle"
        Me.Lbl_Cn1_Origine.Appearance = Appearance11
        Me.Lbl_Cn1_Origine.Location = New System.Drawing.Point(15, 111)
        Me.Lbl_Cn1_Origine.Name = "Lbl_Cn1_Origine"
        Me.Lbl_Cn1_Origine.Size = New System.Drawing.Size(143, 20)
        Me.Lbl_Cn1_Origine.TabIndex = 38
        Me.Lbl_Cn1_Origine.Text = "Origine"
        '
        'GrpCn_2
        '
        Me.GrpCn_2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance12.BackColor = System.Drawing.Color.Transparent
        Me.GrpCn_2.ContentAreaAppearance = Appearance12
        Me.GrpCn_2.Controls.Add(Me.ChpDiameter_2)
        Me.GrpCn_2.Controls.Add(Me.ChpRadius_2)
        Me.GrpCn_2.Controls.Add(Me.LblRadiusUnit_2)
        Me.GrpCn_2.Controls.Add(Me.LblRadius_2)
        Me.GrpCn_2.Controls.Add(Me.Chp_Cn2_Origine_Z)
        Me.GrpCn_2.Controls.Add(Me.Chp_Cn2_Origine_Y)
        Me.GrpCn_2.Controls.Add(Me.Chp_Cn2_Origine_X)
        Me.GrpCn_2.Controls.Add(Me.Chp_Cn2_Dir_Z)
        Me.GrpCn_2.Controls.Add(Me.Chp_Cn2_Dir_Y)
        Me.GrpCn_2.Controls.Add(Me.Chp_Cn2_Dir_X)
        Me.GrpCn_2.Controls.Add(Me.UltraLabel4)
        Me.GrpCn_2.Controls.Add(Me.UltraLabel5)
        Me.GrpCn_2.Controls.Add(Me.UltraLabel6)
        Me.GrpCn_2.Controls.Add(Me.Lbl_Con2_Origine_Z)
        Me.GrpCn_2.Controls.Add(Me.Lbl_Con2_Origine_Y)
        Me.GrpCn_2.Controls.Add(Me.Lbl_Con2_Origine_X)
        Me.GrpCn_2.Controls.Add(Me.Lbl_Cn2_Origine)
        Me.GrpCn_2.Controls.Add(Me.Lbl_Con2_Direction)
        Me.GrpCn_2.Location = New System.Drawing.Point(14, 238)
        Me.GrpCn_2.Name = "GrpCn_2"
        Me.GrpCn_2.Size = New System.Drawing.Size(492, 221)
        Me.GrpCn_2.TabIndex = 52
        Me.GrpCn_2.Text = "Connecteur 2"
        Me.GrpCn_2.ViewStyle = Infragistics.Win.Misc.GroupBoxViewStyle.Office2003
        '
        'Chp_Cn2_Origine_Z
        '
        Me.Chp_Cn2_Origine_Z.BackColor = System.Drawing.Color.White
        Me.Chp_Cn2_Origine_Z.Location = New System.Drawing.Point(220, 164)
        Me.Chp_Cn2_Origine_Z.Name = "Chp_Cn2_Origine_Z"
        Me.Chp_Cn2_Origine_Z.ReadOnly = True
        Me.Chp_Cn2_Origine_Z.Size = New System.Drawing.Size(256, 20)
        Me.Chp_Cn2_Origine_Z.TabIndex = 59
        Me.Chp_Cn2_Origine_Z.Text = "0.00"
        Me.Chp_Cn2_Origine_Z.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Chp_Cn2_Origine_Y
        '
        Me.Chp_Cn2_Origine_Y.BackColor = System.Drawing.Color.White
        Me.Chp_Cn2_Origine_Y.Location = New System.Drawing.Point(220, 138)
        Me.Chp_Cn2_Origine_Y.Name = "Chp_Cn2_Origine_Y"
        Me.Chp_Cn2_Origine_Y.ReadOnly = True
        Me.Chp_Cn2_Origine_Y.Size = New System.Drawing.Size(256, 20)
        Me.Chp_Cn2_Origine_Y.TabIndex = 58
        Me.Chp_Cn2_Origine_Y.Text = "0.00"
        Me.Chp_Cn2_Origine_Y.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Chp_Cn2_Origine_X
        '
        Me.Chp_Cn2_Origine_X.BackColor = System.Drawing.Color.White
        Me.Chp_Cn2_Origine_X.Location = New System.Drawing.Point(220, 111)
        Me.Chp_Cn2_Origine_X.Name = "Chp_Cn2_Origine_X"
        Me.Chp_Cn2_Origine_X.ReadOnly = True
        Me.Chp_Cn2_Origine_X.Size = New System.Drawing.Size(256, 20)
        Me.Chp_Cn2_Origine_X.TabIndex = 57
        Me.Chp_Cn2_Origine_X.Text = "0.00"
        Me.Chp_Cn2_Origine_X.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Chp_Cn2_Dir_Z
        '
        Me.Chp_Cn2_Dir_Z.BackColor = System.Drawing.Color.White
        Me.Chp_Cn2_Dir_Z.Location = New System.Drawing.Point(220, 84)
        Me.Chp_Cn2_Dir_Z.Name = "Chp_Cn2_Dir_Z"
        Me.Chp_Cn2_Dir_Z.ReadOnly = True
        Me.Chp_Cn2_Dir_Z.Size = New System.Drawing.Size(256, 20)
        Me.Chp_Cn2_Dir_Z.TabIndex = 56
        Me.Chp_Cn2_Dir_Z.Text = "0,0,0"
        Me.Chp_Cn2_Dir_Z.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Chp_Cn2_Dir_Y
        '
        Me.Chp_Cn2_Dir_Y.BackColor = System.Drawing.Color.White
        Me.Chp_Cn2_Dir_Y.Location = New System.Drawing.Point(220, 58)
        Me.Chp_Cn2_Dir_Y.Name = "Chp_Cn2_Dir_Y"
        Me.Chp_Cn2_Dir_Y.ReadOnly = True
        Me.Chp_Cn2_Dir_Y.Size = New System.Drawing.Size(256, 20)
        Me.Chp_Cn2_Dir_Y.TabIndex = 55
        Me.Chp_Cn2_Dir_Y.Text = "0,0,0"
        Me.Chp_Cn2_Dir_Y.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Chp_Cn2_Dir_X
        '
        Me.Chp_Cn2_Dir_X.BackColor = System.Drawing.Color.White
        Me.Chp_Cn2_Dir_X.Location = New System.Drawing.Point(220, 31)
        Me.Chp_Cn2_Dir_X.Name = "Chp_Cn2_Dir_X"
        Me.Chp_Cn2_Dir_X.ReadOnly = True
        Me.Chp_Cn2_Dir_X.Size = New System.Drawing.Size(256, 20)
        Me.Chp_Cn2_Dir_X.TabIndex = 54
        Me.Chp_Cn2_Dir_X.Text = "0,0,0"
        Me.Chp_Cn2_Dir_X.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'UltraLabel4
        '
        Me.UltraLabel4.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance2.TextHAlignAsString = "Right"
        Appearance2.TextVAlignAsString = "Middle"
        Me.UltraLabel4.Appearance = Appearance2
        Me.UltraLabel4.Location = New System.Drawing.Point(164, 84)
        Me.UltraLabel4.Name = "UltraLabel4"
        Me.UltraLabel4.Size = New System.Drawing.Size(50, 20)
        Me.UltraLabel4.TabIndex = 53
        Me.UltraLabel4.Text = "Basis Z"
        '
        'UltraLabel5
        '
        Me.UltraLabel5.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance3.TextHAlignAsString = "Right"
        Appearance3.TextVAlignAsString = "Middle"
        Me.UltraLabel5.Appearance = Appearance3
        Me.UltraLabel5.Location = New System.Drawing.Point(164, 58)
        Me.UltraLabel5.Name = "UltraLabel5"
        Me.UltraLabel5.Size = New System.Drawing.Size(50, 20)
        Me.UltraLabel5.TabIndex = 52
        Me.UltraLabel5.Text = "Basis Y"
        '
        'UltraLabel6
        '
        Me.UltraLabel6.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance13.TextHAlignAsString = "Right"
        Appearance13.TextVAlignAsString = "Middle"
        Me.UltraLabel6.Appearance = Appearance13
        Me.UltraLabel6.Location = New System.Drawing.Point(164, 31)
        Me.UltraLabel6.Name = "UltraLabel6"
        Me.UltraLabel6.Size = New System.Drawing.Size(50, 20)
        Me.UltraLabel6.TabIndex = 51
        Me.UltraLabel6.Text = "Basis X"
        '
        'Lbl_Con2_Origine_Z
        '
        Me.Lbl_Con2_Origine_Z.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance14.TextHAlignAsString = "Right"
        Appearance14.TextVAlignAsString = "Middle"
        Me.Lbl_Con2_Origine_Z.Appearance = Appearance14
        Me.Lbl_Con2_Origine_Z.Location = New System.Drawing.Point(164, 164)
        Me.Lbl_Con2_Origine_Z.Name = "Lbl_Con2_Origine_Z"
        Me.Lbl_Con2_Origine_Z.Size = New System.Drawing.Size(50, 20)
        Me.Lbl_Con2_Origine_Z.TabIndex = 47
        Me.Lbl_Con2_Origine_Z.Text = "Z"
        '
        'Lbl_Con2_Origine_Y
        '
        Me.Lbl_Con2_Origine_Y.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance15.TextHAlignAsString = "Right"
        Appearance15.TextVAlignAsString = "Middle"
        Me.Lbl_Con2_Origine_Y.Appearance = Appearance15
        Me.Lbl_Con2_Origine_Y.Location = New System.Drawing.Point(164, 138)
        Me.Lbl_Con2_Origine_Y.Name = "Lbl_Con2_Origine_Y"
        Me.Lbl_Con2_Origine_Y.Size = New System.Drawing.Size(50, 20)
        Me.Lbl_Con2_Origine_Y.TabIndex = 46
        Me.Lbl_Con2_Origine_Y.Text = "Y"
        '
        'Lbl_Con2_Origine_X
        '
        Me.Lbl_Con2_Origine_X.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance19.TextHAlignAsString = "Right"
        Appearance19.TextVAlignAsString = "Middle"
        Me.Lbl_Con2_Origine_X.Appearance = Appearance19
        Me.Lbl_Con2_Origine_X.Location = New System.Drawing.Point(164, 111)
        Me.Lbl_Con2_Origine_X.Name = "Lbl_Con2_Origine_X"
        Me.Lbl_Con2_Origine_X.Size = New System.Drawing.Size(50, 20)
        Me.Lbl_Con2_Origine_X.TabIndex = 45
        Me.Lbl_Con2_Origine_X.Text = "X"
        '
        'Lbl_Cn2_Origine
        '
        Me.Lbl_Cn2_Origine.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance16.TextVAlignAsString = "Middle"
        Me.Lbl_Cn2_Origine.Appearance = Appearance16
        Me.Lbl_Cn2_Origine.Location = New System.Drawing.Point(15, 111)
        Me.Lbl_Cn2_Origine.Name = "Lbl_Cn2_Origine"
        Me.Lbl_Cn2_Origine.Size = New System.Drawing.Size(143, 20)
        Me.Lbl_Cn2_Origine.TabIndex = 38
        Me.Lbl_Cn2_Origine.Text = "Origine"
        '
        'Lbl_Con2_Direction
        '
        Me.Lbl_Con2_Direction.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance17.TextVAlignAsString = "Middle"
        Me.Lbl_Con2_Direction.Appearance = Appearance17
        Me.Lbl_Con2_Direction.Location = New System.Drawing.Point(15, 31)
        Me.Lbl_Con2_Direction.Name = "Lbl_Con2_Direction"
        Me.Lbl_Con2_Direction.Size = New System.Drawing.Size(143, 20)
        Me.Lbl_Con2_Direction.TabIndex = 34
        Me.Lbl_Con2_Direction.Text = "Vecteur de direction XYZ"
        '
        'LblRadiusUnit_1
        '
        Me.LblRadiusUnit_1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance18.TextHAlignAsString = "Right"
        Appearance18.TextVAlignAsString = "Middle"
        Me.LblRadiusUnit_1.Appearance = Appearance18
        Me.LblRadiusUnit_1.Location = New System.Drawing.Point(164, 190)
        Me.LblRadiusUnit_1.Name = "LblRadiusUnit_1"
        Me.LblRadiusUnit_1.Size = New System.Drawing.Size(50, 20)
        Me.LblRadiusUnit_1.TabIndex = 55
        Me.LblRadiusUnit_1.Text = "[mm]"
        '
        'LblRadius_1
        '
        Me.LblRadius_1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance20.TextVAlignAsString = "Middle"
        Me.LblRadius_1.Appearance = Appearance20
        Me.LblRadius_1.Location = New System.Drawing.Point(15, 190)
        Me.LblRadius_1.Name = "LblRadius_1"
        Me.LblRadius_1.Size = New System.Drawing.Size(143, 20)
        Me.LblRadius_1.TabIndex = 54
        Me.LblRadius_1.Text = "Rayon / Diamètre"
        '
        'UltraLabel9
        '
        Me.UltraLabel9.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance23.TextHAlignAsString = "Right"
        Appearance23.TextVAlignAsString = "Middle"
        Me.UltraLabel9.Appearance = Appearance23
        Me.UltraLabel9.Location = New System.Drawing.Point(165, 108)
        Me.UltraLabel9.Name = "UltraLabel9"
        Me.UltraLabel9.Size = New System.Drawing.Size(50, 20)
        Me.UltraLabel9.TabIndex = 57
        Me.UltraLabel9.Text = "Basis X"
        Me.UltraLabel9.Visible = False
        '
        'UltraLabel10
        '
        Me.UltraLabel10.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance24.TextVAlignAsString = "Middle"
        Me.UltraLabel10.Appearance = Appearance24
        Me.UltraLabel10.Location = New System.Drawing.Point(16, 108)
        Me.UltraLabel10.Name = "UltraLabel10"
        Me.UltraLabel10.Size = New System.Drawing.Size(143, 20)
        Me.UltraLabel10.TabIndex = 56
        Me.UltraLabel10.Text = "Vecteur de direction XYZ"
        Me.UltraLabel10.Visible = False
        '
        'ChpRadius_1
        '
        Me.ChpRadius_1.BackColor = System.Drawing.Color.White
        Me.ChpRadius_1.Location = New System.Drawing.Point(220, 190)
        Me.ChpRadius_1.Name = "ChpRadius_1"
        Me.ChpRadius_1.ReadOnly = True
        Me.ChpRadius_1.Size = New System.Drawing.Size(112, 20)
        Me.ChpRadius_1.TabIndex = 59
        Me.ChpRadius_1.Text = "0.00"
        Me.ChpRadius_1.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'ChpDiameter_1
        '
        Me.ChpDiameter_1.BackColor = System.Drawing.Color.White
        Me.ChpDiameter_1.Location = New System.Drawing.Point(338, 190)
        Me.ChpDiameter_1.Name = "ChpDiameter_1"
        Me.ChpDiameter_1.ReadOnly = True
        Me.ChpDiameter_1.Size = New System.Drawing.Size(138, 20)
        Me.ChpDiameter_1.TabIndex = 60
        Me.ChpDiameter_1.Text = "0.00"
        Me.ChpDiameter_1.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'ChpDiameter_2
        '
        Me.ChpDiameter_2.BackColor = System.Drawing.Color.White
        Me.ChpDiameter_2.Location = New System.Drawing.Point(338, 190)
        Me.ChpDiameter_2.Name = "ChpDiameter_2"
        Me.ChpDiameter_2.ReadOnly = True
        Me.ChpDiameter_2.Size = New System.Drawing.Size(138, 20)
        Me.ChpDiameter_2.TabIndex = 64
        Me.ChpDiameter_2.Text = "0.00"
        Me.ChpDiameter_2.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'ChpRadius_2
        '
        Me.ChpRadius_2.BackColor = System.Drawing.Color.White
        Me.ChpRadius_2.Location = New System.Drawing.Point(220, 190)
        Me.ChpRadius_2.Name = "ChpRadius_2"
        Me.ChpRadius_2.ReadOnly = True
        Me.ChpRadius_2.Size = New System.Drawing.Size(112, 20)
        Me.ChpRadius_2.TabIndex = 63
        Me.ChpRadius_2.Text = "0.00"
        Me.ChpRadius_2.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'LblRadiusUnit_2
        '
        Me.LblRadiusUnit_2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance21.TextHAlignAsString = "Right"
        Appearance21.TextVAlignAsString = "Middle"
        Me.LblRadiusUnit_2.Appearance = Appearance21
        Me.LblRadiusUnit_2.Location = New System.Drawing.Point(164, 190)
        Me.LblRadiusUnit_2.Name = "LblRadiusUnit_2"
        Me.LblRadiusUnit_2.Size = New System.Drawing.Size(50, 20)
        Me.LblRadiusUnit_2.TabIndex = 62
        Me.LblRadiusUnit_2.Text = "[mm]"
        '
        'LblRadius_2
        '
        Me.LblRadius_2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance22.TextVAlignAsString = "Middle"
        Me.LblRadius_2.Appearance = Appearance22
        Me.LblRadius_2.Location = New System.Drawing.Point(15, 190)
        Me.LblRadius_2.Name = "LblRadius_2"
        Me.LblRadius_2.Size = New System.Drawing.Size(143, 20)
        Me.LblRadius_2.TabIndex = 61
        Me.LblRadius_2.Text = "Rayon / Diamètre"
        '
        'CFGetConnectors
        '
        Me.AcceptButton = Me.btnOk
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(516, 505)
        Me.ControlBox = False
        Me.Controls.Add(Me.GrpCn_2)
        Me.Controls.Add(Me.GrpCn_1)
        Me.Controls.Add(Me.btnOk)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Name = "CFGetConnectors"
        Me.Text = "Get Connectors"
        CType(Me.GrpCn_1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GrpCn_1.ResumeLayout(False)
        Me.GrpCn_1.PerformLayout()
        CType(Me.GrpCn_2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GrpCn_2.ResumeLayout(False)
        Me.GrpCn_2.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Private WithEvents btnOk As System.Windows.Forms.Button
    Friend WithEvents Lbl_Con1_Direction As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents GrpCn_1 As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents GrpCn_2 As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents Lbl_Cn2_Origine As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents Lbl_Con2_Direction As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents Lbl_Con1_Origine_Z As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents Lbl_Con1_Origine_Y As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents Lbl_Con1_Origine_X As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents Lbl_Cn1_Origine As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents Lbl_Con2_Origine_Z As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents Lbl_Con2_Origine_Y As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents Lbl_Con2_Origine_X As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents UltraLabel1 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents UltraLabel2 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents UltraLabel3 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents Chp_Cn1_Dir_Z As System.Windows.Forms.TextBox
    Friend WithEvents Chp_Cn1_Dir_Y As System.Windows.Forms.TextBox
    Friend WithEvents Chp_Cn1_Dir_X As System.Windows.Forms.TextBox
    Friend WithEvents Chp_Cn2_Dir_Z As System.Windows.Forms.TextBox
    Friend WithEvents Chp_Cn2_Dir_Y As System.Windows.Forms.TextBox
    Friend WithEvents Chp_Cn2_Dir_X As System.Windows.Forms.TextBox
    Friend WithEvents UltraLabel4 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents UltraLabel5 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents UltraLabel6 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents Chp_Cn1_Origine_Z As System.Windows.Forms.TextBox
    Friend WithEvents Chp_Cn1_Origine_Y As System.Windows.Forms.TextBox
    Friend WithEvents Chp_Cn1_Origine_X As System.Windows.Forms.TextBox
    Friend WithEvents Chp_Cn2_Origine_Z As System.Windows.Forms.TextBox
    Friend WithEvents Chp_Cn2_Origine_Y As System.Windows.Forms.TextBox
    Friend WithEvents Chp_Cn2_Origine_X As System.Windows.Forms.TextBox
    Friend WithEvents ChpDiameter_1 As System.Windows.Forms.TextBox
    Friend WithEvents ChpRadius_1 As System.Windows.Forms.TextBox
    Friend WithEvents UltraLabel9 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents UltraLabel10 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents LblRadiusUnit_1 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents LblRadius_1 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents ChpDiameter_2 As System.Windows.Forms.TextBox
    Friend WithEvents ChpRadius_2 As System.Windows.Forms.TextBox
    Friend WithEvents LblRadiusUnit_2 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents LblRadius_2 As Infragistics.Win.Misc.UltraLabel
End Class
