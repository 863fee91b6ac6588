' Moves extensible-storage data on clamps and pipes in a Revit document from the first-version
' schemas to the second-version ones. The constructor looks up the two first-version schemas by
' GUID and records which elements already carry each schema. When the matching first-version
' schema is registered, it also gathers the candidate clamps and all pipes and ducts. UpdateClamps
' and UpdatePipes then each walk one of those lists inside a single transaction: they read the old
' data through the Cs...Utils helpers, write it under the new schema, delete the old entity and
' report an error count in a dialog. Text compare mode makes every string equality below
' case-insensitive, including the Api_Type checks.
Option Compare Text
Imports Autodesk.Revit.Attributes
Imports Autodesk.Revit.DB
Imports Autodesk.Revit.DB.ExtensibleStorage
Imports Autodesk.Revit.DB.Mechanical
Imports Autodesk.Revit.DB.Plumbing
Imports Autodesk.Revit.UI
Imports Gravity.API.Common
Public Class SchemaV1Updater

    Private ReadOnly m_Doc As Document
    ''' <summary>
    ''' Field initializers run before the constructor body, so this holds the schemas loaded in the
    ''' session when the object is built, and the constructor's guard reads it.
    ''' </summary>
    Private ReadOnly m_ListSchemas As IList(Of Schema) = Schema.ListSchemas()
    Private ReadOnly m_ClampSchemaV1 As Schema
    Private ReadOnly m_PipeSchemaV1 As Schema
    Private ReadOnly m_ExistClampSchemaV1 As Boolean
    Private ReadOnly m_ExistPipeSchemaV1 As Boolean
    ''' <summary>
    ''' Stays Nothing when the first-version clamp schema was not found, which is why UpdateClamps
    ''' checks it before use.
    ''' </summary>
    Private ReadOnly m_ListFamilyInstance As List(Of FamilyInstance) = Nothing
    ''' <summary>
    ''' Assigned, together with m_Ducts, only when the first-version pipe schema exists, and
    ''' otherwise left Nothing.
    ''' </summary>
    Private ReadOnly m_Pipes As IList(Of Element)
    Private ReadOnly m_Ducts As IList(Of Element)
    Private ReadOnly m_ClampWithV1Schema As List(Of ElementId)
    Private ReadOnly m_PipeWithV1Schema As List(Of ElementId)
    Private ReadOnly m_ClampWithV2Schema As List(Of ElementId)
    Private ReadOnly m_PipeWithV2Schema As List(Of ElementId)
    Private ReadOnly m_DuctWithV2Schema As List(Of ElementId)
    ''' <summary>
    ''' Shared, so each new instance overwrites it and every instance uses the last application
    ''' passed in; the update methods read its main window handle to parent their progress dialogs.
    ''' </summary>
    Friend Shared m_UicApp As UIControlledApplication = Nothing

    Public Sub New(doc As Document, ByVal UicApp As UIControlledApplication)
        m_Doc = doc
        m_UicApp = UicApp
        ' A nonzero Count converts to True; when no schema is loaded the lookups are skipped and
        ' both first-version schemas stay Nothing.
        If ListSchemas.Count Then
            Dim Uid As New Guid("1823E8B5-D8D7-40F5-8232-E4F414AC8506")
            m_ClampSchemaV1 = Schema.Lookup(Uid)
            Uid = New Guid("7BBFD509-EEE2-4A07-9D6F-126537F65135")
            m_PipeSchemaV1 = Schema.Lookup(Uid)
        End If
        ' Schema.Lookup returns Nothing for a GUID not in memory, so these flags tell whether any
        ' first-version data can be read this session.
        m_ExistClampSchemaV1 = m_ClampSchemaV1 IsNot Nothing
        m_ExistPipeSchemaV1 = m_PipeSchemaV1 IsNot Nothing
        ' These scans run whether or not the schemas were found, because the filter works from the
        ' GUID alone; each call is a separate collector pass over the whole document.
        m_ClampWithV1Schema = ElementWithStorage(New Guid("1823E8B5-D8D7-40F5-8232-E4F414AC8506"))
        m_PipeWithV1Schema = ElementWithStorage(New Guid("7BBFD509-EEE2-4A07-9D6F-126537F65135"))
        m_ClampWithV2Schema = ElementWithStorage(New Guid("85779B6F-992E-4212-877A-E596EF5F3FD6"))
        m_PipeWithV2Schema = ElementWithStorage(New Guid("3768B191-8490-4ED0-BB6E-175DC6E4E68E"))
        m_DuctWithV2Schema = ElementWithStorage(New Guid("B9B82BF7-569E-4B6E-B436-0B54EA871BDB"))
        If (m_ExistClampSchemaV1) Then
            ' Narrowing by class and category first means the per-element parameter check runs
            ' only on pipe-accessory instances.
            Dim FilterClamps = New FilteredElementCollector(doc).OfClass(GetType(FamilyInstance)).OfCategory(BuiltInCategory.OST_PipeAccessory)
            ' The cast gives FamilyInstance items, so the instance overload of PassesFilter is the
            ' one chosen.
            m_ListFamilyInstance = FilterClamps.Cast(Of FamilyInstance).Where(Function(e) PassesFilter(e, "CLAMP")).ToList
        End If
        If m_ExistPipeSchemaV1 Then
            Dim collector = New FilteredElementCollector(doc)
            m_Pipes = collector.OfClass(GetType(Pipe)).ToElements()
            m_Ducts = New FilteredElementCollector(doc).OfClass(GetType(Duct)).ToElements()
        End If
    End Sub

    Public ReadOnly Property ListSchemas As IList(Of Schema)
        Get
            Return m_ListSchemas
        End Get
    End Property
    Public ReadOnly Property ClampSchemaV1 As Schema
        Get
            Return m_ClampSchemaV1
        End Get
    End Property
    Public ReadOnly Property PipeSchemaV1 As Schema
        Get
            Return m_PipeSchemaV1
        End Get
    End Property
    Public ReadOnly Property ExistClampSchemaV1 As Boolean
        Get
            Return m_ExistClampSchemaV1
        End Get
    End Property
    Public ReadOnly Property ExistPipeSchemaV1 As Boolean
        Get
            Return m_ExistPipeSchemaV1
        End Get
    End Property
    ''' <summary>
    ''' Returns the filtered clamp instances, or Nothing when no first-version clamp schema was
    ''' found.
    ''' </summary>
    Public ReadOnly Property ListFamilySymbol As List(Of FamilyInstance)
        Get
            Return m_ListFamilyInstance
        End Get
    End Property
    Public ReadOnly Property ClampWithV1Schema As List(Of ElementId)
        Get
            Return m_ClampWithV1Schema
        End Get
    End Property
    Public ReadOnly Property PipeWithV1Schema As List(Of ElementId)
        Get
            Return m_PipeWithV1Schema
        End Get
    End Property
    Public ReadOnly Property ClampWithV2Schema As List(Of ElementId)
        Get
            Return m_ClampWithV2Schema
        End Get
    End Property
    Public ReadOnly Property PipeWithV2Schema As List(Of ElementId)
        Get
            Return m_PipeWithV2Schema
        End Get
    End Property
    Public ReadOnly Property DuctWithV2Schema As List(Of ElementId)
        Get
            Return m_DuctWithV2Schema
        End Get
    End Property

    ''' <summary>
    ''' Checks the type's Api_Type parameter: LookupParameter first, then a scan by definition name
    ''' as a fallback. The first match decides, and a type with no such parameter gives False.
    ''' </summary>
    Private Function PassesFilter(ByVal e As FamilySymbol, ByVal ApiTypeValue As String) As Boolean

        e.GetParameters("Api_Type")
        Dim paramApiType As Parameter = e.LookupParameter("Api_Type")
        If paramApiType IsNot Nothing Then
            Return paramApiType.AsString = ApiTypeValue
        Else
            For Each param As Parameter In e.Parameters
                If (param.Definition.Name = "Api_Type") Then
                    Return param.AsString = ApiTypeValue
                End If
            Next
        End If
        Return False

    End Function


    ''' <summary>
    ''' Looks up Api_Type on the family type, but the fallback scans the instance's own parameters,
    ''' so an instance-level Api_Type counts only when the type has none. For example, an instance
    ''' value of "clamp" matches "CLAMP" under text compare.
    ''' </summary>
    Private Function PassesFilter(ByVal e As FamilyInstance, ByVal ApiTypeValue As String) As Boolean

        Dim Fs As FamilySymbol = e.Symbol
        Fs.GetParameters("Api_Type")
        Dim paramApiType As Parameter = Fs.LookupParameter("Api_Type")
        If paramApiType IsNot Nothing Then
            Return paramApiType.AsString = ApiTypeValue
        Else
            For Each param As Parameter In e.Parameters
                If (param.Definition.Name = "Api_Type") Then
                    Return param.AsString = ApiTypeValue
                End If
            Next
        End If
        Return False

    End Function

    ''' <summary>
    ''' Returns an empty string when the symbol or the parameter is missing; otherwise the text
    ''' comes from AsString, not from the formatted value string.
    ''' </summary>
    Private Function GetFisBuiltInParameters(ByVal Fs As FamilySymbol, ByVal Bip As BuiltInParameter) As String
        Dim StrValue As String = String.Empty
        If Fs IsNot Nothing Then
            Dim Param As Parameter = Fs.Parameter(Bip)
            If Param IsNot Nothing Then
                Dim StrVal As String = Param.AsValueString()
                StrValue = Param.AsString()
            End If
        End If
        Return StrValue
    End Function

    ''' <summary>
    ''' The private overloads bind the helper to the document given at construction.
    ''' </summary>
    Private Function ElementWithStorage(Schema As Schema) As List(Of ElementId)
        Return ElementWithStorage(m_Doc, Schema)
    End Function


    Private Function ElementWithStorage(SchemaGuid As Guid) As List(Of ElementId)
        Return ElementWithStorage(m_Doc, SchemaGuid)
    End Function
    ''' <summary>
    ''' ExtensibleStorageFilter keeps elements that hold an entity of the schema's GUID; the ids go
    ''' into a new list, which is empty when nothing matches.
    ''' </summary>
    Public Function ElementWithStorage(doc As Document, Schema As Schema) As List(Of ElementId)

        Dim listIds As New List(Of ElementId)
        Dim collector As New FilteredElementCollector(doc)
        collector.WherePasses(New ExtensibleStorageFilter(Schema.GUID))
        listIds.AddRange(collector.ToElementIds())
        Return listIds

    End Function

    ''' <summary>
    ''' Same query keyed by GUID alone, so it works even when no Schema object could be looked up.
    ''' </summary>
    Public Function ElementWithStorage(doc As Document, SchemaGuid As Guid) As List(Of ElementId)

        Dim listIds As New List(Of ElementId)
        Dim collector As New FilteredElementCollector(doc)
        collector.WherePasses(New ExtensibleStorageFilter(SchemaGuid))
        listIds.AddRange(collector.ToElementIds())
        Return listIds

    End Function


    ''' <summary>
    ''' NbError is not reset, so errors passed in by the caller are added to this run's errors and
    ''' also turn the result False. Every clamp is written inside one transaction. If an exception
    ''' escapes the loop, the transaction is disposed without Commit and Revit rolls back all
    ''' clamps, and one error is added to NbError.
    ''' </summary>
    Public Function UpdateClamps(ByRef NbError As Integer) As Boolean

        ' A nonzero Count converts to True; with no candidates the whole loop is skipped but the
        ' summary dialog is still shown.
        If (m_ListFamilyInstance IsNot Nothing) AndAlso m_ListFamilyInstance.Count Then
            ' The text keeps a {0} slot and embeds the total; for example, 12 clamps give "{0} de
            ' 12 ...".
            Dim txt = "{0} de " & m_ListFamilyInstance.Count.ToString & " ..."
            Dim hWnd = m_UicApp.MainWindowHandle
            Using Pbar As New ProgressDialog("Mise à jour des colliers...",
                                         txt, m_ListFamilyInstance.Count, hWnd)
                Using Trans As New Transaction(m_Doc)
                    Try
                        ' All clamps are written in one transaction, and the inner Try catches
                        ' per-clamp failures, so one bad clamp adds an error without stopping the
                        ' rest.
                        Trans.Start("WriteDatasExtention")
                        For Each Clamp As FamilyInstance In m_ListFamilyInstance
                            Try
                                Dim Symbol As FamilySymbol = Clamp.Symbol
                                Dim ClampUtils As New CsDataClampsUtils(m_Doc,
                                                                        m_Doc.Application.VersionNumber,
                                                                        "1.0",
                                                                        "1823E8B5-D8D7-40F5-8232-E4F414AC8506",
                                                                        Clamp)
                                ' Reads the first-version entity; AsData False means there is
                                ' nothing to migrate, and Continue For skips the later Increment
                                ' so the bar advances once per clamp.
                                ClampUtils.GetDatasExtention()
                                If ClampUtils.AsData = False Then
                                    Pbar.Increment()
                                    Continue For
                                End If
                                Dim newClampUtils As New CsDataClampsUtils(m_Doc,
                                                                           m_Doc.Application.VersionNumber,
                                                                           "2.0",
                                                                           "85779B6F-992E-4212-877A-E596EF5F3FD6",
                                                                           Clamp)
                                ' Both operands are evaluated, with And rather than AndAlso; a
                                ' clamp whose old data read with an error keeps its first-version
                                ' entity, and NbError is not changed for it.
                                If ((ClampUtils.AsData = True) And (ClampUtils.AsError = False)) Then
                                    newClampUtils.DependencyIds = ClampUtils.DependencyIds
                                    newClampUtils.LenghtOfStartElement = ClampUtils.LenghtOfStartElement
                                    newClampUtils.ElementId = ClampUtils.ElementId
                                    newClampUtils.PositionOfFace = ClampUtils.PositionOfFace
                                    newClampUtils.PositionOfElement = ClampUtils.PositionOfElement
                                    newClampUtils.StableRepresentation = ClampUtils.StableRepresentation
                                    ' Every migrated clamp is written with ClampType.Pipe,
                                    ' updating enabled and no updater options, whatever it held
                                    ' before.
                                    newClampUtils.ClampType = ClampType.Pipe
                                    newClampUtils.ClampCanBeUpdated = True
                                    newClampUtils.ClampUpdaterOptions = ClampUpdaterOptions.None
                                    newClampUtils.SetDatasExtention()
                                    ' The old entity is deleted right after the write, so its data
                                    ' is gone within this transaction even when the new helper
                                    ' then reports AsError.
                                    Clamp.DeleteEntity(ClampUtils.ClampSchema)
                                    If newClampUtils.AsError = True Then NbError += 1
                                End If
                            Catch ex As Exception
                                NbError += 1
                            End Try
                            Pbar.Increment()
                        Next
                        ' Commit comes only after the whole loop, so the outer catches see
                        ' failures from starting or committing the transaction and add one error
                        ' each.
                        Trans.Commit()
                    Catch ex As Autodesk.Revit.Exceptions.ArgumentNullException
                        NbError += 1
                    Catch ex As Exception
                        NbError += 1
                    End Try
                End Using
            End Using
        End If
        Dim TaskResult As Boolean = (NbError = 0)
        Dim td As New TaskDialog("Update Clamps Datas Extentions")
        ' The dialog shows the number of candidate clamps, not the number actually migrated, and 0
        ' when the list is Nothing.
        Dim ClampCount As Integer = If(m_ListFamilyInstance Is Nothing, 0, m_ListFamilyInstance.Count)
        ShowInfosDialog("Update Clamps Datas Extentions",
                        "Mise à jour des Datas de " & ClampCount.ToString & " Collier(s) terminé avec : " & NbError.ToString & " Erreurs", td)
        Return TaskResult
    End Function

    ''' <summary>
    ''' Follows the same steps as UpdateClamps over every pipe in the document, with NbError
    ''' building on the caller's value in the same way and the result True only when the total is
    ''' zero.
    ''' </summary>
    Public Function UpdatePipes(ByRef NbError As Integer) As Boolean

        If m_Pipes.Count > 0 Then

            Dim txt = "{0} de " & m_Pipes.Count.ToString & " ..."
            Dim hWnd = m_UicApp.MainWindowHandle
            Using Pbar As New ProgressDialog("Mise à jour des conduites...",
                                         txt, m_Pipes.Count, hWnd)

                Using Trans As New Transaction(m_Doc)

                    Try

                        Trans.Start("WriteDatasExtention")
                        For Each curPipe As Pipe In m_Pipes
                            Try

                                Dim pipeUtil As New CsDataPipesUtils(m_Doc,
                                                  m_Doc.Application.VersionNumber,
                                                                         "1.0",
                                                                         "7BBFD509-EEE2-4A07-9D6F-126537F65135",
                                                                         curPipe)
                                pipeUtil.GetDatasExtention()

                                ' The new helper is built before the AsData check, so it is also
                                ' created for pipes that are then skipped.
                                Dim newpipeUtil As New CsDataPipesUtils(m_Doc,
                                                  m_Doc.Application.VersionNumber,
                                                                        "2.0",
                                                                        "3768B191-8490-4ED0-BB6E-175DC6E4E68E",
                                                                        curPipe)
                                If pipeUtil.AsData = False Then
                                    Pbar.Increment()
                                    Continue For
                                End If
                                With newpipeUtil
                                    If ((pipeUtil.AsData = True) And (pipeUtil.AsError = False)) Then

                                        .DependencyIds = pipeUtil.DependencyIds
                                        .PipeId = pipeUtil.PipeId
                                        ' Invalid ids are dropped from the clamp references before
                                        ' they are stored under the new schema.
                                        .ClampIds = PurgeClampsIds(pipeUtil.ClampIds)
                                        .PipeType = PipeType.Other
                                        .PipeCanBeUpdated = True
                                        .PipeUpdaterOptions = PipeUpdaterOptions.None
                                        Dim cv As Curve = curPipe.GetCurve()
                                        ' The length comes from the built-in curve-length
                                        ' parameter in Revit's internal feet and passes through
                                        ' FeetToCentimeter. The endpoints below are the pipe's
                                        ' location curve ends 0 and 1, stored unconverted.
                                        .PipeLength = curPipe.Parameter(BuiltInParameter.CURVE_ELEM_LENGTH).AsDouble().FeetToCentimeter()
                                        .PipeStartPoint = cv.GetEndPoint(0)
                                        .PipeEndPoint = cv.GetEndPoint(1)
                                        .SetDatasExtention()
                                        ' The first-version entity is removed after the new one is
                                        ' written, in the same order used for clamps.
                                        curPipe.DeleteEntity(pipeUtil.PipeSchema)
                                        If .AsError = True Then NbError += 1
                                    End If
                                End With

                            Catch ex As Exception
                                NbError += 1
                            End Try
                            Pbar.Increment()
                        Next
                        Trans.Commit()
                    Catch ex As Autodesk.Revit.Exceptions.ArgumentNullException
                        NbError += 1
                    Catch ex As Exception
                        NbError += 1
                    End Try
                End Using
            End Using
        End If
        Dim TaskResult As Boolean = (NbError = 0)
        Dim td As New TaskDialog("Update Pipes Datas Extentions")
        ' The message reports the total pipe count, not the number of pipes migrated.
        ShowInfosDialog("Update Pipes Datas Extentions",
                        "Mise à jour des Datas de " & m_Pipes.Count.ToString & " conduites(s) terminé avec : " & NbError.ToString & " Erreurs", td)
        Return TaskResult
    End Function

    Public Function UpdateDucts() As Boolean
        If m_Ducts.Count > 0 Then
            For Each curDuct As Duct In m_Ducts

            Next
        End If
    End Function

    ''' <summary>
    ''' Keeps the input order and drops only InvalidElementId entries; for example, {5, Invalid, 9}
    ''' becomes {5, 9}.
    ''' </summary>
    Public Function PurgeClampsIds(ClampsIds As IList(Of ElementId)) As IList(Of ElementId)
        Dim RetClampsIds As New List(Of ElementId)
        For Each ClampId As ElementId In ClampsIds
            If ClampId = ElementId.InvalidElementId Then
                Continue For
            Else
                RetClampsIds.Add(ClampId)
            End If
        Next
        Return RetClampsIds
    End Function

    ''' <summary>
    ''' Erases the schema and every entity using it across the document in its own transaction.
    ''' Failures are shown in an error dialog instead of being thrown, and the specific Revit
    ''' exceptions are caught before the general one so each gets its own title.
    ''' </summary>
    Public Sub DeleteSchema(eSchema As Schema)

        Dim td As TaskDialog = Nothing
        Using trans As New Transaction(m_Doc)
            Try

                trans.Start("DeleteSchema")
                m_Doc.EraseSchemaAndAllEntities(eSchema)
                trans.Commit()

            Catch ex As Autodesk.Revit.Exceptions.ArgumentNullException

                td = New TaskDialog("DeleteSchema ArgumentNullException error")
                ShowErrorDialog(ex.Message, td)

            Catch ex As Autodesk.Revit.Exceptions.ModificationForbiddenException

                td = New TaskDialog("DeleteSchema ModificationForbiddenException error")
                ShowErrorDialog(ex.Message, td)

            Catch ex As Autodesk.Revit.Exceptions.ModificationOutsideTransactionException

                td = New TaskDialog("DeleteSchema ModificationOutsideTransactionException error")
                ShowErrorDialog(ex.Message, td)

            Catch ex As Exception

                td = New TaskDialog("DeleteSchema error")
                ShowErrorDialog(ex.Message, td)

            End Try
        End Using

    End Sub
    ''' <summary>
    ''' Fills the caller's dialog in place with a fixed Id, an error icon, its title shown without a
    ''' prefix and no cancel option, then shows it modally and returns the button result.
    ''' </summary>
    Private Function ShowErrorDialog(message As String, ByRef td As TaskDialog) As TaskDialogResult

        With td
            .Id = "{1D428560-6072-4014-829F-12F8E6988566}"
            .MainIcon = TaskDialogIcon.TaskDialogIconError
            .TitleAutoPrefix = False
            .AllowCancellation = False
            .MainContent = message
        End With
        Return td.Show

    End Function
    ''' <summary>
    ''' Works like ShowErrorDialog but uses an information icon and its own Id, and sets the title
    ''' as the main instruction so the summary count appears under it.
    ''' </summary>
    Private Function ShowInfosDialog(title As String, message As String, ByRef td As TaskDialog) As TaskDialogResult

        With td
            .Id = "{15c94451-5ec2-4f93-b806-33c72977bf1b}"
            .MainIcon = TaskDialogIcon.TaskDialogIconInformation
            .TitleAutoPrefix = False
            .AllowCancellation = False
            .MainInstruction = title
            .MainContent = message
        End With
        Return td.Show

    End Function

End Class
