' Runs a diagnostic on one clamp the user picks, reporting each stage in task dialogs. It first
' checks that the extensible storage schema with a fixed GUID is registered. It then loads the
' clamp's stored data through CsDataClampsUtils and finds a face on the clamp with CsUpdaterUtils.
' Finally it projects the clamp's location point onto that face and intersects the face with a 100
' cm line. The steps must stay in this order: the schema check comes before the data read, and the
' data read comes before the face lookup.
Imports Autodesk.Revit.Attributes
Imports Autodesk.Revit.DB
Imports Autodesk.Revit.DB.ExtensibleStorage
Imports Autodesk.Revit.UI
Imports Gravity.API.Common
Imports Gravity.API.DataExtention
Imports My.Resources

Namespace Gravity.API.ModularSupportSystem

    ''' <summary>
    ''' Manual transaction mode means Revit opens no transaction for this command, so any model
    ''' change needs its own Transaction. IsCommandAvailable below decides when the command can be
    ''' launched.
    ''' </summary>
    <Transaction(TransactionMode.Manual), Regeneration(RegenerationOption.Manual), Journaling(JournalingMode.UsingCommandData)>
    Public Class CmdInfosFaceClamp
        Implements IExternalCommand
        Implements IExternalCommandAvailability

        ''' <summary>
        ''' Prompt text is read from the resources once, in the constructor. It starts every failure
        ''' message and is the title of the comparison dialog.
        ''' </summary>
        Private ReadOnly _prompt As String

        Sub New()
            _prompt = Cls_Prompt_CmdInfosFaceClamp
        End Sub

        Public Function Execute(commandData As ExternalCommandData, ByRef message As String, elements As ElementSet) As Result Implements IExternalCommand.Execute
            Dim _ErrMsg As String = String.Empty

            Dim _MepApp As UIApplication = commandData.Application
            Dim _MepUiDoc As UIDocument = _MepApp.ActiveUIDocument
            Dim _MepApplication As Autodesk.Revit.ApplicationServices.Application = _MepApp.Application
            Dim _MepDocument As Document = _MepUiDoc.Document
            Dim _NumVersion As String = _MepApplication.VersionNumber

            Dim _SelectOnly As Boolean = Nothing

            Dim _idClampInstance As FamilyInstance = Nothing

            Dim SelectClampEsc As String = String.Empty

            SelectClampEsc = Cls_SelectClamp_EscForCancel

            ' SelectClamp returns the picked instance and sets _SelectOnly through its third
            ' argument. A True value ends the command as Cancelled before the instance is used.
            _idClampInstance = CsSelectionUtils.SelectClamp(_MepUiDoc, SelectClampEsc, _SelectOnly)

            If _SelectOnly Then
                Return Result.Cancelled
            End If

            Dim _d As Double
            ' The "d" parameter is looked up by name. If the family has no such parameter, _d
            ' keeps its default value of 0.
            Dim _Param As Parameter = _idClampInstance.LookupParameter("d")

            If Not _Param Is Nothing Then
                _d = _Param.AsDouble()
            End If

            'Convert diameter to unit
            Dim _DiamToUnit As Double = CsConvertUnitUtils.ConvertValueFromInternalUnits(_d, UnitDisplayType.Imperial)

            'List of schemas registered
            Dim _ListSchema As IList(Of Schema) = Schema.ListSchemas()

            'Get current revit schema
            Dim _CurrentRevitSchema As Schema = Nothing

            'Guid Schema
            Dim _GuidSchema As New Guid("85779B6F-992E-4212-877A-E596EF5F3FD6")

            'Check if schema list have some schema
            'And Check if schema is already created
            If _ListSchema.Count <> 0 Then
                ' Lookup only runs when at least one schema is registered. With an empty list,
                ' _CurrentRevitSchema stays Nothing and the command fails with the
                ' schema-not-found text.
                _CurrentRevitSchema = Schema.Lookup(_GuidSchema)
            End If

            If _CurrentRevitSchema Is Nothing Then
                Dim _MsgError As String = String.Empty

                _MsgError = Cls_Error_ShemaNotFound

                ' message is the ByRef text that Revit shows when Failed is returned. Here it is
                ' the prompt and the resource error, on two lines.
                message = _prompt & vbCrLf & _MsgError
                Return Result.Failed
            End If
            'End Check if schema is available

            'Create Datastorageutils class object
            Dim ObjDataDuctsUtils As CsDataClampsUtils = New CsDataClampsUtils(_MepDocument, _NumVersion, "2.0", "85779B6F-992E-4212-877A-E596EF5F3FD6", _idClampInstance)


            ' The helper gets the same GUID string as above and the version string "2.0". It stops
            ' the command only when it reports both no schema and an error, so a missing schema
            ' without AsError lets execution go on.
            With ObjDataDuctsUtils
                'Check if schema is available
                If Not .SchemaExist AndAlso .AsError Then
                    message = _prompt & vbCrLf & ObjDataDuctsUtils.ErrorMessage

                    Return Result.Failed
                End If
            End With

            ' This load runs before StableRepresentation is read from the helper on the next line.
            ' GetClampFace uses that value to locate the face on the selected clamp.
            ObjDataDuctsUtils.GetDatasExtention()

            Dim _clampFace As Face = CsUpdaterUtils.GetClampFace(_MepDocument, _idClampInstance, ObjDataDuctsUtils.StableRepresentation)

            Dim MyFace As TaskDialog = New TaskDialog(Cls_Taskdialog_FindFace_Title)

            ' Both branches show an information dialog. Only the face-not-found branch stops the
            ' command, and it returns Cancelled, so no failure message is set.
            If _clampFace IsNot Nothing Then
                MyFace.MainIcon = Autodesk.Revit.UI.TaskDialogIcon.TaskDialogIconInformation
                MyFace.MainContent = Cls_Taskdialog_FindFace_Content
                Call MyFace.Show()
            Else
                MyFace.MainIcon = Autodesk.Revit.UI.TaskDialogIcon.TaskDialogIconInformation
                MyFace.MainContent = Cls_Taskdialog_FaceNotFound_Content
                Call MyFace.Show()
                Return Result.Cancelled
            End If
            Dim center As XYZ = CsUpdaterUtils.GetCenterFace(_clampFace)

            ' Get location
            Dim pt As XYZ = (TryCast(_idClampInstance.Location, LocationPoint)).Point
            pt.PointToString(UnitDisplayType.Metric)

            'Face in closest point.

            Dim _IntersectionResult As IntersectionResult = _clampFace.Project(pt)
            ' Face.Project returns Nothing when the point cannot be projected onto the face. In
            ' that case the inside/outside dialog is skipped and execution goes straight to the
            ' line test.
            If _IntersectionResult IsNot Nothing Then
                _IntersectionResult.XYZPoint.XyzToString(UnitDisplayType.Metric)

                _IntersectionResult.Distance.FeetToUnit(UnitDisplayType.Metric, 4)
                'Does the projected point to lie within the face's boundaries?
                If _clampFace.IsInside(_IntersectionResult.UVPoint, _IntersectionResult) Then
                    ' IsInside tests the projected UV point against the face's boundary. Either
                    ' outcome only changes the dialog text; the command continues in both cases.
                    MyFace = New TaskDialog(Cls_TaskDialog_Projection_Title)
                    MyFace.MainIcon = Autodesk.Revit.UI.TaskDialogIcon.TaskDialogIconInformation
                    MyFace.MainContent = Cls_TaskDialog_ProjectionPointFound_Content
                    Call MyFace.Show()
                Else
                    MyFace = New TaskDialog(Cls_TaskDialog_Projection_Title)
                    MyFace.MainIcon = Autodesk.Revit.UI.TaskDialogIcon.TaskDialogIconInformation
                    MyFace.MainContent = Cls_TaskDialog_ProjectionPointNotFound_Content
                    Call MyFace.Show()
                End If
            End If

            ' Create a curve and intersect it with the face.
            Dim TangentA As XYZ = _idClampInstance.GetTransform.BasisY

            Dim end1 As XYZ = pt
            ' The test segment starts at the clamp location and runs along the Y basis of the
            ' instance transform. Its length is 100 cm converted to feet, the API's internal unit,
            ' which is about 3.28 ft.
            Dim end2 As XYZ = pt + TangentA * (CsConvertUnitUtils.ConvertCmToFeet(100))

            Dim _line As Line = Line.CreateBound(end1, end2)

            'Compute face - curve intersection
            Dim _compResult As SetComparisonResult = _clampFace.Intersect(_line)
            ' This default text is kept when the comparison returns a value that none of the cases
            ' below covers.
            Dim _msg As String = Cls_ComparisonResult_NotMessage

            ' Each SetComparisonResult value maps to its own resource string. For a face and a
            ' curve, Disjoint means the line misses the face and Overlap means it crosses it.
            Select Case _compResult
                Case SetComparisonResult.BothEmpty
                    _msg = Cls_ComparisonResult_BothEmpty
                Case SetComparisonResult.Disjoint
                    _msg = Cls_ComparisonResult_DisJoint
                Case SetComparisonResult.Equal
                    _msg = Cls_ComparisonResult_Equal
                Case SetComparisonResult.LeftEmpty
                    _msg = Cls_ComparisonResult_LeftEmpty
                Case SetComparisonResult.Overlap
                    _msg = Cls_ComparisonResult_Overlap
                Case SetComparisonResult.RightEmpty
                    _msg = Cls_ComparisonResult_RightEmpty
                Case SetComparisonResult.Subset
                    _msg = Cls_ComparisonResult_SubSet
                Case SetComparisonResult.Superset
                    _msg = Cls_ComparisonResult_SupSet
                Case Else

            End Select

            Call TaskDialog.Show(_prompt, _msg)

            Using _timerTransaction1 As New Transaction(commandData.Application.ActiveUIDocument.Document, Cls_Trans_CmdInfosFaceClamp_Title)
                Call _timerTransaction1.Start()

                Try

                    Call _timerTransaction1.Commit()

                Catch except As Exception
                    _timerTransaction1.RollBack()
                    Call TaskDialog.Show(Com_MsgErrorTitle, except.Message)
                    Return Result.Failed
                End Try
            End Using

            'Return success
            Return Result.Succeeded
        End Function

        ''' <summary>
        ''' The command is available only when a document is open and it is a project rather than a
        ''' family. AndAlso skips the document check when there is no active UI document.
        ''' </summary>
        Public Function IsCommandAvailable(applicationData As UIApplication, selectedCategories As CategorySet) As Boolean Implements IExternalCommandAvailability.IsCommandAvailable
            Return (Not applicationData.ActiveUIDocument Is Nothing) AndAlso (Not applicationData.ActiveUIDocument.Document.IsFamilyDocument)
        End Function
    End Class


End Namespace
