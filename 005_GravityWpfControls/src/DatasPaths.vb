' Holds a list of path entries for binding and fills it from an XML file on request. In the WPF
' designer the constructor seeds five sample entries so bound controls show data. At run time
' PathsList stays empty until GetPaths() loads the file named by XmlFullFileName. GetPaths(Id)
' only filters whatever PathsList already holds, so the loading overload must run first.
Option Compare Text

Imports System.ComponentModel
Imports System.Runtime.CompilerServices
Imports System.Collections.ObjectModel
Imports System.Windows.Controls
Imports Gravity.Wpf.Controls.PathItem
Imports Gravity.Wpf.Controls.PathsDialog

Public Class DatasPaths
    Inherits ObservableCollection(Of PathItem)


#Region "Members"

    ''' <summary>
    ''' The default file name is computed once, when the instance is created; set XmlFullFileName
    ''' before GetPaths() to read another file.
    ''' </summary>
    Private _XmlFullFileName As String = DatasTools.GetDefaultXmlFullFileName("")

#End Region 'Members


#Region "Constructor"

    Public Sub New()
        ' A fresh DependencyObject is enough to query the design-mode flag of the current host.
        Dim inDesignMode As Boolean = (DesignerProperties.GetIsInDesignMode(New System.Windows.DependencyObject))
        PathsList = New ObservableCollection(Of PathItem)
        If inDesignMode = True Then
            With PathsList
                .Add(DatasTools.NewPathItem(System.Guid.NewGuid.ToString, "C:\ProgramData\Gravity\2020\Libraries\French_INTL\PE-DB20"))
                .Add(DatasTools.NewPathItem(System.Guid.NewGuid.ToString, "C:\ProgramData\Gravity\2021\Libraries\French_INTL"))
                .Add(DatasTools.NewPathItem(System.Guid.NewGuid.ToString, "C:\ProgramData\Gravity\2022\Libraries\French_INTL"))
                .Add(DatasTools.NewPathItem(System.Guid.NewGuid.ToString, "C:\ProgramData\Gravity\2023\Libraries\French_INTL"))
                .Add(DatasTools.NewPathItem(System.Guid.NewGuid.ToString, "C:\ProgramData\Gravity\2024\Libraries\French_INTL"))
            End With
        End If
    End Sub

#End Region  'Constructor


#Region "Properties"

    Public Property PathsList As ObservableCollection(Of PathItem)

    Public Property XmlFullFileName() As String
        Get
            Return _XmlFullFileName
        End Get

        Set(ByVal value As String)
            _XmlFullFileName = value
        End Set
    End Property

    Public Property Id As String


#End Region 'Properties


#Region "Methods"

    Public Function GetPaths() As ObservableCollection(Of PathItem)
        ' Replaces the whole PathsList object rather than filling the existing one, and the
        ' auto-property raises no change notification, so a binding that already read PathsList
        ' keeps showing the earlier collection.
        Me.PathsList = DatasTools.LoadXmlDatas(Me._XmlFullFileName, False)
        Return PathsList
    End Function

    Public Function GetPaths(ByVal Id As String) As ObservableCollection(Of PathItem)
        ' Under Option Compare Text this = ignores case, so "ab" matches "AB". The result is a new
        ' collection holding the same item objects, so adding or removing there leaves PathsList
        ' unchanged.
        Return New ObservableCollection(Of PathItem)(PathsList.Where(Function(x) x.Id = Id))
    End Function

#End Region 'Methods

End Class
