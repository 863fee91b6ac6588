Imports Autodesk.Revit.DB
Imports Autodesk.Revit.UI
Imports System.Windows.Media.Imaging

''' <summary>
''' Plain property holder without change notification, so a WPF binding does not refresh when a
''' property is set after binding.
''' </summary>
Public Class SymbolFamilieItem
    Private _SymbolName As String
    Private _FamilyName As String
    Private _Description As String
    Private _ManuFacturer As String
    Private _Model As String
    Private _ImageData As BitmapImage
    Private _Id As ElementId
    Private _BuiltInCategory As BuiltInCategory
    Public Property SymbolName() As String
        Get
            Return _SymbolName
        End Get
        Set(ByVal value As String)
            _SymbolName = value
        End Set
    End Property
    Public Property FamilyName() As String
        Get
            Return _FamilyName
        End Get
        Set(ByVal value As String)
            _FamilyName = value
        End Set
    End Property
    Public Property Description() As String
        Get
            Return _Description
        End Get
        Set(ByVal value As String)
            _Description = value
        End Set
    End Property
    Public Property ManuFacturer() As String
        Get
            Return _ManuFacturer
        End Get
        Set(ByVal value As String)
            _ManuFacturer = value
        End Set
    End Property
    Public Property Model() As String
        Get
            Return _Model
        End Get
        Set(ByVal value As String)
            _Model = value
        End Set
    End Property
    Public Property ImageData() As BitmapImage
        Get
            Return _ImageData
        End Get
        Set(ByVal value As BitmapImage)
            _ImageData = value
        End Set
    End Property
    Public Property Id() As ElementId
        Get
            Return _Id
        End Get
        Set(ByVal value As ElementId)
            _Id = value
        End Set
    End Property
    Public Property BuiltInCategory() As BuiltInCategory
        Get
            Return _BuiltInCategory
        End Get
        Set(ByVal value As BuiltInCategory)
            _BuiltInCategory = value
        End Set
    End Property
End Class
''' <summary>
''' Drop handler invoked when a family is dragged onto the drawing canvas.
''' </summary>
Public Class LoadedFamilyDropHandler
    Implements IDropHandler

    ''' <summary>
    ''' Callback executed when the user drops a FamilySymbol onto the UIDocument.
    ''' </summary>
    ''' <param name="document">The UIDocument on which the Dragged element has been dropped.</param>
    ''' <param name="data">An arbitrary object representing the data to be dropped.</param>
    Public Sub Execute(document As UIDocument, data As Object) Implements IDropHandler.Execute
        ' CType throws InvalidCastException when data is not an ElementId. Only cancellation
        ' is caught below, so that exception reaches the caller.
        Try
            'allow the placement of family instances into the document by making the FamilyInstance placement tool active.
            Dim symbolId As ElementId = CType(data, ElementId)
            ' Because of TryCast, dropping the id of any element that is not a FamilySymbol
            ' does nothing.
            Dim symbol As FamilySymbol = TryCast(document.Document.GetElement(symbolId), FamilySymbol)
            If symbol IsNot Nothing Then
                ' Starts the interactive placement tool for this symbol.
                document.PromptForFamilyInstancePlacement(symbol)
            End If
        Catch ex As Autodesk.Revit.Exceptions.OperationCanceledException
            ' Cancelling placement raises OperationCanceledException. Catching it here ends
            ' the drop without an error.
        End Try
    End Sub
End Class
