Option Compare Text

Imports Gravity.API.Common
Imports Infragistics.Win.UltraWinGrid

Namespace Gravity.API.ModularSupportSystem
Partial Public Class CFListClampsV2
    Inherits System.Windows.Forms.Form

#Region "Event"
#End Region

#Region "Methods"
    ''' <summary>
    ''' Order matters here. The placeholders are set first. The family grid is filled before the
    ''' symbol grid, and both are filled before InitValues, which reads their rows and cells.
    ''' m_FormLoaded becomes True only after all of this has run.
    ''' </summary>
    Private Sub CFListClamp_Load(sender As Object, e As System.EventArgs) Handles MyBase.Load

        'Personnalisation des zones d'affichage du collier par défaut et des colliers par défaut pour DN inférieurs et supérieurs
        Dim NULLText As String = "<Sélectionnez un collier dans la Liste et Appliquer>"

        ChpPipeDefault.NullText = NULLText
        ChpPipeAutoBig.NullText = NULLText
        ChpPipeAutoSmall.NullText = NULLText
        ChpDuctDefault.NullText = NULLText
        ChpDuctAutoBig.NullText = NULLText
        ChpDuctAutoSmall.NullText = NULLText
        ChpFormworkDefault.NullText = NULLText
        ChpFormworkAutoBig.NullText = NULLText
        ChpFormworkAutoSmall.NullText = NULLText

        ' Both grids must be filled before InitValues runs. InitValues reads their row counts and
        ' the IdFamily and IdFamilySymbol cells.
        Me.SetDatasFamily()
        Me.SetDatasFamilySymbol()

        Me.InitValues()

        m_FormLoaded = True

    End Sub

    Public Sub InitValues()

        'Onglet Tuyaux
        TabOptions.Tabs(0).Selected = True

        'Affichage des familles de colliers dans la grille
        If GridFamily.Rows.Count > 0 Then

            ' Placeholder status text; both branches below replace it.
            StatusLabel.Text = "..."

            'Sélection des lignes dans la grille correspondant aux valeurs par défaut du projet
            Me.SelectFamilyRow()

            'En sécurité : idem à AddInParamStor.SelectFirstRow()
            'Permet, en cas de problème de données dans les Colliers par défaut du projet, de ne
            'renvoyer aucune valeur en validant sans avoir à changer de famille dans la grille
            If GridFamily.Selected.Rows.Count = 0 Then
                ' Reached only when the family grid has rows. This selects the first rows whenever
                ' the project default ids match nothing, so OK can still return a selection.
                GridFamily.Rows(0).Selected = True
            End If
            If GridFamilySymbol.Selected.Rows.Count = 0 AndAlso GridFamilySymbol.Rows.Count > 0 Then
                GridFamilySymbol.Rows(0).Selected = True
            End If

            'Affichage des descriptions par défaut de collier pour pour DN inférieurs et supérieurs
            Me.SetDefaultValues(True)

            'Affichage de la description dans barre d'état
            If m_PipeDefaultDescription = String.Empty And m_PipeDefaultFamilySymbolId = -1 Then
                ' An unset pipe default is recognised by an empty description together with symbol
                ' id -1. The value -1 is the "none" marker used for ids throughout this form.
                StatusLabel.Text = "Définissez les colliers à utiliser par défaut..."
            Else
                ' The status shows the shortened pipe default description, the symbol name and the
                ' symbol id in parentheses.
                StatusLabel.Text = String.Format("{0} : {1} ({2})", StatusDescription(m_PipeDefaultDescription), m_PipeDefaultFamilySymbolName, m_PipeDefaultFamilySymbolId)
            End If

        End If

        'Grisage des cases de sélection automatisée des colliers s'il n'y a pas de données dans les champs associés
        SetAutoDiameter()

        'Désactivation du bouton OK si aucun collier n'est sélectionné (i.e. le .Text a été effacé dans AddInParamStor)
        Dim BtnOkEnable As Boolean = GridFamilySymbol.Selected.Rows.Count > 0
        ' OK stays disabled unless a symbol row ends up selected after initialisation, for example
        ' when the grids are empty.
        BtnOk.Enabled = BtnOkEnable

    End Sub

    'Réduction de la longueur de la description affichée dans la barre d'état
    Private Function StatusDescription(ByVal Description As String) As String
        ' Shortens text for the status bar and expects a non-Nothing string. Text of 35 characters
        ' or fewer is returned as is. Longer text with a comma keeps the characters before the
        ' first comma, so a comma at index 20 gives 20 characters plus "...".
        ' Longer text without a comma gives its first 30 characters plus "...".
        Dim ShortDescription As String = Description
        If Description.Length > 35 Then
            If Description.Contains(",") Then
                ShortDescription = Description.Substring(0, Description.IndexOf(",")) & "..."
            Else
                ShortDescription = Description.Substring(0, 30) & "..."
            End If
        End If
        Return ShortDescription
    End Function

    'Sélection dans la grille des familles et types de collier par défaut du projet
    Private Sub SelectFamilyRow()

        ' Rows are matched only against the pipe default ids, never the duct or formwork ones. Any
        ' exception ends the search and is dropped, so the grids keep whatever they had selected.
        ' InitValues then falls back to the first rows.
        Try

            'Sélection de ligne FAMILY
            Dim FamilyRowEnum As RowEnumerator = GridFamily.Rows.GetEnumerator()
            Dim FamilyRow As UltraGridRow
            Do While FamilyRowEnum.MoveNext
                FamilyRow = CType(FamilyRowEnum.Current, UltraGridRow)
                ' Cell values are converted with CInt, so ids are compared as Integer.
                If CInt(FamilyRow.Cells("IdFamily").Value) = m_PipeDefaultFamilyId Then
                    GridFamily.Rows(FamilyRow.Index).Selected = True
                    GridFamily.ActiveRow = GridFamily.Selected.Rows(0)
                End If
            Loop

            'Sélection de ligne FAMILYSYMBOL
            Dim FamilySymbolRowEnum As RowEnumerator = GridFamilySymbol.Rows.GetEnumerator()
            Dim FamilySymbolRow As UltraGridRow
            Do While FamilySymbolRowEnum.MoveNext
                FamilySymbolRow = CType(FamilySymbolRowEnum.Current, UltraGridRow)
                If CInt(FamilySymbolRow.Cells("IdFamilySymbol").Value) = m_PipeDefaultFamilySymbolId Then
                    GridFamilySymbol.Rows(FamilySymbolRow.Index).Selected = True
                    GridFamilySymbol.ActiveRow = GridFamilySymbol.Selected.Rows(0)
                End If
            Loop

        Catch ex As Exception
        End Try

    End Sub

    ''' <summary>
    ''' Copies the active grid rows into the m_Selected fields that the Selected properties return
    ''' to the caller. A grid with no active row leaves its fields with their previous values.
    ''' </summary>
    Private Sub SetSelectedValues()
        'id Family
        If GridFamily.ActiveRow IsNot Nothing Then
            m_SelectedFamilyId = GridFamily.ActiveRow.Cells("IdFamily").Value
            m_SelectedFamilyName = GridFamily.ActiveRow.Cells("FamilyName").Text
        End If

        'Id FamilySymbol
        If GridFamilySymbol.ActiveRow IsNot Nothing Then
            m_SelectedFamilySymbolId = GridFamilySymbol.ActiveRow.Cells("IdFamilySymbol").Value
            m_SelectedFamilySymbolName = GridFamilySymbol.ActiveRow.Cells("FamilySymbolName").Text
            m_SelectedModel = GridFamilySymbol.ActiveRow.Cells("Model").Text
            m_SelectedDescription = GridFamilySymbol.ActiveRow.Cells("Description").Text
        End If

        ' Unlike InitValues, the status here shows the family name rather than the description.
        StatusLabel.Text = String.Format("{0} : {1} ({2})", StatusDescription(m_SelectedFamilyName), m_SelectedFamilySymbolName, m_SelectedFamilySymbolId)

    End Sub

    'Affichage des descriptions par défaut de collier pour pour DN inférieurs et supérieurs
    Public Sub SetDefaultValues(ByVal FormLoaded As Boolean)

        'Pas de prise en compte des valeurs par défaut du projet si le formulaire vient d'être affiché
        If Not FormLoaded Then
            'Valeurs par défaut id FamilyId
            If GridFamily.ActiveRow IsNot Nothing Then
                ' This block runs only when FormLoaded is False. Only the pipe defaults are then
                ' overwritten from the active grid rows. When FormLoaded is True, the values the
                ' caller set through the properties are kept and only displayed. Duct and formwork
                ' values are never read back from the grids here.
                m_PipeDefaultFamilyId = GridFamily.ActiveRow.Cells("IdFamily").Value
                m_PipeDefaultFamilyName = GridFamily.ActiveRow.Cells("FamilyName").Text
            End If
            'Valeurs par défaut FamilySymbolId
            If GridFamilySymbol.ActiveRow IsNot Nothing Then
                m_PipeDefaultFamilySymbolId = GridFamilySymbol.ActiveRow.Cells("IdFamilySymbol").Value
                m_PipeDefaultFamilySymbolName = GridFamilySymbol.ActiveRow.Cells("FamilySymbolName").Text
                m_PipeDefaultModel = GridFamilySymbol.ActiveRow.Cells("Model").Text
                m_PipeDefaultDescription = GridFamilySymbol.ActiveRow.Cells("Description").Text
            End If
        End If

        'Affichage des descriptions par défaut : 3 champs afin de faciliter le repérage
        'Chaque champ présente : Description*(Id)
        If GridFamily.Rows.Count > 0 AndAlso GridFamilySymbol.Rows.Count > 0 Then
            '1. collier par défaut
            ChpPipeDefault.Text = GetFieldDescription(m_PipeDefaultFamilyId, m_PipeDefaultFamilySymbolId)

            '2. collier par défaut DN INF.
            ChpPipeAutoBig.Text = GetFieldDescription(m_PipeAutoDiameterUpFamilyId, m_PipeAutoDiameterUpFamilySymbolId)

            '3. collier par défaut DN SUP.
            ChpPipeAutoSmall.Text = GetFieldDescription(m_PipeAutoDiameterDwFamilyId, m_PipeAutoDiameterDwFamilySymbolId)
        End If

        '4. Activation de la valeur par défaut
        CkPipeUseAutoDiameter.Checked = m_PipeAutoDiameterOn

        '5. Diamètre de Tuyau de sélection des colliers DN INF. et SUP.
        ChpPipeDiameterBig.Value = m_PipeAutoBigDiameter
        ChpPipeDiameterSmall.Value = m_PipeAutoBigDiameter


        'Onglet Gaines
        If GridFamily.Rows.Count > 0 AndAlso GridFamilySymbol.Rows.Count > 0 Then
            '1. collier par défaut
            ChpDuctDefault.Text = GetFieldDescription(m_DuctDefaultFamilyId, m_DuctDefaultFamilySymbolId)

            '2. collier par défaut DN INF.
            ChpDuctAutoBig.Text = GetFieldDescription(m_DuctAutoDiameterUpFamilyId, m_DuctAutoDiameterUpFamilySymbolId)

            '3. collier par défaut DN SUP.
            ChpDuctAutoSmall.Text = GetFieldDescription(m_DuctAutoDiameterDwFamilyId, m_DuctAutoDiameterDwFamilySymbolId)
        End If

        '4. Activation de la valeur par défaut
        CkDuctUseAutoDiameter.Checked = m_DuctAutoDiameterOn

        '5. Diamètre de Tuyau de sélection des colliers DN INF. et SUP.
        ChpDuctDiameterBig.Value = m_DuctAutoBigDiameter
        ChpDuctDiameterSmall.Value = m_DuctAutoBigDiameter


        'Onglet Chemins de câble
        If GridFamily.Rows.Count > 0 AndAlso GridFamilySymbol.Rows.Count > 0 Then
            '1. collier par défaut
            ChpFormworkDefault.Text = GetFieldDescription(m_FormworkDefaultFamilyId, m_FormworkDefaultFamilySymbolId)

            '2. collier par défaut DN INF.
            ChpFormworkAutoBig.Text = GetFieldDescription(m_FormworkAutoDiameterUpFamilyId, m_FormworkAutoDiameterUpFamilySymbolId)

            '3. collier par défaut DN SUP.
            ChpFormworkAutoSmall.Text = GetFieldDescription(m_FormworkAutoDiameterDwFamilyId, m_FormworkAutoDiameterDwFamilySymbolId)
        End If

        '4. Activation de la valeur par défaut
        CkFormworkUseAutoDiameter.Checked = m_FormworkAutoDiameterOn

        '5. Diamètre de Tuyau de sélection des colliers DN INF. et SUP.
        ChpFormworkDiameterBig.Value = m_FormworkAutoBigDiameter
        ChpFormworkDiameterSmall.Value = m_FormworkAutoBigDiameter
    End Sub

    'Grisage ou non des cases de sélection automatique des colliers selon la présence ou non de données
    Private Sub SetAutoDiameter()

        ' The box is disabled only when all four auto ids are -1; any other value enables it. An
        ' id of 0 still enables it, although the name lookups treat 0 as unset and show an empty
        ' name.
        CkPipeUseAutoDiameter.Enabled = Not (m_PipeAutoDiameterUpFamilyId = -1 And m_PipeAutoDiameterDwFamilyId = -1 And m_PipeAutoDiameterUpFamilySymbolId = -1 And m_PipeAutoDiameterDwFamilySymbolId = -1)
        CkDuctUseAutoDiameter.Enabled = Not (m_DuctAutoDiameterUpFamilyId = -1 And m_DuctAutoDiameterDwFamilyId = -1 And m_DuctAutoDiameterUpFamilySymbolId = -1 And m_DuctAutoDiameterDwFamilySymbolId = -1)
        CkFormworkUseAutoDiameter.Enabled = Not (m_FormworkAutoDiameterUpFamilyId = -1 And m_FormworkAutoDiameterDwFamilyId = -1 And m_FormworkAutoDiameterUpFamilySymbolId = -1 And m_FormworkAutoDiameterDwFamilySymbolId = -1)

    End Sub

    Private Function GetFamilyNameById(ByVal Id As Integer) As String

        Dim FamilyName As String = String.Empty
        ' Ids -1 and 0 both count as unset and return an empty string. Otherwise the first item
        ' with that FamilyId supplies the name, so several symbols of one family resolve to the
        ' same name. CollFamilySymbol must be assigned before any real id is looked up.
        If Id <> -1 And Id <> 0 Then
            Dim index As Integer = m_CollFamilySymbol.FindIndex(Function(FamilySymbolItem) FamilySymbolItem.IdFamily.IntegerValue = Id)
            If index <> -1 Then
                FamilyName = m_CollFamilySymbol(index).FamilyName
            End If
        End If
        Return FamilyName

    End Function

    Private Function GetFamilySymbolNameById(ByVal Id As Integer) As String

        Dim FamilySymbolName As String = String.Empty

        If Id <> -1 And Id <> 0 Then
            Dim index As Integer = m_CollFamilySymbol.FindIndex(Function(FamilySymbolItem) FamilySymbolItem.IdFamilySymbol.IntegerValue = Id)
            If index <> -1 Then
                FamilySymbolName = m_CollFamilySymbol(index).FamilySymbolName
            End If
        End If
        Return FamilySymbolName

    End Function

    'Description renvoyée : Description*(Id)
    Private Function GetFieldDescription(ByVal FamilyId As Integer, ByVal FamilySymbolId As Integer) As String

        Dim ResultDescription As String = String.Empty
        If FamilyId <> -1 And FamilySymbolId <> -1 Then
            ' Either id at -1 gives an empty string, so the field shows its NullText placeholder.
            ' For FamilyId 12 and FamilySymbolId 345 the text is "<family name> : <symbol name>
            ' (345)". An id not found in m_CollFamilySymbol still gives " :  (345)" with empty
            ' names.
            ResultDescription = String.Format("{0} : {1} ({2})", GetFamilyNameById(FamilyId), GetFamilySymbolNameById(FamilySymbolId), FamilySymbolId)
        End If
        Return ResultDescription

    End Function

#End Region

#Region "Properties"
    ''' <summary>
    ''' This list is the only source for the names shown in the description fields. It is stored as
    ''' given, not copied.
    ''' </summary>
    Public Property CollFamilySymbol As List(Of FamilySymbolItem)
        Set(value As List(Of FamilySymbolItem))
            m_CollFamilySymbol = value
        End Set
        Get
            Return m_CollFamilySymbol
        End Get
    End Property

    ''' <summary>
    ''' The Selected properties are filled from the grids by SetSelectedValues and are what the
    ''' caller reads back.
    ''' </summary>
    Public Property SelectedFamilySymbolId As Integer
        Set(value As Integer)
            m_SelectedFamilySymbolId = value
        End Set
        Get
            Return m_SelectedFamilySymbolId
        End Get
    End Property

    Public Property SelectedFamilyId As Integer
        Set(value As Integer)
            m_SelectedFamilyId = value
        End Set
        Get
            Return m_SelectedFamilyId
        End Get
    End Property

    Public Property SelectedFamilySymboleName As String
        Set(value As String)
            m_SelectedFamilySymbolName = value
        End Set
        Get
            Return m_SelectedFamilySymbolName
        End Get
    End Property

    Public Property SelectedModel As String
        Set(value As String)
            m_SelectedModel = value
        End Set
        Get
            Return m_SelectedModel
        End Get
    End Property

    Public Property SelectedDescription As String
        Set(value As String)
            m_SelectedDescription = value
        End Set
        Get
            Return m_SelectedDescription
        End Get
    End Property

    Public Property SelectedFamilyName As String
        Set(value As String)
            m_SelectedFamilyName = value
        End Set
        Get
            Return m_SelectedFamilyName
        End Get
    End Property

    ''' <summary>
    ''' The caller sets the Pipe and Duct properties before showing the form. Load displays them
    ''' through SetDefaultValues(True), which keeps them as given.
    ''' </summary>
    Public Property PipeDefaultFamilyId As Integer
        Set(value As Integer)
            m_PipeDefaultFamilyId = value
        End Set
        Get
            Return m_PipeDefaultFamilyId
        End Get
    End Property

    Public Property PipeDefaultFamilySymbolId As Integer
        Set(value As Integer)
            m_PipeDefaultFamilySymbolId = value
        End Set
        Get
            Return m_PipeDefaultFamilySymbolId
        End Get
    End Property

    Public Property PipeDefaultFamilyName As String
        Set(value As String)
            m_PipeDefaultFamilyName = value
        End Set
        Get
            Return m_PipeDefaultFamilyName
        End Get
    End Property

    Public Property PipeDefaultFamilySymbolName As String
        Set(value As String)
            m_PipeDefaultFamilySymbolName = value
        End Set
        Get
            Return m_PipeDefaultFamilySymbolName
        End Get
    End Property

    Public Property PipeDefaultModel As String
        Set(value As String)
            m_PipeDefaultModel = value
        End Set
        Get
            Return m_PipeDefaultModel
        End Get
    End Property

    Public Property PipeDefaultDescription As String
        Set(value As String)
            m_PipeDefaultDescription = value
        End Set
        Get
            Return m_PipeDefaultDescription
        End Get
    End Property

    Public Property PipeAutoDiameterUpFamilyId As Integer
        Set(value As Integer)
            m_PipeAutoDiameterUpFamilyId = value
        End Set
        Get
            Return m_PipeAutoDiameterUpFamilyId
        End Get
    End Property

    Public Property PipeAutoDiameterDwFamilyId As Integer
        Set(value As Integer)
            m_PipeAutoDiameterDwFamilyId = value
        End Set
        Get
            Return m_PipeAutoDiameterDwFamilyId
        End Get
    End Property

    Public Property PipeAutoDiameterOn As Boolean
        Set(value As Boolean)
            m_PipeAutoDiameterOn = value
        End Set
        Get
            Return m_PipeAutoDiameterOn
        End Get
    End Property

    Public Property PipeAutoDiameterUpFamilySymbolId As Integer
        Set(value As Integer)
            m_PipeAutoDiameterUpFamilySymbolId = value
        End Set
        Get
            Return m_PipeAutoDiameterUpFamilySymbolId
        End Get
    End Property

    Public Property PipeAutoDiameterDwFamilySymbolId As Integer
        Set(value As Integer)
            m_PipeAutoDiameterDwFamilySymbolId = value
        End Set
        Get
            Return m_PipeAutoDiameterDwFamilySymbolId
        End Get
    End Property

    ''' <summary>
    ''' This single diameter is shown in both the upper and the lower pipe diameter editors.
    ''' </summary>
    Public Property PipeAutoBigDiameter As Double
        Set(value As Double)
            m_PipeAutoBigDiameter = value
        End Set
        Get
            Return m_PipeAutoBigDiameter
        End Get
    End Property

    Public Property DuctDefaultFamilyId As Integer
        Set(value As Integer)
            m_DuctDefaultFamilyId = value
        End Set
        Get
            Return m_DuctDefaultFamilyId
        End Get
    End Property

    Public Property DuctDefaultFamilySymbolId As Integer
        Set(value As Integer)
            m_DuctDefaultFamilySymbolId = value
        End Set
        Get
            Return m_DuctDefaultFamilySymbolId
        End Get
    End Property

    Public Property DuctDefaultFamilyName As String
        Set(value As String)
            m_DuctDefaultFamilyName = value
        End Set
        Get
            Return m_DuctDefaultFamilyName
        End Get
    End Property

    Public Property DuctDefaultFamilySymbolName As String
        Set(value As String)
            m_DuctDefaultFamilySymbolName = value
        End Set
        Get
            Return m_DuctDefaultFamilySymbolName
        End Get
    End Property

    Public Property DuctDefaultModel As String
        Set(value As String)
            m_DuctDefaultModel = value
        End Set
        Get
            Return m_DuctDefaultModel
        End Get
    End Property

    Public Property DuctDefaultDescription As String
        Set(value As String)
            m_DuctDefaultDescription = value
        End Set
        Get
            Return m_DuctDefaultDescription
        End Get
    End Property

    Public Property DuctAutoDiameterUpFamilyId As Integer
        Set(value As Integer)
            m_DuctAutoDiameterUpFamilyId = value
        End Set
        Get
            Return m_DuctAutoDiameterUpFamilyId
        End Get
    End Property

    Public Property DuctAutoDiameterDwFamilyId As Integer
        Set(value As Integer)
            m_DuctAutoDiameterDwFamilyId = value
        End Set
        Get
            Return m_DuctAutoDiameterDwFamilyId
        End Get
    End Property

    Public Property DuctAutoDiameterOn As Boolean
        Set(value As Boolean)
            m_DuctAutoDiameterOn = value
        End Set
        Get
            Return m_DuctAutoDiameterOn
        End Get
    End Property

    Public Property DuctAutoDiameterUpFamilySymbolId As Integer
        Set(value As Integer)
            m_DuctAutoDiameterUpFamilySymbolId = value
        End Set
        Get
            Return m_DuctAutoDiameterUpFamilySymbolId
        End Get
    End Property

#End Region

End Class
End Namespace
