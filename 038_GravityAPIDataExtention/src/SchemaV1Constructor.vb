' Builds a Revit extensible-storage Schema for either clamps or pipes, as chosen by the SchemaType
' passed to the constructor, and exposes it through the Schema property. The constructor stores
' the application GUID string and the vendor prefix first, because both create methods read those
' fields while configuring the SchemaBuilder. Each create method sets identity and access levels,
' adds the two version fields through AddSharedFields, adds its own fields and calls Finish.
' Exceptions are reported with ShowErrorDialog instead of being thrown, so a failed build leaves
' Schema as Nothing.
Imports Autodesk.Revit.DB
Imports Autodesk.Revit.UI
Imports Autodesk.Revit.DB.ExtensibleStorage

Public Class SchemaV1Constructor

    ''' <summary>
    ''' Must hold a GUID string, because both create methods parse it with New Guid; a malformed
    ''' value makes them show the error dialog and return Nothing.
    ''' </summary>
    Private m_ApplicationId As String
    Private m_SchemaId As String
    Private m_VendorId As String
    Private m_Name As String
    Private m_Documentation As String
    Private m_Schema As Schema

    ''' <summary>
    ''' Leaves every field Nothing, so Schema stays Nothing until it is assigned through its
    ''' property.
    ''' </summary>
    Friend Sub New()

    End Sub

    ''' <summary>
    ''' m_VendorId is set before the Select because the create methods build the schema name from
    ''' it; for example, Clamps yields the name RGY_Clamps. Any SchemaType value other than Clamps
    ''' or Pipe matches no case and leaves Schema as Nothing.
    ''' </summary>
    Public Sub New(ApplicationId As String, SchemaType As SchemaType)
        m_ApplicationId = ApplicationId
        m_VendorId = "RGY_"
        Select Case SchemaType
            Case SchemaType.Clamps
                m_Schema = CreateClampsSchema()
            Case SchemaType.Pipe
                m_Schema = CreatePipeSchema()
        End Select
    End Sub

    Public Property ApplicationId As String
        Get
            Return m_ApplicationId
        End Get
        Set(value As String)
            m_ApplicationId = value
        End Set
    End Property

    ''' <summary>
    ''' SchemaId, Name and Documentation are only stored here; the create methods use fixed GUIDs,
    ''' names and texts, so setting these properties does not change the built Schema.
    ''' </summary>
    Public Property SchemaId As String
        Get
            Return m_SchemaId
        End Get
        Set(value As String)
            m_SchemaId = value
        End Set
    End Property

    Public Property VendorId As String
        Get
            Return m_VendorId
        End Get
        Set(value As String)
            m_VendorId = value
        End Set
    End Property

    Public Property Name As String
        Get
            Return m_Name
        End Get
        Set(value As String)
            m_Name = value
        End Set
    End Property

    Public Property Documentation As String
        Get
            Return m_Documentation
        End Get
        Set(value As String)
            m_Documentation = value
        End Set
    End Property

    Public Property Schema As Schema
        Get
            Return m_Schema
        End Get
        Set(value As Schema)
            m_Schema = value
        End Set
    End Property

    ''' <summary>
    ''' Adds the VersionAddIn and VersionSchema string fields shared by both layouts. Its own
    ''' handler means a failure here only shows a dialog, and the caller still adds its other fields
    ''' and calls Finish.
    ''' </summary>
    Private Sub AddSharedFields(ByRef SchemaBuilder As SchemaBuilder)
        Try
            With SchemaBuilder
                .AddSimpleField("VersionAddIn", GetType(String))
                .AddSimpleField("VersionSchema", GetType(String))
            End With
        Catch ex As Autodesk.Revit.Exceptions.ArgumentOutOfRangeException
            ShowErrorDialog("Erreur", "OnStartup : " & vbCrLf & ex.Message & vbCrLf & ex.Source)
        Catch ex As Autodesk.Revit.Exceptions.InvalidOperationException
            ShowErrorDialog("Erreur", "OnStartup : " & vbCrLf & ex.Message & vbCrLf & ex.Source)
        Catch ex As Exception
            ShowErrorDialog("Erreur", "OnStartup : " & vbCrLf & ex.Message & vbCrLf & ex.Source)
        End Try
    End Sub

    Private Function CreateClampsSchema() As Schema
        Dim oRet As Schema = Nothing
        Try
            ' This fixed GUID identifies the clamps layout in stored data; entities written under
            ' it are read back only through a schema with the same GUID.
            Dim schemaBuilder = New SchemaBuilder(New Guid("1823E8B5-D8D7-40F5-8232-E4F414AC8506"))

            With schemaBuilder
                .SetApplicationGUID(New Guid(m_ApplicationId))
                .SetSchemaName(m_VendorId & "Clamps")
                .SetVendorId(m_VendorId)
                .SetDocumentation("Extended datas for Clamps")
                ' Any add-in may read these entities, but only the vendor whose id matches
                ' m_VendorId may write them.
                .SetReadAccessLevel(AccessLevel.Public)
                .SetWriteAccessLevel(AccessLevel.Vendor)
            End With

            AddSharedFields(schemaBuilder)

            With schemaBuilder
                .AddSimpleField("PipeId", GetType(ElementId))
                .AddSimpleField("ReferenceId", GetType(ElementId))
                .AddSimpleField("StableRepresentation", GetType(String))
                .AddArrayField("DependencyIds", GetType(ElementId))

                Dim fieldSrcElementId As FieldBuilder
                fieldSrcElementId = .AddSimpleField("PositionOfPipe", GetType(XYZ))
                ' Revit requires Double and XYZ fields to carry a spec before Finish; Length marks
                ' the stored values as lengths.
                fieldSrcElementId.SetSpec(SpecTypeId.Length)
                fieldSrcElementId.SetDocumentation("Une valeur de localisation stockée représentant la position sur la canalisation")

                Dim fieldSrcPositionOfFace As FieldBuilder
                fieldSrcPositionOfFace = .AddSimpleField("PositionOfFace", GetType(XYZ))
                fieldSrcPositionOfFace.SetSpec(SpecTypeId.Length)
                fieldSrcPositionOfFace.SetDocumentation("Une valeur de localisation stockée représentant la position sur la Face")

                Dim fieldSrcLenght As FieldBuilder
                fieldSrcLenght = .AddSimpleField("LenghtOfStartPipe", GetType(Double))
                fieldSrcLenght.SetSpec(SpecTypeId.Length)
            End With

            ' If Finish or any earlier step throws, oRet keeps its Nothing default, and that is
            ' what the method returns.
            oRet = schemaBuilder.Finish

        Catch ex As Autodesk.Revit.Exceptions.ArgumentOutOfRangeException
            ' All three handlers build the same text: OnStartup, a line break, the message, a line
            ' break, then the source, whichever step failed.
            ShowErrorDialog("Erreur", "OnStartup : " & vbCrLf & ex.Message & vbCrLf & ex.Source)
        Catch ex As Autodesk.Revit.Exceptions.InvalidOperationException
            ShowErrorDialog("Erreur", "OnStartup : " & vbCrLf & ex.Message & vbCrLf & ex.Source)
        Catch ex As Exception
            ShowErrorDialog("Erreur", "OnStartup : " & vbCrLf & ex.Message & vbCrLf & ex.Source)
        End Try
        Return oRet
    End Function

    ''' <summary>
    ''' Follows the same sequence as CreateClampsSchema under its own GUID. It holds only ElementId
    ''' fields, PipeId plus the DependencyIds and ClampIds lists, so no spec is needed.
    ''' </summary>
    Private Function CreatePipeSchema() As Schema
        Dim oRet As Schema = Nothing
        Try
            Dim schemaBuilder = New SchemaBuilder(New Guid("7BBFD509-EEE2-4A07-9D6F-126537F65135"))

            With schemaBuilder
                .SetApplicationGUID(New Guid(m_ApplicationId))
                .SetSchemaName(m_VendorId & "Pipes")
                .SetVendorId(m_VendorId)
                .SetDocumentation("Extended datas for Pipes")
                .SetReadAccessLevel(AccessLevel.Public)
                .SetWriteAccessLevel(AccessLevel.Vendor)
            End With

            AddSharedFields(schemaBuilder)

            With schemaBuilder
                .AddSimpleField("PipeId", GetType(ElementId))
                .AddArrayField("DependencyIds", GetType(ElementId))
                .AddArrayField("ClampIds", GetType(ElementId))
            End With

            oRet = schemaBuilder.Finish

        Catch ex As Autodesk.Revit.Exceptions.ArgumentOutOfRangeException
            ShowErrorDialog("Erreur", "OnStartup : " & vbCrLf & ex.Message & vbCrLf & ex.Source)
        Catch ex As Autodesk.Revit.Exceptions.InvalidOperationException
            ShowErrorDialog("Erreur", "OnStartup : " & vbCrLf & ex.Message & vbCrLf & ex.Source)
        Catch ex As Exception
            ShowErrorDialog("Erreur", "OnStartup : " & vbCrLf & ex.Message & vbCrLf & ex.Source)
        End Try
        Return oRet
    End Function

    ''' <summary>
    ''' Shared, so it can be called without an instance. Shows a modal Revit task dialog with an
    ''' error icon, and TitleAutoPrefix is off so the title appears exactly as given.
    ''' </summary>
    Public Shared Sub ShowErrorDialog(ByVal title As String,
                                        ByVal message As String)
        Dim dlg As New TaskDialog(title)
        dlg.MainInstruction = message
        dlg.TitleAutoPrefix = False
        dlg.MainIcon = TaskDialogIcon.TaskDialogIconError
        dlg.Show()
    End Sub

End Class
