' Lists union items in a details-style list view and records which one the user picks. Assigning
' ItemsUnion calls SetList, which rebuilds the rows, shades them alternately and preselects the
' first; each selection change builds a new SelectedItem from the row's tag and the list entry at
' the same index. OK is enabled only when items exist; both buttons just close the form.
Imports Infragistics
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinListView
Imports Gravity.API.UI.Dockable
Imports Gravity.WIN.Common.Enumeration

Public Class CFDlgChangeUnion

    Private m_FormLoaded As Boolean
    Private m_AddinVersion As String
    ''' <summary>
    ''' Starts empty so Count reads work before any list is assigned.
    ''' </summary>
    Private m_ItemsUnion As List(Of UnionItem) = New List(Of UnionItem)
    ''' <summary>
    ''' Stays Nothing until a row is selected; a selection cleared to zero rows keeps the previous
    ''' value.
    ''' </summary>
    Private m_SelectedItem As UnionItem

    Public Sub New(ByVal AddinVersion As String)

        ' Cet appel est requis par le concepteur.
        InitializeComponent()
        ' Ajoutez une initialisation quelconque après l'appel InitializeComponent().

        m_AddinVersion = AddinVersion

    End Sub

    Private Sub CFDlgChangeUnion_Load(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Load


        Dim listRef As UltraListView = Me.ListView
        'Style 
        listRef.View = UltraListViewStyle.Details
        listRef.ViewSettingsList.MultiColumn = False
        listRef.ViewSettingsList.ImageSize = Drawing.Size.Empty

        Me.BtnOk.Enabled = (m_ItemsUnion.Count > 0)

        m_FormLoaded = True

    End Sub


    Public Property ItemsUnion() As List(Of UnionItem)
        Get
            Return m_ItemsUnion
        End Get
        Set(ByVal Value As List(Of UnionItem))
            ' Value must not be Nothing, because SetList reads its Count straight away.
            m_ItemsUnion = Value

            Me.SetList()

        End Set
    End Property

    Public ReadOnly Property SelectedItem() As UnionItem
        Get
            Return m_SelectedItem
        End Get
    End Property

#Region "Methodes privés"

    Public Sub SetList()

        Me.ListView.Items.Clear()

        Dim apr As New Appearance
        apr.BackColor = Color.White
        apr.BorderColor = Color.Silver

        Dim apr2 As New Appearance
        apr2.BackColor = Color.FromArgb(224, 224, 224)
        apr2.BorderColor = Color.Silver


        ' Guards the Items(0) access below, which would fail on an empty list.
        If (m_ItemsUnion.Count > 0) Then

            'Ajout des items 
            Dim ulvi As UltraListViewItem

            For Each item As UnionItem In m_ItemsUnion

                ulvi = New UltraListViewItem(item.Title)
                ulvi.Value = item.TypeUnion.GetEnumDescription()
                ulvi.Tag = item.TypeUnion
                ulvi.Appearance.BackColor = Color.White
                Me.ListView.Items.Add(ulvi)

            Next item

            'Formatage
            For i As Integer = 0 To m_ItemsUnion.Count - 1

                Dim item As UltraListViewItem = Me.ListView.Items(i)

                ' Even indexes get white, odd ones light grey: rows 0 and 2 white, row 1 grey.
                If (i Mod 2 = 0) Then
                    item.Appearance = apr
                Else
                    item.Appearance = apr2
                End If

            Next

            ' Focuses the list, then activates and selects the first row so it starts highlighted.
            Me.ListView.Select()
            Me.ListView.Items(0).Activate()
            Me.ListView.SelectedItems.Add(Me.ListView.Items(0))

        End If

        Me.BtnOk.Enabled = (m_ItemsUnion.Count > 0)

    End Sub

#End Region

#Region "Form Click button"

    Private Sub BtnOk_Click(sender As Object, e As EventArgs) Handles BtnOk.Click

        Me.Close()

    End Sub

    Private Sub BtnAnnuler_Click(sender As Object, e As EventArgs) Handles BtnAnnuler.Click

        Me.Close()

    End Sub

#End Region

#Region "Selection Item"

    Private Sub ListView_ItemSelectionChanged(sender As Object, e As ItemSelectionChangedEventArgs) Handles ListView.ItemSelectionChanged

        Dim comboBox As UltraListView = CType(sender, UltraListView)

        If (e.SelectedItems.Count = 0) Then Return

        m_SelectedItem = New UnionItem()

        With m_SelectedItem
            .TypeUnion = CType(e.SelectedItems.First.Tag, CsFittingParameterEnum.TypesUnion)
            ' Rows were added in list order, so a row's Index maps back to m_ItemsUnion; selecting
            ' the third row reads m_ItemsUnion(2).Title.
            .Title = m_ItemsUnion(e.SelectedItems.First.Index).Title
        End With

    End Sub

#End Region


End Class
