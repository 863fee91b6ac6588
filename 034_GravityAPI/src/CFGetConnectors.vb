' Shows the geometry of two Revit connectors in a form's text fields. Assigning Cn1 or Cn2
' immediately writes that connector's axis directions, origin, radius and diameter into its own
' set of fields. Lengths are converted from Revit internal units to the unit held in
' DisplayUnitType, so that unit must be set before the connectors are assigned.
Imports Autodesk.Revit.DB
Imports Gravity.API.Common

Public Class CFGetConnectors


    Private m_Cn1 As Connector
    Private m_Cn2 As Connector


    Private m_ScaleFactor As Double = 1
    ''' <summary>
    ''' Read only when a connector is assigned, so changing it later does not refresh the fields
    ''' already filled.
    ''' </summary>
    Private m_DisplayUnitType As UnitDisplayType

    ''' <summary>
    ''' The setter fills the Cn1 fields as a side effect of assignment.
    ''' </summary>
    Public Property Cn1 As Connector
        Set(value As Connector)
            m_Cn1 = value
            SetValues_Cn1()
        End Set
        Get
            Return m_Cn1
        End Get
    End Property

    Public Property Cn2 As Connector
        Set(value As Connector)
            m_Cn2 = value
            SetValues_Cn2()
        End Set
        Get
            Return m_Cn2
        End Get
    End Property

    Public Property ScaleFactor As Double
        Set(value As Double)
            m_ScaleFactor = value
        End Set
        Get
            Return m_ScaleFactor
        End Get
    End Property

    Public Property DisplayUnitType As UnitDisplayType
        Set(value As UnitDisplayType)
            m_DisplayUnitType = value
        End Set
        Get
            Return m_DisplayUnitType
        End Get
    End Property


    ''' <summary>
    ''' Converts a value from internal units to the current display unit; the result is the
    ''' converted value, not a scale factor.
    ''' </summary>
    Private Function SetScaleFactor(Value As Double) As Double
        Return CsConvertUnitUtils.ConvertValueFromInternalUnits(Value, m_DisplayUnitType)
    End Function

    Private Sub SetValues_Cn1()

        ' A Nothing connector leaves the existing field text unchanged.
        If Not m_Cn1 Is Nothing Then
            ' Basis vectors are unit directions, so they are shown without unit conversion.
            Chp_Cn1_Dir_X.Text = CsGeometrieUtils.PointToString(m_Cn1.CoordinateSystem.BasisX)
            Chp_Cn1_Dir_Y.Text = CsGeometrieUtils.PointToString(m_Cn1.CoordinateSystem.BasisY)
            Chp_Cn1_Dir_Z.Text = CsGeometrieUtils.PointToString(m_Cn1.CoordinateSystem.BasisZ)

            ' The format "0.00#" always shows two decimals and at most three, so 1.5 becomes
            ' "1.50" and 1.2346 becomes "1.235".
            Chp_Cn1_Origine_X.Text = SetScaleFactor(m_Cn1.CoordinateSystem.Origin.X).ToString("0.00#")
            Chp_Cn1_Origine_Y.Text = SetScaleFactor(m_Cn1.CoordinateSystem.Origin.Y).ToString("0.00#")
            Chp_Cn1_Origine_Z.Text = SetScaleFactor(m_Cn1.CoordinateSystem.Origin.Z).ToString("0.00#")

            ChpRadius_1.Text = SetScaleFactor(m_Cn1.Radius).ToString("0.00#")
            ' The radius is doubled in internal units before it is converted.
            ChpDiameter_1.Text = SetScaleFactor(m_Cn1.Radius * 2).ToString("0.00#")

        End If

    End Sub

    Private Sub SetValues_Cn2()

        ' Same layout as Cn1, written to the second set of fields.
        If Not m_Cn2 Is Nothing Then
            Chp_Cn2_Dir_X.Text = CsGeometrieUtils.PointToString(m_Cn2.CoordinateSystem.BasisX)
            Chp_Cn2_Dir_Y.Text = CsGeometrieUtils.PointToString(m_Cn2.CoordinateSystem.BasisY)
            Chp_Cn2_Dir_Z.Text = CsGeometrieUtils.PointToString(m_Cn2.CoordinateSystem.BasisZ)

            Chp_Cn2_Origine_X.Text = SetScaleFactor(m_Cn2.CoordinateSystem.Origin.X).ToString("0.00#")
            Chp_Cn2_Origine_Y.Text = SetScaleFactor(m_Cn2.CoordinateSystem.Origin.Y).ToString("0.00#")
            Chp_Cn2_Origine_Z.Text = SetScaleFactor(m_Cn2.CoordinateSystem.Origin.Z).ToString("0.00#")

            ChpRadius_2.Text = SetScaleFactor(m_Cn2.Radius).ToString("0.00#")
            ChpDiameter_2.Text = SetScaleFactor(m_Cn2.Radius * 2).ToString("0.00#")
        End If

    End Sub


    Private Sub btnOk_Click(sender As Object, e As EventArgs) Handles btnOk.Click
        Me.Close()
    End Sub
End Class
