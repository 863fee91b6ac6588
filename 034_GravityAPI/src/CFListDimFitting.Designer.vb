<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class CFListDimFitting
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
        Dim UltraListViewItem1 As Infragistics.Win.UltraWinListView.UltraListViewItem = New Infragistics.Win.UltraWinListView.UltraListViewItem("Ligne 1", Nothing, Nothing)
        Dim UltraListViewItem2 As Infragistics.Win.UltraWinListView.UltraListViewItem = New Infragistics.Win.UltraWinListView.UltraListViewItem("Ligne 2", Nothing, Nothing)
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Me.PanelButton = New System.Windows.Forms.Panel
        Me.BtnOk = New Infragistics.Win.Misc.UltraButton
        Me.BtnAnnuler = New Infragistics.Win.Misc.UltraButton
        Me.PanelMain = New System.Windows.Forms.Panel
        Me.ListView = New Infragistics.Win.UltraWinListView.UltraListView
        Me.PanelButton.SuspendLayout()
        Me.PanelMain.SuspendLayout()
        CType(Me.ListView, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'PanelButton
        '
        Me.PanelButton.Controls.Add(Me.BtnOk)
        Me.PanelButton.Controls.Add(Me.BtnAnnuler)
        Me.PanelButton.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.PanelButton.Location = New System.Drawing.Point(0, 212)
        Me.PanelButton.Name = "PanelButton"
        Me.PanelButton.Padding = New System.Windows.Forms.Padding(5)
        Me.PanelButton.Size = New System.Drawing.Size(234, 49)
        Me.PanelButton.TabIndex = 0
        '
        'BtnOk
        '
        Me.BtnOk.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BtnOk.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.BtnOk.Location = New System.Drawing.Point(122, 12)
        Me.BtnOk.Name = "BtnOk"
        Me.BtnOk.Size = New System.Drawing.Size(100, 25)
        Me.BtnOk.TabIndex = 1
        Me.BtnOk.Text = "&Ok"
        '
        'BtnAnnuler
        '
        Me.BtnAnnuler.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.BtnAnnuler.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.BtnAnnuler.Location = New System.Drawing.Point(12, 12)
        Me.BtnAnnuler.Name = "BtnAnnuler"
        Me.BtnAnnuler.Size = New System.Drawing.Size(100, 25)
        Me.BtnAnnuler.TabIndex = 0
        Me.BtnAnnuler.Text = "&Annuler"
        '
        'PanelMain
        '
        Me.PanelMain.Controls.Add(Me.ListView)
        Me.PanelMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PanelMain.Location = New System.Drawing.Point(0, 0)
        Me.PanelMain.Name = "PanelMain"
        Me.PanelMain.Padding = New System.Windows.Forms.Padding(5)
        Me.PanelMain.Size = New System.Drawing.Size(234, 212)
        Me.PanelMain.TabIndex = 1
        '
        'ListView
        '
        Me.ListView.BorderStyle = Infragistics.Win.UIElementBorderStyle.InsetSoft
        Me.ListView.Dock = System.Windows.Forms.DockStyle.Fill
        UltraListViewItem1.Key = "1"
        UltraListViewItem2.Key = "2"
        Me.ListView.Items.AddRange(New Infragistics.Win.UltraWinListView.UltraListViewItem() {UltraListViewItem1, UltraListViewItem2})
        Me.ListView.ItemSettings.AllowEdit = Infragistics.Win.DefaultableBoolean.[False]
        Appearance1.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Appearance1.ForeColor = System.Drawing.Color.Red
        Me.ListView.ItemSettings.SelectedAppearance = Appearance1
        Me.ListView.ItemSettings.SelectionType = Infragistics.Win.UltraWinListView.SelectionType.Single
        Me.ListView.Location = New System.Drawing.Point(5, 5)
        Me.ListView.MainColumn.Sorting = Infragistics.Win.UltraWinListView.Sorting.Ascending
        Me.ListView.MainColumn.Text = "Diamètres "
        Me.ListView.Name = "ListView"
        Me.ListView.Size = New System.Drawing.Size(224, 202)
        Me.ListView.TabIndex = 0
        Me.ListView.Text = "List"
        Me.ListView.UseOsThemes = Infragistics.Win.DefaultableBoolean.[False]
        Me.ListView.View = Infragistics.Win.UltraWinListView.UltraListViewStyle.List
        Me.ListView.ViewSettingsDetails.AutoFitColumns = Infragistics.Win.UltraWinListView.AutoFitColumns.ResizeAllColumns
        Me.ListView.ViewSettingsDetails.FullRowSelect = True
        Me.ListView.ViewSettingsList.MultiColumn = False
        '
        'CFListDimFitting
        '
        Me.AcceptButton = Me.BtnOk
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.BtnAnnuler
        Me.ClientSize = New System.Drawing.Size(234, 261)
        Me.Controls.Add(Me.PanelMain)
        Me.Controls.Add(Me.PanelButton)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.SizableToolWindow
        Me.MaximumSize = New System.Drawing.Size(300, 500)
        Me.MinimumSize = New System.Drawing.Size(250, 300)
        Me.Name = "CFListDimFitting"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "List des dimensions"
        Me.PanelButton.ResumeLayout(False)
        Me.PanelMain.ResumeLayout(False)
        CType(Me.ListView, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents PanelButton As System.Windows.Forms.Panel
    Friend WithEvents BtnAnnuler As Infragistics.Win.Misc.UltraButton
    Friend WithEvents PanelMain As System.Windows.Forms.Panel
    Friend WithEvents BtnOk As Infragistics.Win.Misc.UltraButton
    Friend WithEvents ListView As Infragistics.Win.UltraWinListView.UltraListView
End Class
