Imports System.Windows.Forms


Namespace Gravity.API.Parameter.Tools


''' <summary>
''' Modal dialog that lists one parameter per row in three columns: name, type and value.
''' </summary>
Public Class PropertiesForm

  ''' <summary>
  ''' Recuperation du nom de l'element sélectionné
  ''' </summary>
  Private m_ElementName As String

  ' This form shows a list of propertys names.
  Private Sub New()
    '
    ' Required for Windows Form Designer support
    '
    InitializeComponent()


  End Sub

  ''' <summary>
  ''' The setter also writes the label, so assigning this before ShowDialog is what shows the
  ''' element name.
  ''' </summary>
  Public Property ElementName() As String
    Get
      Return Me.m_ElementName
    End Get
    Set(ByVal value As String)
      Me.m_ElementName = value
      LblElementName.Text = Me.m_ElementName
    End Set
  End Property

  Public Sub New(ByVal information As String())

    ' This call is required by the Windows Form Designer.
    Me.New()

    ' Add any initialization after the InitializeComponent() call.
    propertyListView.Columns.Add("Nom")
    propertyListView.Columns.Add("Type")
    propertyListView.Columns.Add("Valeur")
    ElementName = String.Empty
    For Each s As String In information
      If Not s Is Nothing Then
        ' Each string is split on the tab character into the row's cells. Nothing entries are
        ' skipped.
        Dim item As New ListViewItem(s.Split(Chr(9)))
        propertyListView.Items.Add(item)
      End If
    Next
    ' Rows are sorted by the first column, which is the parameter name.
    propertyListView.Sorting = SortOrder.Ascending

    ' Pour avoir plus de choix de largeur de column utilser 
    propertyListView.AutoResizeColumns(ColumnHeaderAutoResizeStyle.ColumnContent)
    ' After fitting to content, each column gets 40 pixels of extra width.
    Dim LargeurColumn As Integer = 40
    For Each Column As ColumnHeader In propertyListView.Columns
      Column.Width += LargeurColumn
    Next

    propertyListView.Columns(propertyListView.Columns.Count - 1).Width = -2     ' forcer la derniere column a la taille du contenu


  End Sub

End Class
End Namespace
