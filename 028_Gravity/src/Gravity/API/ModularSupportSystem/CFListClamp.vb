' A dialog that lets the user pick a clamp family type from two Infragistics grids, one listing
' families with a preview image and one listing family symbols. On load, the CollFamilySymbol list
' fills two tables in the form's DataSet. The family table gets one row per distinct family id and
' the symbol table gets one row per item. The rows matching DefaultFamilyId and
' DefaultFamilySymbolId are then selected. Selection events copy the chosen rows' cells into the
' m_Selected fields, which the public properties expose, and refresh the status label and OK
' button. CollFamilySymbol must be assigned before the form loads, because both fill methods call
' Count on it directly.
Imports Autodesk.Revit.DB
Imports autodesk.Revit.UI
Imports Gravity.API.Common
Imports System.Drawing.Imaging
Imports Infragistics.Win.UltraWinGrid

Namespace Gravity.API.ModularSupportSystem
Public Class CFListClamp

#Region "Chargement - ReadForm"

    ''' <summary>
    ''' The tables are filled before any row is selected, since selection reads grid rows. Row 0 is
    ''' selected first as a fallback, and SelectFamilyRow then moves the selection to the default
    ''' ids when they are present.
    ''' </summary>
    Private Sub CFListClamp_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        SetDatasFamily()
        SetDatasFamilySymbol()

        If GridFamily.Rows.Count > 0 Then
            GridFamily.Rows(0).Selected = True
            GridFamily.ActiveRow = GridFamily.Rows(0)
            SelectFamilyRow()
            ' This relies on the symbol grid's AfterSelectChange having already filled the name,
            ' id and description fields during the selection steps above.
            StatusLabel.Text = String.Format("{0} : {1} ({2})", StatusDescription(), m_SelectedFamilySymbolName, m_SelectedFamilySymbolId)
        End If

        ' Valider/Appliquer
        Dim cCheck As Boolean = GridFamilySymbol.Selected.Rows.Count > 0
        ' OK is enabled only when at least one symbol row ended up selected.
        BtnOk.Enabled = cCheck

    End Sub

    ''' <summary>
    ''' Shortens long descriptions for the status label. Text of 35 characters or fewer is returned
    ''' unchanged. Longer text is cut before its first comma, so a description whose first comma
    ''' sits at index 9 becomes those 9 characters plus "...". Without a comma, it keeps the first
    ''' 30 characters plus "...", giving 33 characters.
    ''' </summary>
    Private Function StatusDescription() As String

        Dim sDescription As String = m_SelectedDescription
        If m_SelectedDescription.Length > 35 Then
            If m_SelectedDescription.Contains(",") Then
                sDescription = m_SelectedDescription.Substring(0, m_SelectedDescription.IndexOf(",")) & "..."
            Else
                sDescription = m_SelectedDescription.Substring(0, 30) & "..."
            End If
        End If

        Return sDescription

    End Function

    ''' <summary>
    ''' Every row is scanned, and any row whose id matches is selected and activated. If no id
    ''' matches, the selection made earlier stays. Any exception, such as a cell value that cannot
    ''' be cast to Integer, is discarded and leaves the selection as it was.
    ''' </summary>
    Private Sub SelectFamilyRow()

        Try

            Dim rowsEnum_Family As RowEnumerator = GridFamily.Rows.GetEnumerator()
            Dim oRow As UltraGridRow
            While rowsEnum_Family.MoveNext()
                oRow = rowsEnum_Family.Current
                If CType(oRow.Cells("IdFamily").Value, Integer) = m_DefaultFamilyId Then
                    GridFamily.Rows(oRow.Index).Selected = True
                    GridFamily.ActiveRow = GridFamily.Rows(oRow.Index)
                End If
            End While

            ' This runs after the family loop on purpose. Activating a family row makes
            ' GridFamily_AfterRowActivate select symbol row 0, and this loop then replaces that
            ' choice with the default symbol.
            Dim rowsEnum_FamilySymbol As RowEnumerator = GridFamilySymbol.Rows.GetEnumerator()
            Dim rowFamilySymbol As UltraGridRow
            While rowsEnum_FamilySymbol.MoveNext()
                rowFamilySymbol = rowsEnum_FamilySymbol.Current
                If CType(rowFamilySymbol.Cells("IdFamilySymbol").Value, Integer) = m_DefaultFamilySymbolId Then
                    GridFamilySymbol.Rows(rowFamilySymbol.Index).Selected = True
                    GridFamilySymbol.ActiveRow = GridFamilySymbol.Rows(rowFamilySymbol.Index)
                End If
            End While

        Catch ex As Exception
        End Try

    End Sub

    ' Collection des colliers
    Public Property CollFamilySymbol() As List(Of FamilySymbolItem)
        Get
            Return m_CollFamilySymbol
        End Get
        Set(ByVal Value As List(Of FamilySymbolItem))
            m_CollFamilySymbol = Value
        End Set
    End Property
    ''' <summary>
    ''' Source list for both DataSet tables; several items may share one family id.
    ''' </summary>
    Private m_CollFamilySymbol As List(Of FamilySymbolItem)

    ''' <summary>
    ''' The Selected values are written by the AfterSelectChange handlers from the first selected
    ''' row, so they reflect the user's last choice rather than the defaults.
    ''' </summary>
    Public Property SelectedFamilySymbolId() As Integer
        Get
            Return m_SelectedFamilySymbolId
        End Get
        Set(ByVal Value As Integer)
            m_SelectedFamilySymbolId = Value
        End Set
    End Property
    Private m_SelectedFamilySymbolId As Integer

    Public Property SelectedFamilyId() As Integer
        Get
            Return m_SelectedFamilyId
        End Get
        Set(ByVal Value As Integer)
            m_SelectedFamilyId = Value
        End Set
    End Property
    Private m_SelectedFamilyId As Integer

    Public Property SelectedFamilySymboleName() As String
        Get
            Return m_SelectedFamilySymbolName
        End Get
        Set(ByVal Value As String)
            m_SelectedFamilySymbolName = Value
        End Set
    End Property
    Private m_SelectedFamilySymbolName As String

    Public Property SelectedModel() As String
        Get
            Return m_SelectedModel
        End Get
        Set(ByVal Value As String)
            m_SelectedModel = Value
        End Set
    End Property
    Private m_SelectedModel As String

    Public Property SelectedDescription() As String
        Get
            Return m_SelectedDescription
        End Get
        Set(ByVal Value As String)
            m_SelectedDescription = Value
        End Set
    End Property
    Private m_SelectedDescription As String

    Public Property SelectedFamilyName() As String
        Get
            Return m_SelectedFamilyName
        End Get
        Set(ByVal Value As String)
            m_SelectedFamilyName = Value
        End Set
    End Property
    Private m_SelectedFamilyName As String

    ' Par defaults
    Public Property DefaultFamilyId() As Integer
        Get
            Return m_DefaultFamilyId
        End Get
        Set(ByVal Value As Integer)
            m_DefaultFamilyId = Value
        End Set
    End Property
    ''' <summary>
    ''' Compared with each family row's IdFamily cell in SelectFamilyRow, so it must be set before
    ''' the form loads.
    ''' </summary>
    Private m_DefaultFamilyId As Integer

    Public Property DefaultFamilySymbolId() As Integer
        Get
            Return m_DefaultFamilySymbolId
        End Get
        Set(ByVal Value As Integer)
            m_DefaultFamilySymbolId = Value
        End Set
    End Property
    ''' <summary>
    ''' Compared with each symbol row's IdFamilySymbol cell after the family default has been
    ''' applied.
    ''' </summary>
    Private m_DefaultFamilySymbolId As Integer


#End Region

#Region "Class Grid"

    ' Dataset
    Private Sub SetDatasFamily()

        ' The TableFamily table and its IdFamily, FamilyName and PreviewImage columns must already
        ' exist in the form's DataSet.
        Dim tableFamily As DataTable = Me.DataSet.Tables("TableFamily")
        Dim rowFamily As DataRow
        If m_CollFamilySymbol.Count > 0 Then
            For Each familySymbol As FamilySymbolItem In m_CollFamilySymbol
                rowFamily = tableFamily.NewRow()
                rowFamily("IdFamily") = familySymbol.IdFamily.IntegerValue
                rowFamily("FamilyName") = familySymbol.FamilyName
                rowFamily("PreviewImage") = ConvertToByteArray(familySymbol.Image)
                ' Rows.Contains looks up the table's primary key, which is taken here to be
                ' IdFamily. For example, three symbols in family 12 produce one family row,
                ' because the later rows are built but never added.
                If tableFamily.Rows.Contains(familySymbol.IdFamily.IntegerValue) = False Then
                    tableFamily.Rows.Add(rowFamily)
                End If
            Next
        End If

    End Sub
    Private Sub SetDatasFamilySymbol()

        Dim tableFamilySymbol As DataTable = Me.DataSet.Tables("TableFamilySymbol")
        Dim rowFamilySymbol As DataRow
        If m_CollFamilySymbol.Count > 0 Then
            For Each familySymbol As FamilySymbolItem In m_CollFamilySymbol
                rowFamilySymbol = tableFamilySymbol.NewRow()
                rowFamilySymbol("IdFamily") = familySymbol.IdFamily.IntegerValue
                rowFamilySymbol("IdFamilySymbol") = familySymbol.IdFamilySymbol.IntegerValue
                rowFamilySymbol("FamilySymbolName") = familySymbol.FamilySymbolName
                rowFamilySymbol("Model") = familySymbol.Model
                rowFamilySymbol("Description") = familySymbol.Description
                ' Each item adds a row with no duplicate check, keeping IdFamily so the row can be
                ' tied to its family.
                tableFamilySymbol.Rows.Add(rowFamilySymbol)
            Next
        End If

    End Sub
    ''' <summary>
    ''' Encodes the bitmap as BMP in memory so it can be stored in the byte-array PreviewImage
    ''' column. ToArray returns only the written bytes.
    ''' </summary>
    Public Shared Function ConvertToByteArray(ByVal value As Bitmap) As Byte()

        Using ms As System.IO.MemoryStream = New System.IO.MemoryStream()
            value.Save(ms, ImageFormat.Bmp)
            Return ms.ToArray()
        End Using

    End Function

#End Region

#Region "Events"

    ' Active 
    Private Sub GridFamily_AfterRowActivate(ByVal sender As Object, ByVal e As System.EventArgs) Handles GridFamily.AfterRowActivate

        ' Activating a family row preselects the first symbol row, which fires the symbol grid's
        ' AfterSelectChange and refreshes the selected fields and status label.
        If GridFamilySymbol.Rows.Count > 0 Then
            GridFamilySymbol.Rows(0).Selected = True
        End If

    End Sub

    Private Sub GridFamily_AfterSelectChange(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.AfterSelectChangeEventArgs) Handles GridFamily.AfterSelectChange

        If GridFamily.Selected.Rows IsNot Nothing AndAlso GridFamily.Selected.Rows.Count > 0 Then
            ' Only the first selected row is read. Value is an Object and is converted to Integer
            ' on assignment.
            m_SelectedFamilyId = Me.GridFamily.Selected.Rows(0).Cells("IdFamily").Value
            m_SelectedFamilyName = Me.GridFamily.Selected.Rows(0).Cells("FamilyName").Text

            If GridFamilySymbol.Rows.Count > 0 Then
                GridFamilySymbol.Rows(0).Selected = True
            End If
        End If

    End Sub

    Private Sub GridFamilySymbol_AfterRowActivate(ByVal sender As Object, ByVal e As System.EventArgs) Handles GridFamilySymbol.AfterRowActivate

        ' Valider/Appliquer
        Dim cCheck As Boolean = GridFamilySymbol.Selected.Rows.Count > 0
        ' This keeps OK in step with whether a symbol row is still selected after activation
        ' changes.
        BtnOk.Enabled = cCheck

    End Sub

    ' Selection des listes
    Private Sub Grid_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles GridFamilySymbol.MouseClick

        ' Although it is named generically, this handler is wired only to GridFamilySymbol.
        Dim grid As UltraGrid = TryCast(sender, UltraGrid)

        If grid IsNot Nothing Then

            ' Find out what was click via .ElementFromPoint
            Dim element As Infragistics.Win.UIElement = grid.DisplayLayout.UIElement?.ElementFromPoint(e.Location)
            Dim column As UltraGridColumn = Nothing

            ' Climbs from the deepest element under the mouse through its parents until it reaches
            ' a column header element or the top of the tree.
            While element IsNot Nothing

                ' See if the current UIElement in the heirarchy is the header element
                Dim headerElement As HeaderUIElement = TryCast(element, HeaderUIElement)

                If headerElement IsNot Nothing AndAlso TypeOf headerElement.Header Is ColumnHeader Then

                    ' Check the header's associated column
                    column = TryCast(element.GetContext(GetType(UltraGridColumn)), UltraGridColumn)
                    Exit While

                End If

                element = element.Parent

            End While

            ' Did the user click on a column header?
            If column IsNot Nothing Then

                ' After a click on a column header, the row that is still active is selected
                ' again, so the status label and OK button keep a current symbol.
                Dim rowsEnum As RowEnumerator = grid.Rows.GetEnumerator()
                Dim row As UltraGridRow
                While rowsEnum.MoveNext()
                    row = rowsEnum.Current
                    If row.IsActiveRow Then
                        row.Selected = True
                    End If
                End While

            End If

        End If

    End Sub

    ' After Selected Rows
    Private Sub GridFamilySymbol_AfterSelectChange(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.AfterSelectChangeEventArgs) Handles GridFamilySymbol.AfterSelectChange

        If GridFamilySymbol.Selected.Rows IsNot Nothing Then

            Dim countRows As Integer = GridFamilySymbol.Selected.Rows.Count
            Dim countCells As Integer = GridFamilySymbol.Selected.Cells.Count
            Dim countColumns As Integer = GridFamilySymbol.Selected.Columns.Count

            If countRows > 0 Then
                ' Only the first selected row is used, and the status label is rebuilt from its
                ' values through StatusDescription.
                m_SelectedFamilySymbolId = GridFamilySymbol.Selected.Rows(0).Cells("IdFamilySymbol").Value
                m_SelectedFamilySymbolName = GridFamilySymbol.Selected.Rows(0).Cells("FamilySymbolName").Text
                m_SelectedModel = GridFamilySymbol.Selected.Rows(0).Cells("Model").Text
                m_SelectedDescription = GridFamilySymbol.Selected.Rows(0).Cells("Description").Text
                StatusLabel.Text = String.Format("{0} : {1} ({2})", StatusDescription(), m_SelectedFamilySymbolName, m_SelectedFamilySymbolId)
            End If
        End If

    End Sub

#End Region

End Class
End Namespace
