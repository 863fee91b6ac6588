Namespace My.Resources
    
    '''<summary>
    '''  Une classe de ressource fortement typée destinée, entre autres, à la consultation des chaînes localisées.
    '''</summary>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "18.0.0.0"),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.Microsoft.VisualBasic.HideModuleNameAttribute()>  _
    Friend Module Resources
        
        Private resourceMan As Global.System.Resources.ResourceManager
        
        Private resourceCulture As Global.System.Globalization.CultureInfo
        
        '''<summary>
        '''  Retourne l'instance ResourceManager mise en cache utilisée par cette classe.
        '''</summary>
        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Friend ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If Object.ReferenceEquals(resourceMan, Nothing) Then
                    Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("Gravity.API.Resources", GetType(Resources).Assembly)
                    resourceMan = temp
                End If
                Return resourceMan
            End Get
        End Property
        
        '''<summary>
        '''  Remplace la propriété CurrentUICulture du thread actuel pour toutes
        '''  les recherches de ressources à l'aide de cette classe de ressource fortement typée.
        '''</summary>
        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Friend Property Culture() As Global.System.Globalization.CultureInfo
            Get
                Return resourceCulture
            End Get
            Set
                resourceCulture = value
            End Set
        End Property
        
        Friend ReadOnly Property _3D_Rotation() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("3D_Rotation", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property AddParameterPctToFamiliy() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("AddParameterPctToFamiliy", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property AddParameterSamvazToFamiliy() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("AddParameterSamvazToFamiliy", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property AddParameterToFamilies() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("AddParameterToFamilies", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property AddParameterToFamiliy() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("AddParameterToFamiliy", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property AlignDuctToFitting() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("AlignDuctToFitting", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property AlignementUtils() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("AlignementUtils", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property AlignFittingToDuct() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("AlignFittingToDuct", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property AlignFittingToPipe() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("AlignFittingToPipe", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property AlignPipeToFitting() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("AlignPipeToFitting", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property AlignRaccords() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("AlignRaccords", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property AlignTwoDuct() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("AlignTwoDuct", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property AlignTwoPipe() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("AlignTwoPipe", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property AnalyseUnions() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("AnalyseUnions", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property Appareils_photo() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Appareils_photo", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property ChangeLengthDuct() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("ChangeLengthDuct", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property ChangeLengthPipe() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("ChangeLengthPipe", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property ChangeTypeUnion() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("ChangeTypeUnion", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property Clamps() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Clamps", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property Cls_AlignTwoDuct() As String
            Get
                Return ResourceManager.GetString("Cls_AlignTwoDuct", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Cls_AlignTwoPipe() As String
            Get
                Return ResourceManager.GetString("Cls_AlignTwoPipe", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Cls_ComparisonResult_BothEmpty() As String
            Get
                Return ResourceManager.GetString("Cls_ComparisonResult_BothEmpty", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Cls_ComparisonResult_DisJoint() As String
            Get
                Return ResourceManager.GetString("Cls_ComparisonResult_DisJoint", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Cls_ComparisonResult_Equal() As String
            Get
                Return ResourceManager.GetString("Cls_ComparisonResult_Equal", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Cls_ComparisonResult_LeftEmpty() As String
            Get
                Return ResourceManager.GetString("Cls_ComparisonResult_LeftEmpty", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Cls_ComparisonResult_NotMessage() As String
            Get
                Return ResourceManager.GetString("Cls_ComparisonResult_NotMessage", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Cls_ComparisonResult_Overlap() As String
            Get
                Return ResourceManager.GetString("Cls_ComparisonResult_Overlap", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Cls_ComparisonResult_RightEmpty() As String
            Get
                Return ResourceManager.GetString("Cls_ComparisonResult_RightEmpty", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Cls_ComparisonResult_SubSet() As String
            Get
                Return ResourceManager.GetString("Cls_ComparisonResult_SubSet", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Cls_ComparisonResult_SupSet() As String
            Get
                Return ResourceManager.GetString("Cls_ComparisonResult_SupSet", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Cls_ConnectorDirectionMustPerpendicularPipe() As String
            Get
                Return ResourceManager.GetString("Cls_ConnectorDirectionMustPerpendicularPipe", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Cls_ElementMustDifferent() As String
            Get
                Return ResourceManager.GetString("Cls_ElementMustDifferent", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Cls_ElementMustPerpendicular() As String
            Get
                Return ResourceManager.GetString("Cls_ElementMustPerpendicular", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Cls_Error_ExtractLineIntersection() As String
            Get
                Return ResourceManager.GetString("Cls_Error_ExtractLineIntersection", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Cls_Error_NotLineIntersection() As String
            Get
                Return ResourceManager.GetString("Cls_Error_NotLineIntersection", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Cls_Error_ShemaNotFound() As String
            Get
                Return ResourceManager.GetString("Cls_Error_ShemaNotFound", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Cls_FirstAndSecondDuctMustSame() As String
            Get
                Return ResourceManager.GetString("Cls_FirstAndSecondDuctMustSame", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Cls_FirstAndSecondPipeMustSame() As String
            Get
                Return ResourceManager.GetString("Cls_FirstAndSecondPipeMustSame", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Cls_PlaceDuctBetweenTwoFittings() As String
            Get
                Return ResourceManager.GetString("Cls_PlaceDuctBetweenTwoFittings", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Cls_PlacePipeBetweenTwoFittings() As String
            Get
                Return ResourceManager.GetString("Cls_PlacePipeBetweenTwoFittings", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Cls_Prompt_CmdAlignFittingToDuct() As String
            Get
                Return ResourceManager.GetString("Cls_Prompt_CmdAlignFittingToDuct", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Cls_Prompt_CmdAlignFittingToPipe() As String
            Get
                Return ResourceManager.GetString("Cls_Prompt_CmdAlignFittingToPipe", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Cls_Prompt_CmdInfosFaceClamp() As String
            Get
                Return ResourceManager.GetString("Cls_Prompt_CmdInfosFaceClamp", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Cls_SelectAPipe() As String
            Get
                Return ResourceManager.GetString("Cls_SelectAPipe", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Cls_SelectClamp_EscForCancel() As String
            Get
                Return ResourceManager.GetString("Cls_SelectClamp_EscForCancel", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Cls_SelectFirstDuct() As String
            Get
                Return ResourceManager.GetString("Cls_SelectFirstDuct", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Cls_SelectFirstFittingNearConnector() As String
            Get
                Return ResourceManager.GetString("Cls_SelectFirstFittingNearConnector", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Cls_SelectFirstPipe() As String
            Get
                Return ResourceManager.GetString("Cls_SelectFirstPipe", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Cls_SelectFittingNearConnector() As String
            Get
                Return ResourceManager.GetString("Cls_SelectFittingNearConnector", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Cls_SelectPipe() As String
            Get
                Return ResourceManager.GetString("Cls_SelectPipe", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Cls_SelectSecondDuct() As String
            Get
                Return ResourceManager.GetString("Cls_SelectSecondDuct", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Cls_SelectSecondFittingNearConnector() As String
            Get
                Return ResourceManager.GetString("Cls_SelectSecondFittingNearConnector", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Cls_SelectSecondPipe() As String
            Get
                Return ResourceManager.GetString("Cls_SelectSecondPipe", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Cls_SelectTheDuct() As String
            Get
                Return ResourceManager.GetString("Cls_SelectTheDuct", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Cls_SelectThePipe() As String
            Get
                Return ResourceManager.GetString("Cls_SelectThePipe", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Cls_TaskDialog_ConnectionSameDiameter_Content() As String
            Get
                Return ResourceManager.GetString("Cls_TaskDialog_ConnectionSameDiameter_Content", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Cls_Taskdialog_FaceNotFound_Content() As String
            Get
                Return ResourceManager.GetString("Cls_Taskdialog_FaceNotFound_Content", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Cls_Taskdialog_FindFace_Content() As String
            Get
                Return ResourceManager.GetString("Cls_Taskdialog_FindFace_Content", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Cls_Taskdialog_FindFace_Title() As String
            Get
                Return ResourceManager.GetString("Cls_Taskdialog_FindFace_Title", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Cls_TaskDialog_MainContent() As String
            Get
                Return ResourceManager.GetString("Cls_TaskDialog_MainContent", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Cls_TaskDialog_MainContent1() As String
            Get
                Return ResourceManager.GetString("Cls_TaskDialog_MainContent1", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Cls_TaskDialog_MainContent2() As String
            Get
                Return ResourceManager.GetString("Cls_TaskDialog_MainContent2", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Cls_TaskDialog_PlaceADuct_Title() As String
            Get
                Return ResourceManager.GetString("Cls_TaskDialog_PlaceADuct_Title", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Cls_TaskDialog_PlaceAPipe_Title() As String
            Get
                Return ResourceManager.GetString("Cls_TaskDialog_PlaceAPipe_Title", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Cls_TaskDialog_Projection_Title() As String
            Get
                Return ResourceManager.GetString("Cls_TaskDialog_Projection_Title", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Cls_TaskDialog_ProjectionPointFound_Content() As String
            Get
                Return ResourceManager.GetString("Cls_TaskDialog_ProjectionPointFound_Content", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Cls_TaskDialog_ProjectionPointNotFound_Content() As String
            Get
                Return ResourceManager.GetString("Cls_TaskDialog_ProjectionPointNotFound_Content", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Cls_TaskDialog_Title() As String
            Get
                Return ResourceManager.GetString("Cls_TaskDialog_Title", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Cls_Trans_CmdAlignDuctToFitting_Title() As String
            Get
                Return ResourceManager.GetString("Cls_Trans_CmdAlignDuctToFitting_Title", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Cls_Trans_CmdAlignFittingToDuct_Title() As String
            Get
                Return ResourceManager.GetString("Cls_Trans_CmdAlignFittingToDuct_Title", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Cls_Trans_CmdAlignFittingToPipe_Title() As String
            Get
                Return ResourceManager.GetString("Cls_Trans_CmdAlignFittingToPipe_Title", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Cls_Trans_CmdAlignPipeToFitting_Title() As String
            Get
                Return ResourceManager.GetString("Cls_Trans_CmdAlignPipeToFitting_Title", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Cls_Trans_CmdAlignTwoDuct_Title() As String
            Get
                Return ResourceManager.GetString("Cls_Trans_CmdAlignTwoDuct_Title", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Cls_Trans_CmdAlignTwoFitting_Title() As String
            Get
                Return ResourceManager.GetString("Cls_Trans_CmdAlignTwoFitting_Title", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Cls_Trans_CmdAlignTwoPipe_Title() As String
            Get
                Return ResourceManager.GetString("Cls_Trans_CmdAlignTwoPipe_Title", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Cls_Trans_CmdAlignTwoPipeFitting_Title() As String
            Get
                Return ResourceManager.GetString("Cls_Trans_CmdAlignTwoPipeFitting_Title", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Cls_Trans_CmdInfosFaceClamp_Title() As String
            Get
                Return ResourceManager.GetString("Cls_Trans_CmdInfosFaceClamp_Title", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Cls_TwoDuctNotParallels() As String
            Get
                Return ResourceManager.GetString("Cls_TwoDuctNotParallels", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Cls_TwoPipeNotParallels() As String
            Get
                Return ResourceManager.GetString("Cls_TwoPipeNotParallels", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Com_BtnAnnuler() As String
            Get
                Return ResourceManager.GetString("Com_BtnAnnuler", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Com_BtnAppliquer() As String
            Get
                Return ResourceManager.GetString("Com_BtnAppliquer", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Com_BtnFermer() As String
            Get
                Return ResourceManager.GetString("Com_BtnFermer", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Com_Explorer() As String
            Get
                Return ResourceManager.GetString("Com_Explorer", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Com_MsgErrorTitle() As String
            Get
                Return ResourceManager.GetString("Com_MsgErrorTitle", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Com_MsgInfoTitle() As String
            Get
                Return ResourceManager.GetString("Com_MsgInfoTitle", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Com_Preferences() As String
            Get
                Return ResourceManager.GetString("Com_Preferences", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ConnectTo() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("ConnectTo", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property ConnectTools() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("ConnectTools", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property Copper_32x32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Copper_32x32", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property CutFitting() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("CutFitting", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property CutFittings() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("CutFittings", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property DimGazTable() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("DimGazTable", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property DimTable() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("DimTable", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property DimTableClamp() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("DimTableClamp", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property DisconnectElementSprinkler() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("DisconnectElementSprinkler", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property DisConnectTo() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("DisConnectTo", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property DuctsUtils() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("DuctsUtils", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property ExploreDocFolder_32x32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("ExploreDocFolder_32x32", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property ExtendDuct() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("ExtendDuct", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property ExtendPipe() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("ExtendPipe", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property ExternalExplorer() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("ExternalExplorer", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property FamiliesExplorer() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("FamiliesExplorer", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property FamiliesExplorer_32x32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("FamiliesExplorer_32x32", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property FilesCleaner() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("FilesCleaner", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property FilesUpgrader_32x32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("FilesUpgrader_32x32", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property FileUpgrader() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("FileUpgrader", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property FittingsUtils() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("FittingsUtils", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property Folder_16x16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Folder_16x16", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property Folder_32x32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Folder_32x32", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property FoldersRfa_32x32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("FoldersRfa_32x32", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property FoldersRvt_32x32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("FoldersRvt_32x32", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property FoldersTemplate_32x32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("FoldersTemplate_32x32", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property FTEC_32x32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("FTEC_32x32", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property Gravity() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Gravity", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property HDPE_32x32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("HDPE_32x32", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property HideProperties() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("HideProperties", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property Ifc() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Ifc", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property ImagePreview() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("ImagePreview", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property Import2DETI() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Import2DETI", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property ImportAllSystem() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("ImportAllSystem", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property ImportSystem() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("ImportSystem", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property ImportSystemUtils() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("ImportSystemUtils", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property InfosConnector() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("InfosConnector", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property InsertDuct() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("InsertDuct", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property InsertPipe() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("InsertPipe", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property Languages() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Languages", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property Lg_SetLanguage() As String
            Get
                Return ResourceManager.GetString("Lg_SetLanguage", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ListClamp() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("ListClamp", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property ListClamp_16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("ListClamp_16", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property LoadClamps() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("LoadClamps", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property LoadClamps_16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("LoadClamps_16", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property LoadCustomList() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("LoadCustomList", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property LoadExternalFamilies() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("LoadExternalFamilies", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property LoadTempList() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("LoadTempList", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property Logo_Gravity() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Logo_Gravity", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property MAPC_32x32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("MAPC_32x32", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property MAPI_32x32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("MAPI_32x32", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property MEP_AccessoireCanalisation() As String
            Get
                Return ResourceManager.GetString("MEP_AccessoireCanalisation", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property MEP_AccessoireGaine() As String
            Get
                Return ResourceManager.GetString("MEP_AccessoireGaine", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property MEP_Canalisation() As String
            Get
                Return ResourceManager.GetString("MEP_Canalisation", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property MEP_ColliersSupportages() As String
            Get
                Return ResourceManager.GetString("MEP_ColliersSupportages", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property MEP_Connecteurs() As String
            Get
                Return ResourceManager.GetString("MEP_Connecteurs", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property MEP_Decalage() As String
            Get
                Return ResourceManager.GetString("MEP_Decalage", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property MEP_Décalages() As String
            Get
                Return ResourceManager.GetString("MEP_Décalages", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property MEP_Dégauchis() As String
            Get
                Return ResourceManager.GetString("MEP_Dégauchis", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property MEP_Gaine() As String
            Get
                Return ResourceManager.GetString("MEP_Gaine", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property MEP_Raccord() As String
            Get
                Return ResourceManager.GetString("MEP_Raccord", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property MEP_RaccordCanalisation() As String
            Get
                Return ResourceManager.GetString("MEP_RaccordCanalisation", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property MEP_RaccordGaine() As String
            Get
                Return ResourceManager.GetString("MEP_RaccordGaine", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property MEP_Tuyau() As String
            Get
                Return ResourceManager.GetString("MEP_Tuyau", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Msg_Error_InitApp_Message() As String
            Get
                Return ResourceManager.GetString("Msg_Error_InitApp_Message", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Msg_Error_InitApp_Title() As String
            Get
                Return ResourceManager.GetString("Msg_Error_InitApp_Title", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Msg_Error_OnStartup_Message() As String
            Get
                Return ResourceManager.GetString("Msg_Error_OnStartup_Message", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Msg_Error_OnStartup_Title() As String
            Get
                Return ResourceManager.GetString("Msg_Error_OnStartup_Title", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property NappeTools() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("NappeTools", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property NappeTools_Dialogue() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("NappeTools_Dialogue", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property NappeTools_Standard() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("NappeTools_Standard", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property OPTI_32x32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("OPTI_32x32", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property PlaceOnConnector() As String
            Get
                Return ResourceManager.GetString("PlaceOnConnector", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ParameterUtils() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("ParameterUtils", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property ParamètresDeFamille() As String
            Get
                Return ResourceManager.GetString("ParamètresDeFamille", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property PE_DB20_32x32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("PE_DB20_32x32", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property PE_HD_32x32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("PE_HD_32x32", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property PE100_32x32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("PE100_32x32", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property Rb_AlignementUtils_Grp() As String
            Get
                Return ResourceManager.GetString("Rb_AlignementUtils_Grp", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Rb_AlignementUtils_Grp_1() As String
            Get
                Return ResourceManager.GetString("Rb_AlignementUtils_Grp_1", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Rb_AlignementUtils_Grp_ToolTip() As String
            Get
                Return ResourceManager.GetString("Rb_AlignementUtils_Grp_ToolTip", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Rb_Clamp_Grp() As String
            Get
                Return ResourceManager.GetString("Rb_Clamp_Grp", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Rb_Clamp_Grp_1() As String
            Get
                Return ResourceManager.GetString("Rb_Clamp_Grp_1", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Rb_Clamp_Grp_ToolTip() As String
            Get
                Return ResourceManager.GetString("Rb_Clamp_Grp_ToolTip", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Rb_CmdAboutGravity_Btn() As String
            Get
                Return ResourceManager.GetString("Rb_CmdAboutGravity_Btn", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Rb_CmdAboutGravity_ToolTip() As String
            Get
                Return ResourceManager.GetString("Rb_CmdAboutGravity_ToolTip", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Rb_CmdAddParametersToFamily_Btn() As String
            Get
                Return ResourceManager.GetString("Rb_CmdAddParametersToFamily_Btn", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Rb_CmdAddParametersToFamily_Btn_1() As String
            Get
                Return ResourceManager.GetString("Rb_CmdAddParametersToFamily_Btn_1", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Rb_CmdAddParametersToFamily_ToolTip() As String
            Get
                Return ResourceManager.GetString("Rb_CmdAddParametersToFamily_ToolTip", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Rb_CmdAddParameterToFamilies_Btn() As String
            Get
                Return ResourceManager.GetString("Rb_CmdAddParameterToFamilies_Btn", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Rb_CmdAddParameterToFamilies_Btn_1() As String
            Get
                Return ResourceManager.GetString("Rb_CmdAddParameterToFamilies_Btn_1", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Rb_CmdAddParameterToFamilies_ToolTip() As String
            Get
                Return ResourceManager.GetString("Rb_CmdAddParameterToFamilies_ToolTip", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Rb_CmdAlignDuctToFitting_Btn() As String
            Get
                Return ResourceManager.GetString("Rb_CmdAlignDuctToFitting_Btn", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Rb_CmdAlignDuctToFitting_ToolTip_Content() As String
            Get
                Return ResourceManager.GetString("Rb_CmdAlignDuctToFitting_ToolTip_Content", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Rb_CmdAlignDuctToFitting_ToolTip_ExpandContent() As String
            Get
                Return ResourceManager.GetString("Rb_CmdAlignDuctToFitting_ToolTip_ExpandContent", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Rb_CmdAlignDuctToFitting_ToolTip_Title() As String
            Get
                Return ResourceManager.GetString("Rb_CmdAlignDuctToFitting_ToolTip_Title", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Rb_CmdAlignFittingToDuct_Btn() As String
            Get
                Return ResourceManager.GetString("Rb_CmdAlignFittingToDuct_Btn", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Rb_CmdAlignFittingToDuct_ToolTip_Content() As String
            Get
                Return ResourceManager.GetString("Rb_CmdAlignFittingToDuct_ToolTip_Content", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Rb_CmdAlignFittingToDuct_ToolTip_ExpandContent() As String
            Get
                Return ResourceManager.GetString("Rb_CmdAlignFittingToDuct_ToolTip_ExpandContent", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Rb_CmdAlignFittingToDuct_ToolTip_Title() As String
            Get
                Return ResourceManager.GetString("Rb_CmdAlignFittingToDuct_ToolTip_Title", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Rb_CmdAlignFittingToPipe_Btn() As String
            Get
                Return ResourceManager.GetString("Rb_CmdAlignFittingToPipe_Btn", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Rb_CmdAlignFittingToPipe_ToolTip_Content() As String
            Get
                Return ResourceManager.GetString("Rb_CmdAlignFittingToPipe_ToolTip_Content", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Rb_CmdAlignFittingToPipe_ToolTip_ExpandContent() As String
            Get
                Return ResourceManager.GetString("Rb_CmdAlignFittingToPipe_ToolTip_ExpandContent", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Rb_CmdAlignFittingToPipe_ToolTip_Title() As String
            Get
                Return ResourceManager.GetString("Rb_CmdAlignFittingToPipe_ToolTip_Title", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Rb_CmdAlignPipeToFitting_Btn() As String
            Get
                Return ResourceManager.GetString("Rb_CmdAlignPipeToFitting_Btn", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Rb_CmdAlignPipeToFitting_ToolTip_Content() As String
            Get
                Return ResourceManager.GetString("Rb_CmdAlignPipeToFitting_ToolTip_Content", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Rb_CmdAlignPipeToFitting_ToolTip_ExpandContent() As String
            Get
                Return ResourceManager.GetString("Rb_CmdAlignPipeToFitting_ToolTip_ExpandContent", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Rb_CmdAlignPipeToFitting_ToolTip_Title() As String
            Get
                Return ResourceManager.GetString("Rb_CmdAlignPipeToFitting_ToolTip_Title", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Rb_CmdAlignTwoDuct_Btn() As String
            Get
                Return ResourceManager.GetString("Rb_CmdAlignTwoDuct_Btn", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Rb_CmdAlignTwoDuct_ToolTip_Content() As String
            Get
                Return ResourceManager.GetString("Rb_CmdAlignTwoDuct_ToolTip_Content", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Rb_CmdAlignTwoDuct_ToolTip_ExpandContent() As String
            Get
                Return ResourceManager.GetString("Rb_CmdAlignTwoDuct_ToolTip_ExpandContent", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Rb_CmdAlignTwoDuct_ToolTip_Title() As String
            Get
                Return ResourceManager.GetString("Rb_CmdAlignTwoDuct_ToolTip_Title", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Rb_CmdAlignTwoDuctFitting_Btn() As String
            Get
                Return ResourceManager.GetString("Rb_CmdAlignTwoDuctFitting_Btn", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Rb_CmdAlignTwoDuctFitting_Btn_1() As String
            Get
                Return ResourceManager.GetString("Rb_CmdAlignTwoDuctFitting_Btn_1", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Rb_CmdAlignTwoDuctFitting_ExpandedContent() As String
            Get
                Return ResourceManager.GetString("Rb_CmdAlignTwoDuctFitting_ExpandedContent", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Rb_CmdAlignTwoDuctFitting_ExpandedContent_1() As String
            Get
                Return ResourceManager.GetString("Rb_CmdAlignTwoDuctFitting_ExpandedContent_1", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Rb_CmdAlignTwoDuctFitting_ToolTip_Content() As String
            Get
                Return ResourceManager.GetString("Rb_CmdAlignTwoDuctFitting_ToolTip_Content", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Rb_CmdAlignTwoDuctFitting_ToolTip_ExpandContent() As String
            Get
                Return ResourceManager.GetString("Rb_CmdAlignTwoDuctFitting_ToolTip_ExpandContent", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Rb_CmdAlignTwoDuctFitting_ToolTip_Title() As String
            Get
                Return ResourceManager.GetString("Rb_CmdAlignTwoDuctFitting_ToolTip_Title", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Rb_CmdAlignTwoDuctFitting_ToolTip_Title_1() As String
            Get
                Return ResourceManager.GetString("Rb_CmdAlignTwoDuctFitting_ToolTip_Title_1", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Rb_CmdAlignTwoPipe_Btn() As String
            Get
                Return ResourceManager.GetString("Rb_CmdAlignTwoPipe_Btn", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Rb_CmdAlignTwoPipe_ToolTip_Content() As String
            Get
                Return ResourceManager.GetString("Rb_CmdAlignTwoPipe_ToolTip_Content", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Rb_CmdAlignTwoPipe_ToolTip_ExpandContent() As String
            Get
                Return ResourceManager.GetString("Rb_CmdAlignTwoPipe_ToolTip_ExpandContent", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Rb_CmdAlignTwoPipe_ToolTip_Title() As String
            Get
                Return ResourceManager.GetString("Rb_CmdAlignTwoPipe_ToolTip_Title", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Rb_CmdAlignTwoPipeFitting_Btn() As String
            Get
                Return ResourceManager.GetString("Rb_CmdAlignTwoPipeFitting_Btn", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Rb_CmdAlignTwoPipeFitting_Btn_1() As String
            Get
                Return ResourceManager.GetString("Rb_CmdAlignTwoPipeFitting_Btn_1", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Rb_CmdAlignTwoPipeFitting_ExpandedContent() As String
            Get
                Return ResourceManager.GetString("Rb_CmdAlignTwoPipeFitting_ExpandedContent", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Rb_CmdAlignTwoPipeFitting_ExpandedContent_1() As String
            Get
                Return ResourceManager.GetString("Rb_CmdAlignTwoPipeFitting_ExpandedContent_1", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Rb_CmdAlignTwoPipeFitting_ToolTip_Content() As String
            Get
                Return ResourceManager.GetString("Rb_CmdAlignTwoPipeFitting_ToolTip_Content", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Rb_CmdAlignTwoPipeFitting_ToolTip_ExpandContent() As String
            Get
                Return ResourceManager.GetString("Rb_CmdAlignTwoPipeFitting_ToolTip_ExpandContent", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Rb_CmdAlignTwoPipeFitting_ToolTip_Title() As String
            Get
                Return ResourceManager.GetString("Rb_CmdAlignTwoPipeFitting_ToolTip_Title", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Rb_CmdAlignTwoPipeFitting_ToolTip_Title_1() As String
            Get
                Return ResourceManager.GetString("Rb_CmdAlignTwoPipeFitting_ToolTip_Title_1", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Rb_CmdAssignXcIndex_Btn() As String
            Get
                Return ResourceManager.GetString("Rb_CmdAssignXcIndex_Btn", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Rb_CmdAssignXcIndex_Btn_1() As String
            Get
                Return ResourceManager.GetString("Rb_CmdAssignXcIndex_Btn_1", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Rb_CmdAssignXcIndex_ToolTip() As String
            Get
                Return ResourceManager.GetString("Rb_CmdAssignXcIndex_ToolTip", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Rb_CmdChangeLengthPipeOrDuct_Btn() As String
            Get
                Return ResourceManager.GetString("Rb_CmdChangeLengthPipeOrDuct_Btn", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Rb_CmdChangeLengthPipeOrDuct_Btn_() As String
            Get
                Return ResourceManager.GetString("Rb_CmdChangeLengthPipeOrDuct_Btn_", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Rb_CmdChangeLengthPipeOrDuct_Btn_1() As String
            Get
                Return ResourceManager.GetString("Rb_CmdChangeLengthPipeOrDuct_Btn_1", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Rb_CmdChangeLengthPipeOrDuct_ToolTip_Content() As String
            Get
                Return ResourceManager.GetString("Rb_CmdChangeLengthPipeOrDuct_ToolTip_Content", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Rb_CmdChangeLengthPipeOrDuct_ToolTip_ExpandContent() As String
            Get
                Return ResourceManager.GetString("Rb_CmdChangeLengthPipeOrDuct_ToolTip_ExpandContent", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Rb_CmdChangeLengthPipeOrDuct_ToolTip_Title() As String
            Get
                Return ResourceManager.GetString("Rb_CmdChangeLengthPipeOrDuct_ToolTip_Title", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Rb_CmdChangeLengthPipeOrDuct_ToolTip_Title_() As String
            Get
                Return ResourceManager.GetString("Rb_CmdChangeLengthPipeOrDuct_ToolTip_Title_", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Rb_CmdChangeLengthPipeOrDuct_ToolTip_Title_1() As String
            Get
                Return ResourceManager.GetString("Rb_CmdChangeLengthPipeOrDuct_ToolTip_Title_1", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Rb_CmdChangeLengthPipeOrDuct_ToolTip_Title_11() As String
            Get
                Return ResourceManager.GetString("Rb_CmdChangeLengthPipeOrDuct_ToolTip_Title_11", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Rb_CmdChangePreference_Btn() As String
            Get
                Return ResourceManager.GetString("Rb_CmdChangePreference_Btn", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Rb_CmdChangePreference_Btn_1() As String
            Get
                Return ResourceManager.GetString("Rb_CmdChangePreference_Btn_1", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Rb_CmdChangePreference_ToolTip() As String
            Get
                Return ResourceManager.GetString("Rb_CmdChangePreference_ToolTip", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Rb_CmdChangeTypeUnion_Btn() As String
            Get
                Return ResourceManager.GetString("Rb_CmdChangeTypeUnion_Btn", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Rb_CmdChangeTypeUnion_Btn_1() As String
            Get
                Return ResourceManager.GetString("Rb_CmdChangeTypeUnion_Btn_1", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Rb_CmdChangeTypeUnion_ToolTip() As String
            Get
                Return ResourceManager.GetString("Rb_CmdChangeTypeUnion_ToolTip", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Rb_CmdConnectTo_Btn() As String
            Get
                Return ResourceManager.GetString("Rb_CmdConnectTo_Btn", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Rb_CmdConnectTo_ToolTip() As String
            Get
                Return ResourceManager.GetString("Rb_CmdConnectTo_ToolTip", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Rb_CmdCutFitting_Btn() As String
            Get
                Return ResourceManager.GetString("Rb_CmdCutFitting_Btn", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Rb_CmdCutFitting_Btn_1() As String
            Get
                Return ResourceManager.GetString("Rb_CmdCutFitting_Btn_1", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Rb_CmdCutFitting_ToolTip_Content() As String
            Get
                Return ResourceManager.GetString("Rb_CmdCutFitting_ToolTip_Content", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Rb_CmdCutFitting_ToolTip_ExpandContent() As String
            Get
                Return ResourceManager.GetString("Rb_CmdCutFitting_ToolTip_ExpandContent", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Rb_CmdCutFitting_ToolTip_ExpandContent_1() As String
            Get
                Return ResourceManager.GetString("Rb_CmdCutFitting_ToolTip_ExpandContent_1", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Rb_CmdCutFitting_ToolTip_ExpandContent_2() As String
            Get
                Return ResourceManager.GetString("Rb_CmdCutFitting_ToolTip_ExpandContent_2", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Rb_CmdCutFitting_ToolTip_ExpandContent_3() As String
            Get
                Return ResourceManager.GetString("Rb_CmdCutFitting_ToolTip_ExpandContent_3", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Rb_CmdCutFitting_ToolTip_Title() As String
            Get
                Return ResourceManager.GetString("Rb_CmdCutFitting_ToolTip_Title", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Rb_CmdCutFittings_Btn() As String
            Get
                Return ResourceManager.GetString("Rb_CmdCutFittings_Btn", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Rb_CmdCutFittings_Btn_1() As String
            Get
                Return ResourceManager.GetString("Rb_CmdCutFittings_Btn_1", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Rb_CmdCutFittings_ToolTip_Content() As String
            Get
                Return ResourceManager.GetString("Rb_CmdCutFittings_ToolTip_Content", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Rb_CmdCutFittings_ToolTip_ExpandContent() As String
            Get
                Return ResourceManager.GetString("Rb_CmdCutFittings_ToolTip_ExpandContent", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Rb_CmdCutFittings_ToolTip_ExpandContent_1() As String
            Get
                Return ResourceManager.GetString("Rb_CmdCutFittings_ToolTip_ExpandContent_1", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Rb_CmdCutFittings_ToolTip_ExpandContent_2() As String
            Get
                Return ResourceManager.GetString("Rb_CmdCutFittings_ToolTip_ExpandContent_2", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Rb_CmdCutFittings_ToolTip_Title() As String
            Get
                Return ResourceManager.GetString("Rb_CmdCutFittings_ToolTip_Title", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Rb_CmdDimClamp_Btn() As String
            Get
                Return ResourceManager.GetString("Rb_CmdDimClamp_Btn", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Rb_CmdDimClamp_ToolTip() As String
            Get
                Return ResourceManager.GetString("Rb_CmdDimClamp_ToolTip", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Rb_CmdDimFitting_Btn() As String
            Get
                Return ResourceManager.GetString("Rb_CmdDimFitting_Btn", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Rb_CmdDimFitting_ToolTip() As String
            Get
                Return ResourceManager.GetString("Rb_CmdDimFitting_ToolTip", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Rb_CmdDimGaz_Btn() As String
            Get
                Return ResourceManager.GetString("Rb_CmdDimGaz_Btn", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Rb_CmdDimGaz_ToolTip() As String
            Get
                Return ResourceManager.GetString("Rb_CmdDimGaz_ToolTip", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Rb_CmdDisconnectSprinkler_Btn() As String
            Get
                Return ResourceManager.GetString("Rb_CmdDisconnectSprinkler_Btn", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Rb_CmdDisconnectSprinkler_ToolTip() As String
            Get
                Return ResourceManager.GetString("Rb_CmdDisconnectSprinkler_ToolTip", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Rb_CmdDisConnectTo_Btn() As String
            Get
                Return ResourceManager.GetString("Rb_CmdDisConnectTo_Btn", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Rb_CmdDisConnectTo_ToolTip() As String
            Get
                Return ResourceManager.GetString("Rb_CmdDisConnectTo_ToolTip", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Rb_CmdDragAndDropWPF_Btn() As String
            Get
                Return ResourceManager.GetString("Rb_CmdDragAndDropWPF_Btn", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Rb_CmdDragAndDropWPF_ToolTip() As String
            Get
                Return ResourceManager.GetString("Rb_CmdDragAndDropWPF_ToolTip", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Rb_CmdExploreCurrentDocument_Btn() As String
            Get
                Return ResourceManager.GetString("Rb_CmdExploreCurrentDocument_Btn", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Rb_CmdExploreCurrentDocument_ToolTip() As String
            Get
                Return ResourceManager.GetString("Rb_CmdExploreCurrentDocument_ToolTip", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Rb_CmdExploreGravityFamilyBasePath_Btn() As String
            Get
                Return ResourceManager.GetString("Rb_CmdExploreGravityFamilyBasePath_Btn", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Rb_CmdExploreGravityFamilyBasePath_ToolTip() As String
            Get
                Return ResourceManager.GetString("Rb_CmdExploreGravityFamilyBasePath_ToolTip", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Rb_CmdExploreGravityTemplateBasePath_Btn() As String
            Get
                Return ResourceManager.GetString("Rb_CmdExploreGravityTemplateBasePath_Btn", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Rb_CmdExploreGravityTemplateBasePath_ToolTip() As String
            Get
                Return ResourceManager.GetString("Rb_CmdExploreGravityTemplateBasePath_ToolTip", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Rb_CmdExploreRevitFamilyBasePath_Btn() As String
            Get
                Return ResourceManager.GetString("Rb_CmdExploreRevitFamilyBasePath_Btn", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Rb_CmdExploreRevitFamilyBasePath_ToolTip() As String
            Get
                Return ResourceManager.GetString("Rb_CmdExploreRevitFamilyBasePath_ToolTip", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Rb_CmdExtendDuctToFitting_Btn() As String
            Get
                Return ResourceManager.GetString("Rb_CmdExtendDuctToFitting_Btn", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Rb_CmdExtendDuctToFitting_ToolTip_Content() As String
            Get
                Return ResourceManager.GetString("Rb_CmdExtendDuctToFitting_ToolTip_Content", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Rb_CmdExtendDuctToFitting_ToolTip_ExpandContent() As String
            Get
                Return ResourceManager.GetString("Rb_CmdExtendDuctToFitting_ToolTip_ExpandContent", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Rb_CmdExtendDuctToFitting_ToolTip_Title() As String
            Get
                Return ResourceManager.GetString("Rb_CmdExtendDuctToFitting_ToolTip_Title", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Rb_CmdExtendDuctToFitting_ToolTip_Title_1() As String
            Get
                Return ResourceManager.GetString("Rb_CmdExtendDuctToFitting_ToolTip_Title_1", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Rb_CmdExtendPipeToFitting_Btn() As String
            Get
                Return ResourceManager.GetString("Rb_CmdExtendPipeToFitting_Btn", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Rb_CmdExtendPipeToFitting_ToolTip_Content() As String
            Get
                Return ResourceManager.GetString("Rb_CmdExtendPipeToFitting_ToolTip_Content", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Rb_CmdExtendPipeToFitting_ToolTip_ExpandContent() As String
            Get
                Return ResourceManager.GetString("Rb_CmdExtendPipeToFitting_ToolTip_ExpandContent", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Rb_CmdExtendPipeToFitting_ToolTip_Title() As String
            Get
                Return ResourceManager.GetString("Rb_CmdExtendPipeToFitting_ToolTip_Title", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Rb_CmdExtendPipeToFitting_ToolTip_Title_1() As String
            Get
                Return ResourceManager.GetString("Rb_CmdExtendPipeToFitting_ToolTip_Title_1", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Rb_CmdExternalFamilyBrowerLoadSystem_Btn() As String
            Get
                Return ResourceManager.GetString("Rb_CmdExternalFamilyBrowerLoadSystem_Btn", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Rb_CmdExternalFamilyBrowerLoadSystem_ToolTip() As String
            Get
                Return ResourceManager.GetString("Rb_CmdExternalFamilyBrowerLoadSystem_ToolTip", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Rb_CmdFilesCleaner_Btn() As String
            Get
                Return ResourceManager.GetString("Rb_CmdFilesCleaner_Btn", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Rb_CmdFilesCleaner_ToolTip() As String
            Get
                Return ResourceManager.GetString("Rb_CmdFilesCleaner_ToolTip", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Rb_CmdFilesUpgrader_Btn() As String
            Get
                Return ResourceManager.GetString("Rb_CmdFilesUpgrader_Btn", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Rb_CmdFilesUpgrader_Btn1() As String
            Get
                Return ResourceManager.GetString("Rb_CmdFilesUpgrader_Btn1", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Rb_CmdFilesUpgrader_ToolTip() As String
            Get
                Return ResourceManager.GetString("Rb_CmdFilesUpgrader_ToolTip", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Rb_CmdFileUpgrader_Btn() As String
            Get
                Return ResourceManager.GetString("Rb_CmdFileUpgrader_Btn", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Rb_CmdFileUpgrader_Btn1() As String
            Get
                Return ResourceManager.GetString("Rb_CmdFileUpgrader_Btn1", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Rb_CmdFileUpgrader_ToolTip() As String
            Get
                Return ResourceManager.GetString("Rb_CmdFileUpgrader_ToolTip", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Rb_CmdFittingInFittingAnalizer_Btn() As String
            Get
                Return ResourceManager.GetString("Rb_CmdFittingInFittingAnalizer_Btn", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Rb_CmdFittingInFittingAnalizer_Btn_1() As String
            Get
                Return ResourceManager.GetString("Rb_CmdFittingInFittingAnalizer_Btn_1", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Rb_CmdFittingInFittingAnalizer_ToolTip() As String
            Get
                Return ResourceManager.GetString("Rb_CmdFittingInFittingAnalizer_ToolTip", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Rb_CmdGetInfosConnector_Btn() As String
            Get
                Return ResourceManager.GetString("Rb_CmdGetInfosConnector_Btn", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Rb_CmdGetInfosConnector_ToolTip() As String
            Get
                Return ResourceManager.GetString("Rb_CmdGetInfosConnector_ToolTip", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Rb_CmdImport2DETI_Btn() As String
            Get
                Return ResourceManager.GetString("Rb_CmdImport2DETI_Btn", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Rb_CmdImport2DETI_ToolTip() As String
            Get
                Return ResourceManager.GetString("Rb_CmdImport2DETI_ToolTip", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Rb_CmdImportDB20_Btn() As String
            Get
                Return ResourceManager.GetString("Rb_CmdImportDB20_Btn", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Rb_CmdImportDB20_ToolTip() As String
            Get
                Return ResourceManager.GetString("Rb_CmdImportDB20_ToolTip", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Rb_CmdImportFTEC_Btn() As String
            Get
                Return ResourceManager.GetString("Rb_CmdImportFTEC_Btn", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Rb_CmdImportFTEC_ToolTip() As String
            Get
                Return ResourceManager.GetString("Rb_CmdImportFTEC_ToolTip", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Rb_CmdImportGFCUIVRE_Btn() As String
            Get
                Return ResourceManager.GetString("Rb_CmdImportGFCUIVRE_Btn", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Rb_CmdImportGFCUIVRE_ToolTip() As String
            Get
                Return ResourceManager.GetString("Rb_CmdImportGFCUIVRE_ToolTip", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Rb_CmdImportHDPE_Btn() As String
            Get
                Return ResourceManager.GetString("Rb_CmdImportHDPE_Btn", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Rb_CmdImportHDPE_ToolTip() As String
            Get
                Return ResourceManager.GetString("Rb_CmdImportHDPE_ToolTip", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Rb_CmdImportJRG() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Rb_CmdImportJRG", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property Rb_CmdImportJRG_Btn() As String
            Get
                Return ResourceManager.GetString("Rb_CmdImportJRG_Btn", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Rb_CmdImportJRG_ToolTip() As String
            Get
                Return ResourceManager.GetString("Rb_CmdImportJRG_ToolTip", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Rb_CmdImportMAPC_Btn() As String
            Get
                Return ResourceManager.GetString("Rb_CmdImportMAPC_Btn", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Rb_CmdImportMAPC_ToolTip() As String
            Get
                Return ResourceManager.GetString("Rb_CmdImportMAPC_ToolTip", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Rb_CmdImportMAPI_Btn() As String
            Get
                Return ResourceManager.GetString("Rb_CmdImportMAPI_Btn", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Rb_CmdImportMAPI_ToolTip() As String
            Get
                Return ResourceManager.GetString("Rb_CmdImportMAPI_ToolTip", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Rb_CmdImportOPTI_Btn() As String
            Get
                Return ResourceManager.GetString("Rb_CmdImportOPTI_Btn", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Rb_CmdImportOPTI_ToolTip() As String
            Get
                Return ResourceManager.GetString("Rb_CmdImportOPTI_ToolTip", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Rb_CmdImportBELRIRIX_Btn() As String
            Get
                Return ResourceManager.GetString("Rb_CmdImportBELRIRIX_Btn", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Rb_CmdImportBELRIRIX_ToolTip() As String
            Get
                Return ResourceManager.GetString("Rb_CmdImportBELRIRIX_ToolTip", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Rb_CmdImportPE100PN10_Btn() As String
            Get
                Return ResourceManager.GetString("Rb_CmdImportPE100PN10_Btn", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Rb_CmdImportPE100PN10_ToolTip() As String
            Get
                Return ResourceManager.GetString("Rb_CmdImportPE100PN10_ToolTip", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Rb_CmdImportPE100PN16_Btn() As String
            Get
                Return ResourceManager.GetString("Rb_CmdImportPE100PN16_Btn", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Rb_CmdImportPE100PN16_ToolTip() As String
            Get
                Return ResourceManager.GetString("Rb_CmdImportPE100PN16_ToolTip", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Rb_CmdImportPEHD_Btn() As String
            Get
                Return ResourceManager.GetString("Rb_CmdImportPEHD_Btn", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Rb_CmdImportPEHD_ToolTip() As String
            Get
                Return ResourceManager.GetString("Rb_CmdImportPEHD_ToolTip", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Rb_CmdImportSANIPEX_Btn() As String
            Get
                Return ResourceManager.GetString("Rb_CmdImportSANIPEX_Btn", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Rb_CmdImportSANIPEX_ToolTip() As String
            Get
                Return ResourceManager.GetString("Rb_CmdImportSANIPEX_ToolTip", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Rb_CmdImportShared_Btn() As String
            Get
                Return ResourceManager.GetString("Rb_CmdImportShared_Btn", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Rb_CmdImportShared_ToolTip() As String
            Get
                Return ResourceManager.GetString("Rb_CmdImportShared_ToolTip", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Rb_CmdImportSPIRO_Btn() As String
            Get
                Return ResourceManager.GetString("Rb_CmdImportSPIRO_Btn", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Rb_CmdImportSPIRO_ToolTip() As String
            Get
                Return ResourceManager.GetString("Rb_CmdImportSPIRO_ToolTip", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Rb_CmdInsertDuct_Btn() As String
            Get
                Return ResourceManager.GetString("Rb_CmdInsertDuct_Btn", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Rb_CmdInsertDuct_ToolTip_Content() As String
            Get
                Return ResourceManager.GetString("Rb_CmdInsertDuct_ToolTip_Content", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Rb_CmdInsertDuct_ToolTip_ExpandContent() As String
            Get
                Return ResourceManager.GetString("Rb_CmdInsertDuct_ToolTip_ExpandContent", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Rb_CmdInsertDuct_ToolTip_Title() As String
            Get
                Return ResourceManager.GetString("Rb_CmdInsertDuct_ToolTip_Title", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Rb_CmdInsertDuct_ToolTip_Title_1() As String
            Get
                Return ResourceManager.GetString("Rb_CmdInsertDuct_ToolTip_Title_1", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Rb_CmdInsertDuctBetweenTwoDuct_Btn() As String
            Get
                Return ResourceManager.GetString("Rb_CmdInsertDuctBetweenTwoDuct_Btn", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Rb_CmdInsertDuctBetweenTwoDuct_ToolTip_Content() As String
            Get
                Return ResourceManager.GetString("Rb_CmdInsertDuctBetweenTwoDuct_ToolTip_Content", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Rb_CmdInsertDuctBetweenTwoDuct_ToolTip_ExpandContent() As String
            Get
                Return ResourceManager.GetString("Rb_CmdInsertDuctBetweenTwoDuct_ToolTip_ExpandContent", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Rb_CmdInsertDuctBetweenTwoDuct_ToolTip_Title() As String
            Get
                Return ResourceManager.GetString("Rb_CmdInsertDuctBetweenTwoDuct_ToolTip_Title", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Rb_CmdInsertDuctBetweenTwoDuct_ToolTip_Title_1() As String
            Get
                Return ResourceManager.GetString("Rb_CmdInsertDuctBetweenTwoDuct_ToolTip_Title_1", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Rb_CmdInsertPipe_Btn() As String
            Get
                Return ResourceManager.GetString("Rb_CmdInsertPipe_Btn", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Rb_CmdInsertPipe_ToolTip_Content() As String
            Get
                Return ResourceManager.GetString("Rb_CmdInsertPipe_ToolTip_Content", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Rb_CmdInsertPipe_ToolTip_ExpandContent() As String
            Get
                Return ResourceManager.GetString("Rb_CmdInsertPipe_ToolTip_ExpandContent", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Rb_CmdInsertPipe_ToolTip_Title() As String
            Get
                Return ResourceManager.GetString("Rb_CmdInsertPipe_ToolTip_Title", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Rb_CmdInsertPipe_ToolTip_Title_1() As String
            Get
                Return ResourceManager.GetString("Rb_CmdInsertPipe_ToolTip_Title_1", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Rb_CmdInsertPipeBetweenTwoPipe_Btn() As String
            Get
                Return ResourceManager.GetString("Rb_CmdInsertPipeBetweenTwoPipe_Btn", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Rb_CmdInsertPipeBetweenTwoPipe_ToolTip_Content() As String
            Get
                Return ResourceManager.GetString("Rb_CmdInsertPipeBetweenTwoPipe_ToolTip_Content", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Rb_CmdInsertPipeBetweenTwoPipe_ToolTip_ExpandContent() As String
            Get
                Return ResourceManager.GetString("Rb_CmdInsertPipeBetweenTwoPipe_ToolTip_ExpandContent", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Rb_CmdInsertPipeBetweenTwoPipe_ToolTip_Title() As String
            Get
                Return ResourceManager.GetString("Rb_CmdInsertPipeBetweenTwoPipe_ToolTip_Title", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Rb_CmdInsertPipeBetweenTwoPipe_ToolTip_Title_1() As String
            Get
                Return ResourceManager.GetString("Rb_CmdInsertPipeBetweenTwoPipe_ToolTip_Title_1", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Rb_CmdLanguage_Btn() As String
            Get
                Return ResourceManager.GetString("Rb_CmdLanguage_Btn", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Rb_CmdLanguage_ToolTip() As String
            Get
                Return ResourceManager.GetString("Rb_CmdLanguage_ToolTip", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Rb_CmdListClamp_Btn() As String
            Get
                Return ResourceManager.GetString("Rb_CmdListClamp_Btn", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Rb_CmdListClamp_Btn_1() As String
            Get
                Return ResourceManager.GetString("Rb_CmdListClamp_Btn_1", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Rb_CmdListClamp_Btn_1_ToolTip() As String
            Get
                Return ResourceManager.GetString("Rb_CmdListClamp_Btn_1_ToolTip", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Rb_CmdListClamp_ToolTip() As String
            Get
                Return ResourceManager.GetString("Rb_CmdListClamp_ToolTip", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Rb_CmdLoadClamps_Btn() As String
            Get
                Return ResourceManager.GetString("Rb_CmdLoadClamps_Btn", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Rb_CmdLoadClamps_ToolTip() As String
            Get
                Return ResourceManager.GetString("Rb_CmdLoadClamps_ToolTip", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Rb_CmdLoadCustomList_Btn() As String
            Get
                Return ResourceManager.GetString("Rb_CmdLoadCustomList_Btn", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Rb_CmdLoadCustomList_ToolTip() As String
            Get
                Return ResourceManager.GetString("Rb_CmdLoadCustomList_ToolTip", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Rb_CmdLoadTempListe_Btn() As String
            Get
                Return ResourceManager.GetString("Rb_CmdLoadTempListe_Btn", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Rb_CmdLoadTempListe_ToolTip() As String
            Get
                Return ResourceManager.GetString("Rb_CmdLoadTempListe_ToolTip", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Rb_CmdNappeTools_Btn() As String
            Get
                Return ResourceManager.GetString("Rb_CmdNappeTools_Btn", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Rb_CmdNappeTools_Dialogue_Btn() As String
            Get
                Return ResourceManager.GetString("Rb_CmdNappeTools_Dialogue_Btn", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Rb_CmdNappeTools_Dialogue_ToolTip() As String
            Get
                Return ResourceManager.GetString("Rb_CmdNappeTools_Dialogue_ToolTip", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Rb_CmdNappeTools_ToolTip() As String
            Get
                Return ResourceManager.GetString("Rb_CmdNappeTools_ToolTip", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Rb_CmdPctTechParameters_Btn() As String
            Get
                Return ResourceManager.GetString("Rb_CmdPctTechParameters_Btn", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Rb_CmdPctTechParameters_Btn_1() As String
            Get
                Return ResourceManager.GetString("Rb_CmdPctTechParameters_Btn_1", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Rb_CmdPctTechParameters_ToolTip() As String
            Get
                Return ResourceManager.GetString("Rb_CmdPctTechParameters_ToolTip", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Rb_CmdPipeConflict() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Rb_CmdPipeConflict", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property Rb_CmdPipeConflict_Btn() As String
            Get
                Return ResourceManager.GetString("Rb_CmdPipeConflict_Btn", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Rb_CmdPipeConflict_Btn_1() As String
            Get
                Return ResourceManager.GetString("Rb_CmdPipeConflict_Btn_1", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Rb_CmdPipeConflict_ToolTip() As String
            Get
                Return ResourceManager.GetString("Rb_CmdPipeConflict_ToolTip", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Rb_CmdPipesUtils() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Rb_CmdPipesUtils", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property Rb_CmdPlaceCrossDuct() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Rb_CmdPlaceCrossDuct", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property Rb_CmdPlaceCrossFitting() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Rb_CmdPlaceCrossFitting", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property Rb_CmdPlaceCrossFitting_Btn() As String
            Get
                Return ResourceManager.GetString("Rb_CmdPlaceCrossFitting_Btn", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Rb_CmdPlaceCrossFitting_Btn1() As String
            Get
                Return ResourceManager.GetString("Rb_CmdPlaceCrossFitting_Btn1", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Rb_CmdPlaceCrossFitting_ToolTip() As String
            Get
                Return ResourceManager.GetString("Rb_CmdPlaceCrossFitting_ToolTip", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Rb_CmdPlaceCrossFitting_ToolTip_1() As String
            Get
                Return ResourceManager.GetString("Rb_CmdPlaceCrossFitting_ToolTip_1", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Rb_CmdPlaceDuct() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Rb_CmdPlaceDuct", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property Rb_CmdPlaceDuct_Btn() As String
            Get
                Return ResourceManager.GetString("Rb_CmdPlaceDuct_Btn", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Rb_CmdPlaceDuct_ToolTip_Content() As String
            Get
                Return ResourceManager.GetString("Rb_CmdPlaceDuct_ToolTip_Content", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Rb_CmdPlaceDuct_ToolTip_ExpandContent() As String
            Get
                Return ResourceManager.GetString("Rb_CmdPlaceDuct_ToolTip_ExpandContent", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Rb_CmdPlaceDuct_ToolTip_Title() As String
            Get
                Return ResourceManager.GetString("Rb_CmdPlaceDuct_ToolTip_Title", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Rb_CmdPlaceDuct_ToolTip_Title_1() As String
            Get
                Return ResourceManager.GetString("Rb_CmdPlaceDuct_ToolTip_Title_1", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Rb_CmdPlaceDuctAndConnect() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Rb_CmdPlaceDuctAndConnect", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property Rb_CmdPlaceDuctBetweenTwoPipe() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Rb_CmdPlaceDuctBetweenTwoPipe", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property Rb_CmdPlaceDuctFitting() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Rb_CmdPlaceDuctFitting", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property Rb_CmdPlaceDuctFitting_Btn() As String
            Get
                Return ResourceManager.GetString("Rb_CmdPlaceDuctFitting_Btn", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Rb_CmdPlaceDuctFitting_ToolTip_Content() As String
            Get
                Return ResourceManager.GetString("Rb_CmdPlaceDuctFitting_ToolTip_Content", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Rb_CmdPlaceDuctFitting_ToolTip_ExpandContent() As String
            Get
                Return ResourceManager.GetString("Rb_CmdPlaceDuctFitting_ToolTip_ExpandContent", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Rb_CmdPlaceDuctFitting_ToolTip_ExpandContent_1() As String
            Get
                Return ResourceManager.GetString("Rb_CmdPlaceDuctFitting_ToolTip_ExpandContent_1", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Rb_CmdPlaceDuctFitting_ToolTip_ExpandContent_2() As String
            Get
                Return ResourceManager.GetString("Rb_CmdPlaceDuctFitting_ToolTip_ExpandContent_2", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Rb_CmdPlaceDuctFitting_ToolTip_ExpandContent_3() As String
            Get
                Return ResourceManager.GetString("Rb_CmdPlaceDuctFitting_ToolTip_ExpandContent_3", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Rb_CmdPlaceDuctFitting_ToolTip_ExpandContent_4() As String
            Get
                Return ResourceManager.GetString("Rb_CmdPlaceDuctFitting_ToolTip_ExpandContent_4", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Rb_CmdPlaceDuctFitting_ToolTip_Title() As String
            Get
                Return ResourceManager.GetString("Rb_CmdPlaceDuctFitting_ToolTip_Title", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Rb_CmdPlaceDuctFittingNotConnect_Btn() As String
            Get
                Return ResourceManager.GetString("Rb_CmdPlaceDuctFittingNotConnect_Btn", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Rb_CmdPlaceDuctFittingNotConnect_ToolTip_Content() As String
            Get
                Return ResourceManager.GetString("Rb_CmdPlaceDuctFittingNotConnect_ToolTip_Content", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Rb_CmdPlaceDuctFittingNotConnect_ToolTip_Content_1() As String
            Get
                Return ResourceManager.GetString("Rb_CmdPlaceDuctFittingNotConnect_ToolTip_Content_1", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Rb_CmdPlaceDuctFittingNotConnect_ToolTip_Content_2() As String
            Get
                Return ResourceManager.GetString("Rb_CmdPlaceDuctFittingNotConnect_ToolTip_Content_2", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Rb_CmdPlaceDuctFittingNotConnect_ToolTip_Content_3() As String
            Get
                Return ResourceManager.GetString("Rb_CmdPlaceDuctFittingNotConnect_ToolTip_Content_3", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Rb_CmdPlaceDuctFittingNotConnect_ToolTip_Content_4() As String
            Get
                Return ResourceManager.GetString("Rb_CmdPlaceDuctFittingNotConnect_ToolTip_Content_4", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Rb_CmdPlaceDuctFittingNotConnect_ToolTip_Content_5() As String
            Get
                Return ResourceManager.GetString("Rb_CmdPlaceDuctFittingNotConnect_ToolTip_Content_5", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Rb_CmdPlaceDuctFittingNotConnect_ToolTip_Title() As String
            Get
                Return ResourceManager.GetString("Rb_CmdPlaceDuctFittingNotConnect_ToolTip_Title", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Rb_CmdPlaceDuctNotConnect() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Rb_CmdPlaceDuctNotConnect", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property Rb_CmdPlaceDuctUnionFitting_Btn() As String
            Get
                Return ResourceManager.GetString("Rb_CmdPlaceDuctUnionFitting_Btn", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Rb_CmdPlaceDuctUnionFitting_Btn_1() As String
            Get
                Return ResourceManager.GetString("Rb_CmdPlaceDuctUnionFitting_Btn_1", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Rb_CmdPlaceDuctUnionFitting_ToolTip() As String
            Get
                Return ResourceManager.GetString("Rb_CmdPlaceDuctUnionFitting_ToolTip", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Rb_CmdPlaceDuctUnionFitting_ToolTip_1() As String
            Get
                Return ResourceManager.GetString("Rb_CmdPlaceDuctUnionFitting_ToolTip_1", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Rb_CmdPlaceDuctUnionFitting_ToolTip_2() As String
            Get
                Return ResourceManager.GetString("Rb_CmdPlaceDuctUnionFitting_ToolTip_2", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Rb_CmdPlaceElements() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Rb_CmdPlaceElements", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property Rb_CmdPlaceFitting() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Rb_CmdPlaceFitting", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property Rb_CmdPlaceFitting_Btn() As String
            Get
                Return ResourceManager.GetString("Rb_CmdPlaceFitting_Btn", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Rb_CmdPlaceFitting_ToolTip_Content() As String
            Get
                Return ResourceManager.GetString("Rb_CmdPlaceFitting_ToolTip_Content", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Rb_CmdPlaceFitting_ToolTip_ExpandContent() As String
            Get
                Return ResourceManager.GetString("Rb_CmdPlaceFitting_ToolTip_ExpandContent", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Rb_CmdPlaceFitting_ToolTip_ExpandContent_1() As String
            Get
                Return ResourceManager.GetString("Rb_CmdPlaceFitting_ToolTip_ExpandContent_1", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Rb_CmdPlaceFitting_ToolTip_ExpandContent_2() As String
            Get
                Return ResourceManager.GetString("Rb_CmdPlaceFitting_ToolTip_ExpandContent_2", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Rb_CmdPlaceFitting_ToolTip_ExpandContent_3() As String
            Get
                Return ResourceManager.GetString("Rb_CmdPlaceFitting_ToolTip_ExpandContent_3", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Rb_CmdPlaceFitting_ToolTip_ExpandContent_4() As String
            Get
                Return ResourceManager.GetString("Rb_CmdPlaceFitting_ToolTip_ExpandContent_4", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Rb_CmdPlaceFitting_ToolTip_Title() As String
            Get
                Return ResourceManager.GetString("Rb_CmdPlaceFitting_ToolTip_Title", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Rb_CmdPlaceFittingAndConnect() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Rb_CmdPlaceFittingAndConnect", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property Rb_CmdPlaceFittingNotConnect() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Rb_CmdPlaceFittingNotConnect", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property Rb_CmdPlaceFittingNotConnect_Btn() As String
            Get
                Return ResourceManager.GetString("Rb_CmdPlaceFittingNotConnect_Btn", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Rb_CmdPlaceFittingNotConnect_ToolTip_Content() As String
            Get
                Return ResourceManager.GetString("Rb_CmdPlaceFittingNotConnect_ToolTip_Content", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Rb_CmdPlaceFittingNotConnect_ToolTip_Content_1() As String
            Get
                Return ResourceManager.GetString("Rb_CmdPlaceFittingNotConnect_ToolTip_Content_1", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Rb_CmdPlaceFittingNotConnect_ToolTip_Content_2() As String
            Get
                Return ResourceManager.GetString("Rb_CmdPlaceFittingNotConnect_ToolTip_Content_2", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Rb_CmdPlaceFittingNotConnect_ToolTip_Content_3() As String
            Get
                Return ResourceManager.GetString("Rb_CmdPlaceFittingNotConnect_ToolTip_Content_3", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Rb_CmdPlaceFittingNotConnect_ToolTip_Content_4() As String
            Get
                Return ResourceManager.GetString("Rb_CmdPlaceFittingNotConnect_ToolTip_Content_4", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Rb_CmdPlaceFittingNotConnect_ToolTip_Content_5() As String
            Get
                Return ResourceManager.GetString("Rb_CmdPlaceFittingNotConnect_ToolTip_Content_5", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Rb_CmdPlaceFittingNotConnect_ToolTip_Title() As String
            Get
                Return ResourceManager.GetString("Rb_CmdPlaceFittingNotConnect_ToolTip_Title", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Rb_CmdPlaceMechanicalEquipment() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Rb_CmdPlaceMechanicalEquipment", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property Rb_CmdPlaceOnFaceClamp_Btn() As String
            Get
                Return ResourceManager.GetString("Rb_CmdPlaceOnFaceClamp_Btn", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Rb_CmdPlaceOnFaceClamp_ToolTip_Content() As String
            Get
                Return ResourceManager.GetString("Rb_CmdPlaceOnFaceClamp_ToolTip_Content", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Rb_CmdPlaceOnFaceClamp_ToolTip_ExpandContent() As String
            Get
                Return ResourceManager.GetString("Rb_CmdPlaceOnFaceClamp_ToolTip_ExpandContent", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Rb_CmdPlaceOnFaceClamp_ToolTip_ExpandContent_1() As String
            Get
                Return ResourceManager.GetString("Rb_CmdPlaceOnFaceClamp_ToolTip_ExpandContent_1", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Rb_CmdPlaceOnFaceClamp_ToolTip_ExpandContent_2() As String
            Get
                Return ResourceManager.GetString("Rb_CmdPlaceOnFaceClamp_ToolTip_ExpandContent_2", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Rb_CmdPlaceOnFaceClamp_ToolTip_Title() As String
            Get
                Return ResourceManager.GetString("Rb_CmdPlaceOnFaceClamp_ToolTip_Title", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Rb_CmdPlaceOnFacePipeClamp() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Rb_CmdPlaceOnFacePipeClamp", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property Rb_CmdPlaceOnSupportageClamp() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Rb_CmdPlaceOnSupportageClamp", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property Rb_CmdPlaceOnSupportClamp_Btn() As String
            Get
                Return ResourceManager.GetString("Rb_CmdPlaceOnSupportClamp_Btn", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Rb_CmdPlaceOnSupportClamp_ToolTip_Content() As String
            Get
                Return ResourceManager.GetString("Rb_CmdPlaceOnSupportClamp_ToolTip_Content", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Rb_CmdPlaceOnSupportClamp_ToolTip_ExpandContent() As String
            Get
                Return ResourceManager.GetString("Rb_CmdPlaceOnSupportClamp_ToolTip_ExpandContent", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Rb_CmdPlaceOnSupportClamp_ToolTip_Title() As String
            Get
                Return ResourceManager.GetString("Rb_CmdPlaceOnSupportClamp_ToolTip_Title", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Rb_CmdPlacePipe() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Rb_CmdPlacePipe", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property Rb_CmdPlacePipe_Btn() As String
            Get
                Return ResourceManager.GetString("Rb_CmdPlacePipe_Btn", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Rb_CmdPlacePipe_ToolTip() As String
            Get
                Return ResourceManager.GetString("Rb_CmdPlacePipe_ToolTip", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Rb_CmdPlacePipe_ToolTip_1() As String
            Get
                Return ResourceManager.GetString("Rb_CmdPlacePipe_ToolTip_1", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Rb_CmdPlacePipe_ToolTip_Content() As String
            Get
                Return ResourceManager.GetString("Rb_CmdPlacePipe_ToolTip_Content", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Rb_CmdPlacePipe_ToolTip_ExpandContent() As String
            Get
                Return ResourceManager.GetString("Rb_CmdPlacePipe_ToolTip_ExpandContent", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Rb_CmdPlacePipeAccessory() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Rb_CmdPlacePipeAccessory", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property Rb_CmdPlacePipeBetweenTwoPipe() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Rb_CmdPlacePipeBetweenTwoPipe", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property Rb_CmdPlacePipeClamp() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Rb_CmdPlacePipeClamp", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property Rb_CmdPlacePipeClamp_Btn() As String
            Get
                Return ResourceManager.GetString("Rb_CmdPlacePipeClamp_Btn", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Rb_CmdPlacePipeClamp_ToolTip() As String
            Get
                Return ResourceManager.GetString("Rb_CmdPlacePipeClamp_ToolTip", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Rb_CmdPlacePipeClampAuto() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Rb_CmdPlacePipeClampAuto", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property Rb_CmdPlacePipeClampAuto_Btn() As String
            Get
                Return ResourceManager.GetString("Rb_CmdPlacePipeClampAuto_Btn", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Rb_CmdPlacePipeClampAuto_ToolTip() As String
            Get
                Return ResourceManager.GetString("Rb_CmdPlacePipeClampAuto_ToolTip", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Rb_CmdPlacePipeClampFace() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Rb_CmdPlacePipeClampFace", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property Rb_CmdPlacePipeClampFace_Btn() As String
            Get
                Return ResourceManager.GetString("Rb_CmdPlacePipeClampFace_Btn", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Rb_CmdPlacePipeClampFace_ToolTip() As String
            Get
                Return ResourceManager.GetString("Rb_CmdPlacePipeClampFace_ToolTip", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Rb_CmdPlacePipeClampFree() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Rb_CmdPlacePipeClampFree", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property Rb_CmdPlacePipeClampsAuto() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Rb_CmdPlacePipeClampsAuto", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property Rb_CmdPlacePipeFitting() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Rb_CmdPlacePipeFitting", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property Rb_CmdPlacePipeFitting_Btn() As String
            Get
                Return ResourceManager.GetString("Rb_CmdPlacePipeFitting_Btn", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Rb_CmdPlacePipeFitting_ToolTip_Content() As String
            Get
                Return ResourceManager.GetString("Rb_CmdPlacePipeFitting_ToolTip_Content", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Rb_CmdPlacePipeFitting_ToolTip_ExpandContent() As String
            Get
                Return ResourceManager.GetString("Rb_CmdPlacePipeFitting_ToolTip_ExpandContent", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Rb_CmdPlacePipeFitting_ToolTip_ExpandContent_1() As String
            Get
                Return ResourceManager.GetString("Rb_CmdPlacePipeFitting_ToolTip_ExpandContent_1", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Rb_CmdPlacePipeFitting_ToolTip_ExpandContent_2() As String
            Get
                Return ResourceManager.GetString("Rb_CmdPlacePipeFitting_ToolTip_ExpandContent_2", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Rb_CmdPlacePipeFitting_ToolTip_ExpandContent_3() As String
            Get
                Return ResourceManager.GetString("Rb_CmdPlacePipeFitting_ToolTip_ExpandContent_3", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Rb_CmdPlacePipeFitting_ToolTip_ExpandContent_4() As String
            Get
                Return ResourceManager.GetString("Rb_CmdPlacePipeFitting_ToolTip_ExpandContent_4", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Rb_CmdPlacePipeFitting_ToolTip_Title() As String
            Get
                Return ResourceManager.GetString("Rb_CmdPlacePipeFitting_ToolTip_Title", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Rb_CmdPlacePipeFittingNotConnect_Btn() As String
            Get
                Return ResourceManager.GetString("Rb_CmdPlacePipeFittingNotConnect_Btn", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Rb_CmdPlacePipeFittingNotConnect_ToolTip_Content() As String
            Get
                Return ResourceManager.GetString("Rb_CmdPlacePipeFittingNotConnect_ToolTip_Content", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Rb_CmdPlacePipeFittingNotConnect_ToolTip_Content_1() As String
            Get
                Return ResourceManager.GetString("Rb_CmdPlacePipeFittingNotConnect_ToolTip_Content_1", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Rb_CmdPlacePipeFittingNotConnect_ToolTip_Content_2() As String
            Get
                Return ResourceManager.GetString("Rb_CmdPlacePipeFittingNotConnect_ToolTip_Content_2", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Rb_CmdPlacePipeFittingNotConnect_ToolTip_Content_3() As String
            Get
                Return ResourceManager.GetString("Rb_CmdPlacePipeFittingNotConnect_ToolTip_Content_3", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Rb_CmdPlacePipeFittingNotConnect_ToolTip_Content_4() As String
            Get
                Return ResourceManager.GetString("Rb_CmdPlacePipeFittingNotConnect_ToolTip_Content_4", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Rb_CmdPlacePipeFittingNotConnect_ToolTip_Content_5() As String
            Get
                Return ResourceManager.GetString("Rb_CmdPlacePipeFittingNotConnect_ToolTip_Content_5", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Rb_CmdPlacePipeFittingNotConnect_ToolTip_Title() As String
            Get
                Return ResourceManager.GetString("Rb_CmdPlacePipeFittingNotConnect_ToolTip_Title", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Rb_CmdPlacePipeUnionFitting_Btn() As String
            Get
                Return ResourceManager.GetString("Rb_CmdPlacePipeUnionFitting_Btn", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Rb_CmdPlacePipeUnionFitting_Btn_1() As String
            Get
                Return ResourceManager.GetString("Rb_CmdPlacePipeUnionFitting_Btn_1", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Rb_CmdPlacePipeUnionFitting_ToolTip() As String
            Get
                Return ResourceManager.GetString("Rb_CmdPlacePipeUnionFitting_ToolTip", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Rb_CmdPlacePipeUnionFitting_ToolTip_1() As String
            Get
                Return ResourceManager.GetString("Rb_CmdPlacePipeUnionFitting_ToolTip_1", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Rb_CmdPlacePipeUnionFitting_ToolTip_2() As String
            Get
                Return ResourceManager.GetString("Rb_CmdPlacePipeUnionFitting_ToolTip_2", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Rb_CmdPlacePlumbingFixture_Pct() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Rb_CmdPlacePlumbingFixture_Pct", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property Rb_CmdPlacePlumbingFixture_Wc() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Rb_CmdPlacePlumbingFixture_Wc", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property Rb_CmdPlaceTeeDuct() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Rb_CmdPlaceTeeDuct", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property Rb_CmdPlaceTeeFitting() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Rb_CmdPlaceTeeFitting", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property Rb_CmdPlaceTeeFitting_Btn() As String
            Get
                Return ResourceManager.GetString("Rb_CmdPlaceTeeFitting_Btn", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Rb_CmdPlaceTeeFitting_Btn_1() As String
            Get
                Return ResourceManager.GetString("Rb_CmdPlaceTeeFitting_Btn_1", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Rb_CmdPlaceTeeFitting_ToolTip() As String
            Get
                Return ResourceManager.GetString("Rb_CmdPlaceTeeFitting_ToolTip", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Rb_CmdPlaceTeeFitting_ToolTip_1() As String
            Get
                Return ResourceManager.GetString("Rb_CmdPlaceTeeFitting_ToolTip_1", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Rb_CmdPlaceUnionDuct() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Rb_CmdPlaceUnionDuct", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property Rb_CmdPlaceUnionFitting() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Rb_CmdPlaceUnionFitting", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property Rb_CmdPlaceUnionFitting_Btn() As String
            Get
                Return ResourceManager.GetString("Rb_CmdPlaceUnionFitting_Btn", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Rb_CmdPlaceUnionFitting_Btn_1() As String
            Get
                Return ResourceManager.GetString("Rb_CmdPlaceUnionFitting_Btn_1", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Rb_CmdPlaceUnionFitting_ToolTip() As String
            Get
                Return ResourceManager.GetString("Rb_CmdPlaceUnionFitting_ToolTip", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Rb_CmdPlaceUnionFitting_ToolTip_1() As String
            Get
                Return ResourceManager.GetString("Rb_CmdPlaceUnionFitting_ToolTip_1", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Rb_CmdPlaceUnionFitting_ToolTip_2() As String
            Get
                Return ResourceManager.GetString("Rb_CmdPlaceUnionFitting_ToolTip_2", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Rb_CmdPlaceUnionsDuct() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Rb_CmdPlaceUnionsDuct", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property Rb_CmdPlaceUnionsFitting_Btn() As String
            Get
                Return ResourceManager.GetString("Rb_CmdPlaceUnionsFitting_Btn", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Rb_CmdPlaceUnionsFitting_Btn_1() As String
            Get
                Return ResourceManager.GetString("Rb_CmdPlaceUnionsFitting_Btn_1", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Rb_CmdPlaceUnionsFitting_ToolTip() As String
            Get
                Return ResourceManager.GetString("Rb_CmdPlaceUnionsFitting_ToolTip", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Rb_CmdPlaceUnionsFitting_ToolTip_1() As String
            Get
                Return ResourceManager.GetString("Rb_CmdPlaceUnionsFitting_ToolTip_1", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Rb_CmdPlumbingFixturePct() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Rb_CmdPlumbingFixturePct", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property Rb_CmdPreferenceImportSystem_Settings_Btn() As String
            Get
                Return ResourceManager.GetString("Rb_CmdPreferenceImportSystem_Settings_Btn", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Rb_CmdPreferenceImportSystem_Settings_ToolTip() As String
            Get
                Return ResourceManager.GetString("Rb_CmdPreferenceImportSystem_Settings_ToolTip", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Rb_CmdPreviewImage_Btn() As String
            Get
                Return ResourceManager.GetString("Rb_CmdPreviewImage_Btn", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Rb_CmdPreviewImage_Btn_1() As String
            Get
                Return ResourceManager.GetString("Rb_CmdPreviewImage_Btn_1", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Rb_CmdPreviewImage_ToolTip() As String
            Get
                Return ResourceManager.GetString("Rb_CmdPreviewImage_ToolTip", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Rb_CmdPurgeSchemas_Btn() As String
            Get
                Return ResourceManager.GetString("Rb_CmdPurgeSchemas_Btn", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Rb_CmdPurgeSchemas_ToolTip() As String
            Get
                Return ResourceManager.GetString("Rb_CmdPurgeSchemas_ToolTip", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Rb_CmdReloadClamps_Btn() As String
            Get
                Return ResourceManager.GetString("Rb_CmdReloadClamps_Btn", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Rb_CmdReloadClamps_ToolTip() As String
            Get
                Return ResourceManager.GetString("Rb_CmdReloadClamps_ToolTip", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Rb_CmdReplaceClampToFace_Btn() As String
            Get
                Return ResourceManager.GetString("Rb_CmdReplaceClampToFace_Btn", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Rb_CmdReplaceClampToFace_ToolTip() As String
            Get
                Return ResourceManager.GetString("Rb_CmdReplaceClampToFace_ToolTip", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Rb_CmdRollingDuct_Elbow() As String
            Get
                Return ResourceManager.GetString("Rb_CmdRollingDuct_Elbow", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Rb_CmdRollingDuct_Elbow45_ToolTip() As String
            Get
                Return ResourceManager.GetString("Rb_CmdRollingDuct_Elbow45_ToolTip", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Rb_CmdRollingPipe_Dialogue() As String
            Get
                Return ResourceManager.GetString("Rb_CmdRollingPipe_Dialogue", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Rb_CmdRollingPipe_Dialogue_ToolTip() As String
            Get
                Return ResourceManager.GetString("Rb_CmdRollingPipe_Dialogue_ToolTip", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Rb_CmdRollingPipe_Elbow() As String
            Get
                Return ResourceManager.GetString("Rb_CmdRollingPipe_Elbow", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Rb_CmdRollingPipe_Elbow45_ToolTip() As String
            Get
                Return ResourceManager.GetString("Rb_CmdRollingPipe_Elbow45_ToolTip", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Rb_CmdRollingPipe_Tee() As String
            Get
                Return ResourceManager.GetString("Rb_CmdRollingPipe_Tee", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Rb_CmdRollingPipe_Tee_ToolTip() As String
            Get
                Return ResourceManager.GetString("Rb_CmdRollingPipe_Tee_ToolTip", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Rb_CmdRotateDynamiclyFitting_Btn() As String
            Get
                Return ResourceManager.GetString("Rb_CmdRotateDynamiclyFitting_Btn", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Rb_CmdRotateDynamiclyFitting_Btn_1() As String
            Get
                Return ResourceManager.GetString("Rb_CmdRotateDynamiclyFitting_Btn_1", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Rb_CmdRotateDynamiclyFitting_Content() As String
            Get
                Return ResourceManager.GetString("Rb_CmdRotateDynamiclyFitting_Content", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Rb_CmdRotateDynamiclyFitting_ExpandContent() As String
            Get
                Return ResourceManager.GetString("Rb_CmdRotateDynamiclyFitting_ExpandContent", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Rb_CmdRotateDynamiclyFitting_ExpandContent_1() As String
            Get
                Return ResourceManager.GetString("Rb_CmdRotateDynamiclyFitting_ExpandContent_1", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Rb_CmdRotateDynamiclyFitting_ExpandContent_2() As String
            Get
                Return ResourceManager.GetString("Rb_CmdRotateDynamiclyFitting_ExpandContent_2", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Rb_CmdRotateDynamiclyFitting_ExpandContent_3() As String
            Get
                Return ResourceManager.GetString("Rb_CmdRotateDynamiclyFitting_ExpandContent_3", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Rb_CmdRotateDynamiclyFitting_Title() As String
            Get
                Return ResourceManager.GetString("Rb_CmdRotateDynamiclyFitting_Title", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Rb_CmdRotateDynamiclyFitting_ToolTip() As String
            Get
                Return ResourceManager.GetString("Rb_CmdRotateDynamiclyFitting_ToolTip", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Rb_CmdRotateElement_Btn() As String
            Get
                Return ResourceManager.GetString("Rb_CmdRotateElement_Btn", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Rb_CmdRotateElement_Btn_1() As String
            Get
                Return ResourceManager.GetString("Rb_CmdRotateElement_Btn_1", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Rb_CmdRotateElement_ToolTip() As String
            Get
                Return ResourceManager.GetString("Rb_CmdRotateElement_ToolTip", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Rb_CmdSamplesFolder_Btn() As String
            Get
                Return ResourceManager.GetString("Rb_CmdSamplesFolder_Btn", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Rb_CmdSamplesFolder_ToolTip() As String
            Get
                Return ResourceManager.GetString("Rb_CmdSamplesFolder_ToolTip", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Rb_CmdSamvazParameters_Btn() As String
            Get
                Return ResourceManager.GetString("Rb_CmdSamvazParameters_Btn", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Rb_CmdSamvazParameters_Btn_1() As String
            Get
                Return ResourceManager.GetString("Rb_CmdSamvazParameters_Btn_1", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Rb_CmdSamvazParameters_ToolTip() As String
            Get
                Return ResourceManager.GetString("Rb_CmdSamvazParameters_ToolTip", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Rb_CmdSetDefautSettingsClamps_Btn() As String
            Get
                Return ResourceManager.GetString("Rb_CmdSetDefautSettingsClamps_Btn", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Rb_CmdSetDefautSettingsClamps_ToolTip() As String
            Get
                Return ResourceManager.GetString("Rb_CmdSetDefautSettingsClamps_ToolTip", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Rb_CmdSetIfcParameters_Btn() As String
            Get
                Return ResourceManager.GetString("Rb_CmdSetIfcParameters_Btn", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Rb_CmdSetIfcParameters_Btn_1() As String
            Get
                Return ResourceManager.GetString("Rb_CmdSetIfcParameters_Btn_1", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Rb_CmdSetIfcParameters_ToolTip() As String
            Get
                Return ResourceManager.GetString("Rb_CmdSetIfcParameters_ToolTip", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Rb_CmdSettings_Btn() As String
            Get
                Return ResourceManager.GetString("Rb_CmdSettings_Btn", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Rb_CmdSettings_ToolTip() As String
            Get
                Return ResourceManager.GetString("Rb_CmdSettings_ToolTip", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Rb_CmdShowDockPanel_Explorer_Btn() As String
            Get
                Return ResourceManager.GetString("Rb_CmdShowDockPanel_Explorer_Btn", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Rb_CmdShowDockPanel_Explorer_ToolTip() As String
            Get
                Return ResourceManager.GetString("Rb_CmdShowDockPanel_Explorer_ToolTip", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Rb_CmdShowHideDock_Btn() As String
            Get
                Return ResourceManager.GetString("Rb_CmdShowHideDock_Btn", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Rb_CmdShowHideDock_ToolTip() As String
            Get
                Return ResourceManager.GetString("Rb_CmdShowHideDock_ToolTip", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Rb_CmdUpdateAllDuct_Btn() As String
            Get
                Return ResourceManager.GetString("Rb_CmdUpdateAllDuct_Btn", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Rb_CmdUpdateAllDuct_ToolTip() As String
            Get
                Return ResourceManager.GetString("Rb_CmdUpdateAllDuct_ToolTip", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Rb_CmdUpdateAllPipe_Btn() As String
            Get
                Return ResourceManager.GetString("Rb_CmdUpdateAllPipe_Btn", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Rb_CmdUpdateAllPIpe_ToolTip() As String
            Get
                Return ResourceManager.GetString("Rb_CmdUpdateAllPIpe_ToolTip", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Rb_CmdUpdateClamp_Btn() As String
            Get
                Return ResourceManager.GetString("Rb_CmdUpdateClamp_Btn", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Rb_CmdUpdateClamp_ToolTip() As String
            Get
                Return ResourceManager.GetString("Rb_CmdUpdateClamp_ToolTip", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Rb_CmdUpdateSharedFamilies() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Rb_CmdUpdateSharedFamilies", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property Rb_CmdWindowSize_Btn() As String
            Get
                Return ResourceManager.GetString("Rb_CmdWindowSize_Btn", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Rb_CmdWindowSize_ToolTip() As String
            Get
                Return ResourceManager.GetString("Rb_CmdWindowSize_ToolTip", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Rb_CmdWpfFileUpgrader_Btn() As String
            Get
                Return ResourceManager.GetString("Rb_CmdWpfFileUpgrader_Btn", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Rb_CmdWpfFileUpgrader_Btn1() As String
            Get
                Return ResourceManager.GetString("Rb_CmdWpfFileUpgrader_Btn1", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Rb_CmdWpfFileUpgrader_ToolTip() As String
            Get
                Return ResourceManager.GetString("Rb_CmdWpfFileUpgrader_ToolTip", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Rb_CmdXcUnionParameterAssigner_Btn() As String
            Get
                Return ResourceManager.GetString("Rb_CmdXcUnionParameterAssigner_Btn", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Rb_CmdXcUnionParameterAssigner_Btn_1() As String
            Get
                Return ResourceManager.GetString("Rb_CmdXcUnionParameterAssigner_Btn_1", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Rb_CmdXcUnionParameterAssigner_ToolTip() As String
            Get
                Return ResourceManager.GetString("Rb_CmdXcUnionParameterAssigner_ToolTip", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Rb_CmdXParameterAssigner_Btn() As String
            Get
                Return ResourceManager.GetString("Rb_CmdXParameterAssigner_Btn", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Rb_CmdXParameterAssigner_Btn_1() As String
            Get
                Return ResourceManager.GetString("Rb_CmdXParameterAssigner_Btn_1", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Rb_CmdXParameterAssigner_TooTip() As String
            Get
                Return ResourceManager.GetString("Rb_CmdXParameterAssigner_TooTip", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Rb_Connect_Grp() As String
            Get
                Return ResourceManager.GetString("Rb_Connect_Grp", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Rb_Connect_Grp_1() As String
            Get
                Return ResourceManager.GetString("Rb_Connect_Grp_1", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Rb_Connect_Grp_TooTip() As String
            Get
                Return ResourceManager.GetString("Rb_Connect_Grp_TooTip", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Rb_Degauchir() As String
            Get
                Return ResourceManager.GetString("Rb_Degauchir", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Rb_Degauchir_ToolTip() As String
            Get
                Return ResourceManager.GetString("Rb_Degauchir_ToolTip", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Rb_DimTable_Grp() As String
            Get
                Return ResourceManager.GetString("Rb_DimTable_Grp", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Rb_DimTable_Grp_ToolTip() As String
            Get
                Return ResourceManager.GetString("Rb_DimTable_Grp_ToolTip", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Rb_DimTable_Grp1() As String
            Get
                Return ResourceManager.GetString("Rb_DimTable_Grp1", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Rb_DuctUtils_Grp() As String
            Get
                Return ResourceManager.GetString("Rb_DuctUtils_Grp", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Rb_DuctUtils_Grp_1() As String
            Get
                Return ResourceManager.GetString("Rb_DuctUtils_Grp_1", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Rb_DuctUtils_ToolTip() As String
            Get
                Return ResourceManager.GetString("Rb_DuctUtils_ToolTip", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Rb_Explorer_Grp() As String
            Get
                Return ResourceManager.GetString("Rb_Explorer_Grp", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Rb_Explorer_Grp_1() As String
            Get
                Return ResourceManager.GetString("Rb_Explorer_Grp_1", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Rb_Explorer_Grp_ToolTip() As String
            Get
                Return ResourceManager.GetString("Rb_Explorer_Grp_ToolTip", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Rb_FamiliesExplorer_Grp() As String
            Get
                Return ResourceManager.GetString("Rb_FamiliesExplorer_Grp", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Rb_FamiliesExplorer_Grp_1() As String
            Get
                Return ResourceManager.GetString("Rb_FamiliesExplorer_Grp_1", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Rb_FamiliesExplorer_ToolTip() As String
            Get
                Return ResourceManager.GetString("Rb_FamiliesExplorer_ToolTip", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Rb_FamilyParameter_GrpData() As String
            Get
                Return ResourceManager.GetString("Rb_FamilyParameter_GrpData", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Rb_FamilyParameter_GrpData_1() As String
            Get
                Return ResourceManager.GetString("Rb_FamilyParameter_GrpData_1", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Rb_FamilyParameter_ToolTip() As String
            Get
                Return ResourceManager.GetString("Rb_FamilyParameter_ToolTip", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Rb_FittingsUtils_Grp() As String
            Get
                Return ResourceManager.GetString("Rb_FittingsUtils_Grp", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Rb_FittingsUtils_Grp_1() As String
            Get
                Return ResourceManager.GetString("Rb_FittingsUtils_Grp_1", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Rb_FittingsUtils_ToolTip() As String
            Get
                Return ResourceManager.GetString("Rb_FittingsUtils_ToolTip", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Rb_ImportSystem_Grp() As String
            Get
                Return ResourceManager.GetString("Rb_ImportSystem_Grp", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Rb_ImportSystem_Grp_1() As String
            Get
                Return ResourceManager.GetString("Rb_ImportSystem_Grp_1", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Rb_ImportSystem_Grp_TooTip() As String
            Get
                Return ResourceManager.GetString("Rb_ImportSystem_Grp_TooTip", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Rb_ImportSystemUtils_Grp() As String
            Get
                Return ResourceManager.GetString("Rb_ImportSystemUtils_Grp", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Rb_ImportSystemUtils_Grp_1() As String
            Get
                Return ResourceManager.GetString("Rb_ImportSystemUtils_Grp_1", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Rb_ImportSystemUtils_Grp_TooTip() As String
            Get
                Return ResourceManager.GetString("Rb_ImportSystemUtils_Grp_TooTip", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Rb_LoadFamilies_Grp() As String
            Get
                Return ResourceManager.GetString("Rb_LoadFamilies_Grp", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Rb_LoadFamilies_Grp_1() As String
            Get
                Return ResourceManager.GetString("Rb_LoadFamilies_Grp_1", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Rb_LoadFamilies_Grp_ToolTip() As String
            Get
                Return ResourceManager.GetString("Rb_LoadFamilies_Grp_ToolTip", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Rb_Offset_GrpData() As String
            Get
                Return ResourceManager.GetString("Rb_Offset_GrpData", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Rb_Offset_GrpData_ToolTip() As String
            Get
                Return ResourceManager.GetString("Rb_Offset_GrpData_ToolTip", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Rb_PipeUtils_Grp() As String
            Get
                Return ResourceManager.GetString("Rb_PipeUtils_Grp", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Rb_PipeUtils_Grp_1() As String
            Get
                Return ResourceManager.GetString("Rb_PipeUtils_Grp_1", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Rb_PipeUtils_ToolTip() As String
            Get
                Return ResourceManager.GetString("Rb_PipeUtils_ToolTip", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Rb_PlaceColliersAuto_Btn() As String
            Get
                Return ResourceManager.GetString("Rb_PlaceColliersAuto_Btn", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Rb_PlaceColliersAuto_Btn_ToolTip() As String
            Get
                Return ResourceManager.GetString("Rb_PlaceColliersAuto_Btn_ToolTip", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Rb_PlaceFittings_Grp() As String
            Get
                Return ResourceManager.GetString("Rb_PlaceFittings_Grp", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Rb_PlaceFittings_Grp_1() As String
            Get
                Return ResourceManager.GetString("Rb_PlaceFittings_Grp_1", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Rb_PlaceFittings_ToolTip() As String
            Get
                Return ResourceManager.GetString("Rb_PlaceFittings_ToolTip", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Rb_PlaceUnionsFitting() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Rb_PlaceUnionsFitting", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property Rb_VariousUtility_Grp() As String
            Get
                Return ResourceManager.GetString("Rb_VariousUtility_Grp", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Rb_VariousUtility_Grp_ToolTip() As String
            Get
                Return ResourceManager.GetString("Rb_VariousUtility_Grp_ToolTip", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Rb_VariousUtility_Grp1() As String
            Get
                Return ResourceManager.GetString("Rb_VariousUtility_Grp1", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Rbp_ClampsToolsPanel() As String
            Get
                Return ResourceManager.GetString("Rbp_ClampsToolsPanel", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Rbp_ConnectorsPanel() As String
            Get
                Return ResourceManager.GetString("Rbp_ConnectorsPanel", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Rbp_ExploreFamilies() As String
            Get
                Return ResourceManager.GetString("Rbp_ExploreFamilies", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Rbp_ExplorersPanel() As String
            Get
                Return ResourceManager.GetString("Rbp_ExplorersPanel", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Rbp_FamilyParameterPanel() As String
            Get
                Return ResourceManager.GetString("Rbp_FamilyParameterPanel", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Rbp_ImportSystemPanel() As String
            Get
                Return ResourceManager.GetString("Rbp_ImportSystemPanel", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Rbp_InfosLanguages() As String
            Get
                Return ResourceManager.GetString("Rbp_InfosLanguages", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Rbp_NappeToolsPanel() As String
            Get
                Return ResourceManager.GetString("Rbp_NappeToolsPanel", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Rbp_ParametersUiDockablePanel() As String
            Get
                Return ResourceManager.GetString("Rbp_ParametersUiDockablePanel", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Rbp_RollingPanel() As String
            Get
                Return ResourceManager.GetString("Rbp_RollingPanel", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Rbp_SettingsUiDockablePanel() As String
            Get
                Return ResourceManager.GetString("Rbp_SettingsUiDockablePanel", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Rbp_UtilsDiversPanel() As String
            Get
                Return ResourceManager.GetString("Rbp_UtilsDiversPanel", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Rbp_UtilsSytemPanel() As String
            Get
                Return ResourceManager.GetString("Rbp_UtilsSytemPanel", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ReloadClamps() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("ReloadClamps", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property ReloadClamps_16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("ReloadClamps_16", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property ReplaceClampToFace() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("ReplaceClampToFace", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property Revit_Gravity() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Revit_Gravity", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property RollingDuct_Dialogue() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("RollingDuct_Dialogue", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property RollingDuct_Elbow() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("RollingDuct_Elbow", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property RollingOffset() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("RollingOffset", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property RollingPipe_Dialogue() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("RollingPipe_Dialogue", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property RollingPipe_Elbow() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("RollingPipe_Elbow", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property RollingPipe_Tee() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("RollingPipe_Tee", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property Rotate() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Rotate", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property Rotate_XYZ() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Rotate_XYZ", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property RotateFitting() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("RotateFitting", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property RotateXYZ() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("RotateXYZ", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property RoutingPreference() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("RoutingPreference", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property SchemasCleaner() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("SchemasCleaner", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property Setting() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Setting", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property Settings() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Settings", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property Settings_16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Settings_16", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property ShowPanelExplorer() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("ShowPanelExplorer", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property ShowPanelProperties() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("ShowPanelProperties", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property Spiro_32x32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Spiro_32x32", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property SPX_32x32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("SPX_32x32", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property SPX_UNI_DVI() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("SPX_UNI_DVI", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property ToolsBox() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("ToolsBox", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property UpdateAllDuct() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("UpdateAllDuct", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property UpdateAllPipe() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("UpdateAllPipe", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property UpdateClamps() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("UpdateClamps", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property WindowReSize() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("WindowReSize", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property XcUnionParameterAssigner() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("XcUnionParameterAssigner", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property XParameterAssigner() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("XParameterAssigner", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
    End Module
End Namespace
