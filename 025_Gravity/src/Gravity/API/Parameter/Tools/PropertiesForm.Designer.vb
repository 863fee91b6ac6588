Namespace Gravity.API.Parameter.Tools

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class PropertiesForm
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
        Me.propertyListView = New System.Windows.Forms.ListView()
        Me.okButton = New System.Windows.Forms.Button()
        Me.LblElementName = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'propertyListView
        '
        Me.propertyListView.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.propertyListView.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.propertyListView.ForeColor = System.Drawing.Color.FromArgb(CType(CType(32, Byte), Integer), CType(CType(32, Byte), Integer), CType(CType(32, Byte), Integer))
        Me.propertyListView.FullRowSelect = True
        Me.propertyListView.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.Nonclickable
        Me.propertyListView.HideSelection = False
        Me.propertyListView.Location = New System.Drawing.Point(12, 42)
        Me.propertyListView.MultiSelect = False
        Me.propertyListView.Name = "propertyListView"
        Me.propertyListView.Size = New System.Drawing.Size(468, 375)
        Me.propertyListView.TabIndex = 4
        Me.propertyListView.UseCompatibleStateImageBehavior = False
        Me.propertyListView.View = System.Windows.Forms.View.Details
        '
        'okButton
        '
        Me.okButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.okButton.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.okButton.Location = New System.Drawing.Point(405, 428)
        Me.okButton.Name = "okButton"
        Me.okButton.Size = New System.Drawing.Size(75, 23)
        Me.okButton.TabIndex = 3
        Me.okButton.Text = "&OK"
        Me.okButton.UseVisualStyleBackColor = True
        '
        'LblElementName
        '
        Me.LblElementName.Location = New System.Drawing.Point(12, 9)
        Me.LblElementName.Name = "LblElementName"
        Me.LblElementName.Size = New System.Drawing.Size(449, 22)
        Me.LblElementName.TabIndex = 5
        Me.LblElementName.Text = "ElementName"
        '
        'PropertiesForm
        '
        Me.AcceptButton = Me.okButton
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.okButton
        Me.ClientSize = New System.Drawing.Size(492, 463)
        Me.Controls.Add(Me.LblElementName)
        Me.Controls.Add(Me.propertyListView)
        Me.Controls.Add(Me.okButton)
        Me.MaximizeBox = False
        Me.MaximumSize = New System.Drawing.Size(1000, 1500)
        Me.MinimizeBox = False
        Me.MinimumSize = New System.Drawing.Size(500, 500)
        Me.Name = "PropertiesForm"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.Text = "Propriétés"
        Me.ResumeLayout(False)

    End Sub
  Private WithEvents propertyListView As System.Windows.Forms.ListView
  Private WithEvents okButton As System.Windows.Forms.Button
    Friend WithEvents LblElementName As System.Windows.Forms.Label

End Class
End Namespace
