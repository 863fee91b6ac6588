#Region "Namespaces"
Imports Autodesk.Revit
Imports Autodesk.Revit.DB
Imports Autodesk.Revit.DB.ExtensibleStorage
Imports Autodesk.Revit.UI

Imports Gravity.API.Common
Imports Gravity.API.ModularSupportSystem

Imports Gravity.API.DataExtention
Imports Gravity.API.Parameter.Tools
#End Region

''' <summary>
''' Revit updater for clamps that carry the extensible-storage schema
''' 85779B6F-992E-4212-877A-E596EF5F3FD6. A type change re-places the clamp on its host pipe or duct
''' and copies the host diameter. Any other change only records the clamp's new offset from the host
''' start.
''' </summary>
Public Class CsClampUpdater : Implements IUpdater

#Region "Champs"
    ''' <summary>
    ''' These fields are Shared, so each new instance replaces the ids seen by every instance, and
    ''' GetUpdaterId returns the ones built last.
    ''' </summary>
    Private Shared m_appId As AddInId
    Private Shared m_updaterId As UpdaterId
#End Region

#Region "Constructeurs"
    ''' <summary>
    ''' Créer le nouvel élément
    ''' </summary>
    Public Sub New(id As AddInId)
        ' Enregistrer l'id de l'AddInID
        m_appId = id
        ' Identifier notre mise à jour par une chaine de Guid aléatoire
        m_updaterId = New UpdaterId(m_appId, New Guid("118f8dbc-8671-44ef-9fe1-c114ceaa4c87"))
    End Sub
#End Region

#Region "Methodes"
    ''' <summary>
    ''' Lancer les mesures de correction à la suite d'un changement, d'un effacement ou d'une
    ''' sélection par l'utilisateur : Va effectuer les actions suivantes dans l'ordre :
    ''' Modifier la position du piquage
    ''' Ajuster le diamètre du piquage avec celui du parent
    ''' </summary>
    ''' <param name="data">Données de la mise à jour fournies par Revit</param>
    Public Sub Execute(data As UpdaterData) Implements IUpdater.Execute

        ' On se positionne sur le document courant
        Dim doc As Autodesk.Revit.DB.Document = data.GetDocument()
        ' Only modified ids are walked here. Added or deleted elements in the same update are not
        ' read.
        For Each eClampId As ElementId In data.GetModifiedElementIds()
            Dim eClamp As Element = doc.GetElement(eClampId)
            ' Elements without the clamp schema entity are skipped, so other instances changed in
            ' the same transaction are left alone.
            If AsDatas(doc, eClamp) Then

                ' Recupération du changement de type de collier (Changement de type)
                If data.IsChangeTriggered(eClampId, Element.GetChangeTypeParameter(New ElementId(BuiltInParameter.ELEM_FAMILY_AND_TYPE_PARAM))) Then
                    ' The type-change test comes first, so a type swap is handled here and not as
                    ' a plain move. DirectCast expects every element with the schema to be a
                    ' FamilyInstance, and Execute has no handler around it.
                    UpdateChangeTypeClamp(doc, DirectCast(eClamp, FamilyInstance))
                Else
                    ' Moves and parameter edits land here, and only the stored offset is
                    ' refreshed.
                    UpdateChangeClamp(doc, DirectCast(eClamp, FamilyInstance))
                End If
            End If
        Next
    End Sub

    ''' <summary>
    ''' Method of IUpdater for get infomation about GCLamp Updater
    ''' </summary>
    Public Function GetAdditionalInformation() As String Implements IUpdater.GetAdditionalInformation
        Return "Change le type de collier"
    End Function

    ''' <summary>
    ''' Method of IUpdater for get ChangePriority
    ''' </summary>
    Public Function GetChangePriority() As ChangePriority Implements IUpdater.GetChangePriority
        ' Revit orders updaters by this priority. This one runs in the MEP accessories, fittings,
        ' segments and wires group.
        Return ChangePriority.MEPAccessoriesFittingsSegmentsWires
    End Function

    ''' <summary>
    ''' Method of IUpdater for get UpdaterId
    ''' </summary>
    Public Function GetUpdaterId() As UpdaterId Implements IUpdater.GetUpdaterId
        Return m_updaterId
    End Function

    ''' <summary>
    ''' Method of IUpdater for get the updater name
    ''' </summary>
    Public Function GetUpdaterName() As String Implements IUpdater.GetUpdaterName
        Return "Clamp Type Updater"
    End Function

    ''' <summary>
    ''' Mise à jour en fonction du nouveau type sélectionner.
    ''' </summary>
    ''' <param name="doc">Elément de repère correspondant au document en cours</param>
    ''' <param name="eClamp">L'élément modifié par l'utilisateur dont on doit résoudre la
    ''' position ou lequel a été déplacée une partie par l'utilisateur ce qui modifie donc sa
    ''' positon</param>
    Private Sub UpdateChangeTypeClamp(doc As Autodesk.Revit.DB.Document, eClamp As FamilyInstance)
        ' Any exception is caught and dropped, so a failed update leaves the clamp as Revit had it
        ' and the transaction goes on.
        Try
            ' Récupérer les données de technique sur le piquage 
            Dim cDatas As New CsDataClampsUtils(doc, doc.Application.VersionNumber, "2.0", "85779B6F-992E-4212-877A-E596EF5F3FD6", eClamp)
            With cDatas
                ' The stored data is read only when the schema is registered in the session.
                If .SchemaExist Then .GetDatasExtention()
                ' Si l'element dispose d'un schéma des données techniques
                If .AsData Then
                    ' Definir le parent
                    Dim eParent As Element = doc.GetElement(.ElementId)
                    Dim ePipe As Plumbing.Pipe = Nothing
                    Dim eDuct As Mechanical.Duct = Nothing

                    ' Select Case True runs the first Case whose test is True. A host that is
                    ' neither a pipe nor a duct leaves both variables Nothing.
                    Select Case True
                        Case TypeOf eParent Is Plumbing.Pipe
                            ePipe = DirectCast(doc.GetElement(.ElementId), Plumbing.Pipe)
                        Case TypeOf eParent Is Mechanical.Duct
                            eDuct = DirectCast(doc.GetElement(.ElementId), Mechanical.Duct)
                    End Select

                    If eParent IsNot Nothing Then
                        ' TryCast gives Nothing for a clamp that is not point-based, and reading
                        ' Point then throws into the Catch below.
                        Dim ptInsert As XYZ = TryCast(eClamp.Location, LocationPoint).Point
                        Dim ptInsertDbl As Double = .LenghtOfStartElement
                        Dim ptInsertString As String = ptInsertDbl.FeetToCentimeter(2).ToString

                        Dim ptSart As XYZ = XYZ.Zero
                        Dim ptEnd As XYZ = XYZ.Zero
                        Select Case True
                            ' Projection du point d'insertion sur l'élément
                            Case TypeOf eParent Is Plumbing.Pipe
                                Dim cCurve As Curve = ePipe.GetCurve()
                                Dim Line1 As Line = Line.CreateBound(cCurve.GetEndPoint(0), cCurve.GetEndPoint(1))

                                ptSart = cCurve.GetEndPoint(0)
                                ptEnd = cCurve.GetEndPoint(1)

                                Dim Result As IntersectionResult = Line1.Project(TryCast(eClamp.Location, LocationPoint).Point)
                            Case TypeOf eParent Is Mechanical.Duct
                                Dim cCurve As Curve = eDuct.GetCurve()
                                Dim Line1 As Line = Line.CreateBound(cCurve.GetEndPoint(0), cCurve.GetEndPoint(1))

                                ptSart = cCurve.GetEndPoint(0)
                                ptEnd = cCurve.GetEndPoint(1)

                                Dim Result As IntersectionResult = Line1.Project(TryCast(eClamp.Location, LocationPoint).Point)
                        End Select
                        ' Setting bit 1 of ClampUpdaterOptions keeps the clamp where it is. With
                        ' options 3, 3 And 1 = 1 and there is no move. With options 2 the clamp
                        ' moves.
                        If (.ClampUpdaterOptions And Gravity.API.DataExtention.ClampUpdaterOptions.DoNotMove) <> Gravity.API.DataExtention.ClampUpdaterOptions.DoNotMove Then
                            ' Checher pour des coordonnees identiques du XYZ 
                            Dim ptIs As XYZ = ptSart + ptInsertDbl * (ptEnd - ptSart).Normalize
                            Dim pt As String = ptIs.XyzToString(UnitDisplayType.Centimeters)

                            ' Modifier la position du piquage
                            eClamp.Location.Move(ptIs - TryCast(eClamp.Location, LocationPoint).Point)
                        End If
                    End If

                    Select Case True
                        Case TypeOf eParent Is Plumbing.Pipe
                            If ePipe IsNot Nothing Then
                                ' AsDouble returns internal units (feet), and the value is written
                                ' to "d" without conversion.
                                Dim PipeInsideDiameter As Double = ePipe.Parameter(BuiltInParameter.RBS_PIPE_INNER_DIAM_PARAM).AsDouble
                                ' A clamp family without a parameter named "d" keeps its size, and
                                ' no message is shown.
                                Dim d As Autodesk.Revit.DB.Parameter = eClamp.LookupParameter("d")
                                If d IsNot Nothing Then
                                    d.Set(PipeInsideDiameter)
                                End If
                            End If
                        Case TypeOf eParent Is Mechanical.Duct
                            If eDuct IsNot Nothing Then
                                ' Ducts take RBS_CURVE_DIAMETER_PARAM, while pipes take the inner
                                ' diameter.
                                Dim DuctInsideDiameter As Double = eDuct.Parameter(BuiltInParameter.RBS_CURVE_DIAMETER_PARAM).AsDouble
                                Dim d As Autodesk.Revit.DB.Parameter = eClamp.LookupParameter("d")
                                If d IsNot Nothing Then
                                    d.Set(DuctInsideDiameter)
                                End If
                            End If
                    End Select

                    ' Mise à jour du mode de suivi 
                    Call CsUpdaterUtils.UpdateReference(doc, eClamp, cDatas)
                    ' Mise à jour des données sur l'élément
                    .UpdateDatasExtention()
                End If
            End With
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Mise à jour de la position du collier 
    ''' </summary>
    ''' <param name="doc">Elément de repère correspondant au document en cours</param>
    ''' <param name="eClamp">L'élément modifié par l'utilisateur dont on doit résoudre la
    ''' position ou lequel a été déplacée une partie par l'utilisateur ce qui modifie donc sa
    ''' positon</param>
    Private Sub UpdateChangeClamp(doc As Autodesk.Revit.DB.Document, eClamp As FamilyInstance)
        ' Exceptions are dropped here as well, so the stored offset stays as it was.
        Try
            ' Récupérer les données de technique sur le piquage 
            Dim cDatas As New CsDataClampsUtils(doc, doc.Application.VersionNumber, "2.0", "85779B6F-992E-4212-877A-E596EF5F3FD6", eClamp)
            With cDatas
                If .SchemaExist Then .GetDatasExtention()
                ' Si l'element dispose d'un schéma des données techniques
                If .AsData And .ClampCanBeUpdated Then
                    ' Definir le parent
                    Dim eParent As Element = doc.GetElement(.ElementId)
                    Dim ePipe As Plumbing.Pipe = Nothing
                    Dim eDuct As Mechanical.Duct = Nothing

                    Select Case True
                        Case TypeOf eParent Is Plumbing.Pipe
                            ePipe = DirectCast(doc.GetElement(.ElementId), Plumbing.Pipe)
                        Case TypeOf eParent Is Mechanical.Duct
                            eDuct = DirectCast(doc.GetElement(.ElementId), Mechanical.Duct)
                    End Select

                    If eParent IsNot Nothing Then
                        Dim ptInsert As XYZ = TryCast(eClamp.Location, LocationPoint).Point
                        Dim ptInsertDbl As Double

                        Dim Result As IntersectionResult = Nothing
                        Select Case True
                            ' Projection du point d'insertion sur l'élément
                            Case TypeOf eParent Is Plumbing.Pipe
                                Dim cCurve As Curve = ePipe.GetCurve()
                                Dim Line1 As Line = Line.CreateBound(cCurve.GetEndPoint(0), cCurve.GetEndPoint(1))
                                ' This is the distance from the curve start to the clamp point, in
                                ' feet.
                                ptInsertDbl = cCurve.GetEndPoint(0).DistanceTo(ptInsert)
                                ' Project gives the nearest point on the bounded line, its
                                ' parameter and the distance from the clamp.
                                Result = Line1.Project(TryCast(eClamp.Location, LocationPoint).Point)
                            Case TypeOf eParent Is Mechanical.Duct
                                Dim cCurve As Curve = eDuct.GetCurve()
                                Dim Line1 As Line = Line.CreateBound(cCurve.GetEndPoint(0), cCurve.GetEndPoint(1))
                                ptInsertDbl = cCurve.GetEndPoint(0).DistanceTo(ptInsert)
                                Result = Line1.Project(TryCast(eClamp.Location, LocationPoint).Point)
                        End Select

                        ' Récupération du point de projection fournit par le résultat de la projection
                        Dim ptIs As XYZ
                        Dim IsOK As Boolean = False
                        ' Result stays Nothing when the host is neither a pipe nor a duct, so
                        ' nothing is stored.
                        If Result IsNot Nothing Then
                            ptIs = Result.XYZPoint
                            ' Si la longueur du point jusqu'à la position du parent est identique à celle
                            ' du résultat de la projection on été modifé uniquement le piquage
                            If CsGeometrieUtils.IsEqual(Result.Parameter, ptInsertDbl) And CsGeometrieUtils.IsZero(Result.Distance, CsGeometrieUtils.Tolerance) Then IsOK = True
                        End If

                        ' IsOK holds only if the projection parameter equals the straight distance
                        ' and the clamp lies within 0.0001 of the axis. A clamp pulled off the
                        ' axis keeps its old offset.
                        If IsOK Then
                            ' Si la longuer stocker a changée alors enregistrement de la valeur est la longuer
                            If Not CsGeometrieUtils.IsEqual(.LenghtOfStartElement, ptInsertDbl) Then
                                ' The offset is stored in feet, measured from endpoint 0 of the
                                ' host curve.
                                .LenghtOfStartElement = ptInsertDbl
                                .UpdateDatasExtention()
                            End If
                            ' Mise à jour du mode de suivi 
                            Call CsUpdaterUtils.UpdateReference(doc, eClamp, cDatas)
                            ' Mise à jour des données sur l'élément
                            .UpdateDatasExtention()
                        End If
                    End If
                End If
            End With
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Vérifie si l'élément modifié à le droit d'être observer 
    ''' </summary>
    Private Function AsDatas(doc As Document, eClamp As Element) As Boolean
        ' AsDatas returns False when the schema is not registered or when the lookup throws.
        Try
            ' Si l'utilisateur à modifier un endroit du piquage on vérifier alors que c'est un
            ' élément qui a été fabriquer par les données GCLamp pour pouvoir effectuer le 
            ' rafraîchissement des positions
            Dim s1 As Schema = Schema.Lookup(New Guid("85779B6F-992E-4212-877A-E596EF5F3FD6"))
            If s1 IsNot Nothing Then
                ' GetEntity gives an entity whose Schema is Nothing when the element holds no data
                ' for this schema.
                Return eClamp.GetEntity(s1).Schema IsNot Nothing
            End If
        Catch ex As Exception
        End Try
    End Function
#End Region

End Class
