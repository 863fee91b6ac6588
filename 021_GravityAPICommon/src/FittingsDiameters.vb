' Holds one selectable diameter entry built by CsLookupTableDim: its row position in the diameter
' table, its millimetre label such as "20mm-16mm", and the gas label for the same values.
Imports Autodesk.Revit.DB

Public Class FittingsDiameters
	Private m_Index As Integer
	Private m_DiameterMillimetter As String
	Private m_DiameterGaz As String

	Public Sub New()

	End Sub

	Public Property Index() As Integer
		Get
			Return m_Index
		End Get
		Set(ByVal value As Integer)
			m_Index = value
		End Set
	End Property

	Public Property DiameterMillimetter() As String
		Get
			Return m_DiameterMillimetter
		End Get
		Set(ByVal value As String)
			m_DiameterMillimetter = value
		End Set
	End Property

	Public Property DiameterGaz() As String
		Get
			Return m_DiameterGaz
		End Get
		Set(ByVal value As String)
			m_DiameterGaz = value
		End Set
	End Property

End Class
