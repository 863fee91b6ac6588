' Holds one row of the tab-separated IFC layer table as six text fields. Each setter stores the
' value and then raises PropertyChanged with its property name, so bound views refresh. The colour
' and cut-layer numbers stay strings and are neither parsed nor checked here.
Option Strict On
Namespace Gravity.WPF.IfcTools

Public Class DataIfcItem
    Inherits ObservableModel
    ''' <summary>
    ''' The parameterless constructor lets the reader create an empty item and then fill it one
    ''' column at a time.
    ''' </summary>
    Public Sub New()

    End Sub

    Private m_CategoryName As String
    Public Property CategoryName() As String
        Get
            Return m_CategoryName
        End Get
        Set(ByVal value As String)
            m_CategoryName = value
            ' The name is passed explicitly, so it must be changed along with the property if the
            ' property is renamed.
            NotifyPropertyChanged("CategoryName")
        End Set
    End Property

    Private m_SubCategoryName As String
    Public Property SubCategoryName() As String
        Get
            Return m_SubCategoryName
        End Get
        Set(ByVal value As String)
            m_SubCategoryName = value
            NotifyPropertyChanged("SubCategoryName")
        End Set
    End Property

    Private m_LayerName As String
    Public Property LayerName() As String
        Get
            Return m_LayerName
        End Get
        Set(ByVal value As String)
            m_LayerName = value
            NotifyPropertyChanged("LayerName")
        End Set
    End Property

    ''' <summary>
    ''' This holds the fourth column as raw text; no numeric range is enforced.
    ''' </summary>
    Private m_ColorNumber As String
    Public Property ColorNumber() As String
        Get
            Return m_ColorNumber
        End Get
        Set(ByVal value As String)
            m_ColorNumber = value
            NotifyPropertyChanged("ColorNumber")
        End Set
    End Property
    Private m_CutLayerName As String
    Public Property CutLayerName() As String
        Get
            Return m_CutLayerName
        End Get
        Set(ByVal value As String)
            m_CutLayerName = value
            NotifyPropertyChanged("CutLayerName")
        End Set
    End Property

    Private m_CutLayerNumber As String
    Public Property CutLayerNumber() As String
        Get
            Return m_CutLayerNumber
        End Get
        Set(ByVal value As String)
            m_CutLayerNumber = value
            NotifyPropertyChanged("CutLayerNumber")
        End Set
    End Property

End Class
End Namespace
