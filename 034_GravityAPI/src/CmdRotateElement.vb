' Rotates one picked element about up to three axes chosen in a dialog. The command picks an
' element, shows CFRotateElementOnBasis, and copies the dialog's angles, axis checkboxes and
' reference frame into fields. It then applies one rotation per checked axis, in X, Y, Z order,
' inside a single transaction. Family instances go through RotateFamilyInstanceOnBasis. Other
' elements go through RotateElementOnBasis about their bounding-box centre. The axes come from the
' element's own transform, the world axes, or the active view's directions.
#Region "Imports"

Imports Autodesk.Revit.UI
Imports Autodesk.Revit.UI.Selection
Imports Autodesk.Revit.DB
Imports Autodesk.Revit.ApplicationServices
Imports Autodesk.Revit.DB.Architecture
Imports Autodesk.Revit.Attributes

Imports Gravity.API.Common
#End Region

<Transaction(TransactionMode.Manual)>
<Regeneration(RegenerationOption.Manual)>
<Journaling(JournalingMode.UsingCommandData)>
Public Class CmdRotateElement
    Implements IExternalCommand
    Implements IExternalCommandAvailability

    Private m_FormLoaded As Boolean

    ''' <summary>
    ''' Per-axis angles as returned by the dialog, passed unchanged to CsTransformUtils.
    ''' </summary>
    Private m_Angle_BasisX As Double
    Private m_Angle_BasisY As Double
    Private m_Angle_BasisZ As Double

    ''' <summary>
    ''' An axis is rotated only when its flag is True, so unchecked axes are skipped even if they
    ''' have an angle.
    ''' </summary>
    Private m_Check_BasisX As Boolean
    Private m_Check_BasisY As Boolean
    Private m_Check_BasisZ As Boolean

    ''' <summary>
    ''' Chooses which frame supplies the three rotation axes: the element, the world origin, or the
    ''' active view.
    ''' </summary>
    Private m_RotationBasedOn As BasedOn

    Public Function Execute(ByVal CommandData As ExternalCommandData, ByRef Message As String, ByVal Elements As ElementSet) As Result Implements IExternalCommand.Execute
        Dim uiapp As UIApplication = CommandData.Application
        Dim uidoc As UIDocument = uiapp.ActiveUIDocument
        Dim app As Autodesk.Revit.ApplicationServices.Application = uiapp.Application
        Dim doc As Document = uidoc.Document

        Dim selRef As Reference = Nothing
        Try
            ' Pressing Esc raises OperationCanceledException. The catch turns it into Nothing, and
            ' the command then returns Cancelled.
            selRef = uidoc.Selection.PickObject(ObjectType.Element, "Sélectionnez un élément...")
        Catch ex As Autodesk.Revit.Exceptions.OperationCanceledException
            selRef = Nothing
        End Try
        If selRef IsNot Nothing Then
            Dim element As Element = doc.GetElement(selRef.ElementId)
            Dim oFamInst As FamilyInstance = Nothing
            Try
                ' TryCast yields Nothing for elements that are not family instances. That sends
                ' them to the bounding-box branch below.
                oFamInst = TryCast(element, FamilyInstance)
            Catch ex As System.Exception
            End Try

            Dim win As System.IntPtr = uiapp.MainWindowHandle

            Dim dlg As New CFRotateElementOnBasis(uiapp.Application.VersionNumber)
            ' The dialog is modal and owned by the Revit main window through its handle.
            dlg.ShowDialog(New Gravity.WIN.Common.WindowHandle(win))

            ' Only OK and Cancel are handled. Any other result falls through with the fields
            ' keeping whatever values they already held.
            Select Case dlg.DialogResult
                Case Windows.Forms.DialogResult.OK
                    m_Angle_BasisX = dlg.Angle_BasisX
                    m_Angle_BasisY = dlg.Angle_BasisY
                    m_Angle_BasisZ = dlg.Angle_BasisZ
                    m_Check_BasisX = dlg.Check_BasisX
                    m_Check_BasisY = dlg.Check_BasisY
                    m_Check_BasisZ = dlg.Check_BasisZ
                    m_RotationBasedOn = dlg.RotationBasedOn
                Case Windows.Forms.DialogResult.Cancel
                    Return Result.Cancelled
            End Select
            dlg = Nothing

            ' One transaction wraps every rotation, so all of them commit together or all roll
            ' back.
            Using t As New Transaction(doc, "Rotation d'un élément")

                Try
                    Dim resultCode As TransactionStatus = t.Start()

                    Dim basisZ As XYZ = XYZ.BasisZ

                    If oFamInst IsNot Nothing Then
                        Select Case m_RotationBasedOn
                            Case BasedOn.Element
                                ' Element mode reads the axes from the instance's current
                                ' transform, at the moment each call is made.
                                If m_Check_BasisX = True Then CsTransformUtils.RotateFamilyInstanceOnBasis(oFamInst, m_Angle_BasisX, oFamInst.GetTransform.BasisX)
                                If m_Check_BasisY = True Then CsTransformUtils.RotateFamilyInstanceOnBasis(oFamInst, m_Angle_BasisY, oFamInst.GetTransform.BasisY)
                                If m_Check_BasisZ = True Then CsTransformUtils.RotateFamilyInstanceOnBasis(oFamInst, m_Angle_BasisZ, oFamInst.GetTransform.BasisZ)

                            Case BasedOn.Origine
                                If m_Check_BasisX = True Then CsTransformUtils.RotateFamilyInstanceOnBasis(oFamInst, m_Angle_BasisX, XYZ.BasisX)
                                If m_Check_BasisY = True Then CsTransformUtils.RotateFamilyInstanceOnBasis(oFamInst, m_Angle_BasisY, XYZ.BasisY)
                                If m_Check_BasisZ = True Then CsTransformUtils.RotateFamilyInstanceOnBasis(oFamInst, m_Angle_BasisZ, XYZ.BasisZ)

                            Case BasedOn.View
                                Dim view As View = doc.ActiveView
                                ' In View mode, X, Y and Z map to the view's right, up and viewing
                                ' directions.
                                If m_Check_BasisX = True Then CsTransformUtils.RotateFamilyInstanceOnBasis(oFamInst, m_Angle_BasisX, view.RightDirection)
                                If m_Check_BasisY = True Then CsTransformUtils.RotateFamilyInstanceOnBasis(oFamInst, m_Angle_BasisY, view.UpDirection)
                                If m_Check_BasisZ = True Then CsTransformUtils.RotateFamilyInstanceOnBasis(oFamInst, m_Angle_BasisZ, view.ViewDirection)

                        End Select
                    Else
                        ' BoundingBox returns Nothing when the element has no box in the active
                        ' view. The next line then throws, and the catch rolls back.
                        Dim boundingBox As BoundingBoxXYZ = element.BoundingBox(doc.ActiveView)
                        Dim ending As XYZ = boundingBox.Max
                        ' The centre is the midpoint of the box corners: Min (0,0,0) and Max
                        ' (2,4,6) give (1,2,3). Every axis of a non-family element pivots on this
                        ' point.
                        Dim ptCenter As XYZ = (boundingBox.Min + ending) / 2.0

                        Select Case m_RotationBasedOn
                            Case BasedOn.Element
                                ' Element mode for plain elements uses the bounding box's
                                ' transform axes in place of a family transform.
                                If m_Check_BasisX = True Then CsTransformUtils.RotateElementOnBasis(element, ptCenter, m_Angle_BasisX, boundingBox.Transform.BasisX)
                                If m_Check_BasisY = True Then CsTransformUtils.RotateElementOnBasis(element, ptCenter, m_Angle_BasisY, boundingBox.Transform.BasisY)
                                If m_Check_BasisZ = True Then CsTransformUtils.RotateElementOnBasis(element, ptCenter, m_Angle_BasisZ, boundingBox.Transform.BasisZ)
                            Case BasedOn.Origine
                                If m_Check_BasisX = True Then CsTransformUtils.RotateElementOnBasis(element, ptCenter, m_Angle_BasisX, XYZ.BasisX)
                                If m_Check_BasisY = True Then CsTransformUtils.RotateElementOnBasis(element, ptCenter, m_Angle_BasisY, XYZ.BasisY)
                                If m_Check_BasisZ = True Then CsTransformUtils.RotateElementOnBasis(element, ptCenter, m_Angle_BasisZ, XYZ.BasisZ)

                            Case BasedOn.View
                                Dim view As View = doc.ActiveView
                                If m_Check_BasisX = True Then CsTransformUtils.RotateElementOnBasis(element, ptCenter, m_Angle_BasisX, view.RightDirection)
                                If m_Check_BasisY = True Then CsTransformUtils.RotateElementOnBasis(element, ptCenter, m_Angle_BasisY, view.UpDirection)
                                If m_Check_BasisZ = True Then CsTransformUtils.RotateElementOnBasis(element, ptCenter, m_Angle_BasisZ, view.ViewDirection)
                        End Select
                    End If
                    t.Commit()

                Catch ex As Exception
                    ' Any failure undoes every rotation already applied, shows the message, and
                    ' ends with Failed.
                    t.RollBack()
                    TaskDialog.Show(My.Resources.Com_MsgErrorTitle, ex.Message)
                    Return Result.Failed
                End Try
            End Using
        Else
            Return Result.Cancelled
        End If

        Return Result.Succeeded
    End Function

    Public Function IsCommandAvailable(ByVal applicationData As UIApplication, ByVal selectedCategories As CategorySet) As Boolean Implements IExternalCommandAvailability.IsCommandAvailable
        If applicationData.ActiveUIDocument IsNot Nothing Then
            Return Not (applicationData.ActiveUIDocument.Document.IsFamilyDocument)
        Else
            Return False
        End If
    End Function


End Class
