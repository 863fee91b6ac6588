' Mutable container that groups the results of a clamp intersection step, so that one object can
' be passed around and filled in by other code. It holds status flags, Revit geometry, a
' CsPlaceClampUtils.TypeError value, a stable reference string and error text. Each property reads
' and writes its private backing field directly, with no validation, change notification or
' copying. Until set, the Booleans are False, IntersectionDistance is 0 and every other property
' is Nothing. A reader therefore cannot tell an unset distance from a real zero.
#Region "Namespaces"
Imports System
#End Region

Namespace Gravity.API.ModularSupportSystem
Public Class IntersectionItemValues

    Private m_Cancelled As Boolean
    Private m_Failed As Boolean

    Private m_IntersectionResult As Autodesk.Revit.DB.IntersectionResult
    Private m_IntersectionDistance As Double
    Private m_NearFace As Autodesk.Revit.DB.Face
    Private m_Aboveline As Autodesk.Revit.DB.Line
    Private m_ClampProjectionPoint As Autodesk.Revit.DB.XYZ
    Private m_IntersectionPoint As Autodesk.Revit.DB.XYZ

    Private m_CtrlValues As CsPlaceClampUtils.TypeError

    Private m_StableRepresentation As String
    Private m_ErrorMessage As String

    Public Property Cancelled As Boolean
        Get
            Return m_Cancelled
        End Get
        Set(value As Boolean)
            m_Cancelled = value
        End Set
    End Property

    Public Property Failed As Boolean
        Get
            Return m_Failed
        End Get
        Set(value As Boolean)
            m_Failed = value
        End Set
    End Property

    Public Property IntersectionResult As Autodesk.Revit.DB.IntersectionResult
        Get
            Return m_IntersectionResult
        End Get
        Set(value As Autodesk.Revit.DB.IntersectionResult)
            m_IntersectionResult = value
        End Set
    End Property

    Public Property IntersectionDistance As Double
        Get
            Return m_IntersectionDistance
        End Get
        Set(value As Double)
            m_IntersectionDistance = value
        End Set
    End Property

    ''' <summary>
    ''' Face, Line and XYZ are reference types, so setters like this one store the caller's object
    ''' itself rather than a copy.
    ''' </summary>
    Public Property NearFace As Autodesk.Revit.DB.Face
        Get
            Return m_NearFace
        End Get
        Set(value As Autodesk.Revit.DB.Face)
            m_NearFace = value
        End Set
    End Property

    Public Property Aboveline As Autodesk.Revit.DB.Line
        Get
            Return m_Aboveline
        End Get
        Set(value As Autodesk.Revit.DB.Line)
            m_Aboveline = value
        End Set
    End Property

    Public Property ClampProjectionPoint As Autodesk.Revit.DB.XYZ
        Get
            Return m_ClampProjectionPoint
        End Get
        Set(value As Autodesk.Revit.DB.XYZ)
            m_ClampProjectionPoint = value
        End Set
    End Property

    Public Property IntersectionPoint As Autodesk.Revit.DB.XYZ
        Get
            Return m_IntersectionPoint
        End Get
        Set(value As Autodesk.Revit.DB.XYZ)
            m_IntersectionPoint = value
        End Set
    End Property

    ''' <summary>
    ''' The setter accepts any CsPlaceClampUtils.TypeError value unchecked; interpreting it is left
    ''' to the code that reads CtrlValues.
    ''' </summary>
    Public Property CtrlValues As CsPlaceClampUtils.TypeError
        Get
            Return m_CtrlValues
        End Get
        Set(value As CsPlaceClampUtils.TypeError)
            m_CtrlValues = value
        End Set
    End Property

    Public Property StableRepresentation As String
        Get
            Return m_StableRepresentation
        End Get
        Set(value As String)
            m_StableRepresentation = value
        End Set
    End Property

    Public Property ErrorMessage As String
        Get
            Return m_ErrorMessage
        End Get
        Set(value As String)
            m_ErrorMessage = value
        End Set
    End Property

End Class
End Namespace
