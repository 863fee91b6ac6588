' Feeds the IFC layer table to WPF binding. The constructor creates an assigner for version
' "2020", which reads the file immediately. It then copies that assigner's collection reference
' and file path into its own notifying properties.
Option Strict On
Imports System.Collections.ObjectModel

Namespace Gravity.WPF.IfcTools
Public Class ViewModel
    Inherits ObservableModel

    Private m_DataIfc As ObservableCollection(Of DataIfcItem)

    Private m_IfcExportAssigner As FamilyIfcExportAssigner

    Private m_FullFileName As String

    Sub New()
        m_IfcExportAssigner = New FamilyIfcExportAssigner("2020")
        ' The same collection instance is shared, so the view binds directly to the rows the
        ' assigner loaded.
        m_DataIfc = m_IfcExportAssigner.DataIfc
        ' The path is set even when the file is absent, so the expected location can still be
        ' shown.
        m_FullFileName = m_IfcExportAssigner.FullFileName
    End Sub

    Public Property DataIfc As ObservableCollection(Of DataIfcItem)
        Get
            Return m_DataIfc
        End Get
        Set(value As ObservableCollection(Of DataIfcItem))
            m_DataIfc = value
            NotifyPropertyChanged("DataIfc")
        End Set
    End Property

    Public Property FullFileName As String
        Get
            Return m_FullFileName
        End Get
        Set(value As String)
            m_FullFileName = value
            NotifyPropertyChanged("FullFileName")
        End Set
    End Property

    Public Property IfcExportAssigner As FamilyIfcExportAssigner
        Get
            Return m_IfcExportAssigner
        End Get
        Set(value As FamilyIfcExportAssigner)
            ' DataIfc and FullFileName are not refreshed here; they keep the values taken in the
            ' constructor.
            m_IfcExportAssigner = value
            NotifyPropertyChanged("IfcExportAssigner")
        End Set
    End Property


End Class
End Namespace
