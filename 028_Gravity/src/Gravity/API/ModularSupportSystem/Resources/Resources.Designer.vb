Option Strict On
Option Explicit On


Namespace My.Resources
    
    '''<summary>
    '''  A strongly-typed resource class, for looking up localized strings, etc.
    '''</summary>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "18.0.0.0"),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Friend Module Resources
        
        Private resourceMan As Global.System.Resources.ResourceManager
        
        Private resourceCulture As Global.System.Globalization.CultureInfo
        
        '''<summary>
        '''  Returns the cached ResourceManager instance used by this class.
        '''</summary>
        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Friend ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If Object.ReferenceEquals(resourceMan, Nothing) Then
                    Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("Gravity.API.ModularSupportSystem.Resources", GetType(Resources).Assembly)
                    resourceMan = temp
                End If
                Return resourceMan
            End Get
        End Property
        
        '''<summary>
        '''  Overrides the current thread's CurrentUICulture property for all
        '''  resource lookups using this strongly typed resource class.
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
        
        Friend ReadOnly Property Cls_Error_ShemaNotFound() As String
            Get
                Return ResourceManager.GetString("Cls_Error_ShemaNotFound", resourceCulture)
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
        
        Friend ReadOnly Property Cls_Trans_CmdInfosFaceClamp_Title() As String
            Get
                Return ResourceManager.GetString("Cls_Trans_CmdInfosFaceClamp_Title", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Com_MsgErrorTitle() As String
            Get
                Return ResourceManager.GetString("Com_MsgErrorTitle", resourceCulture)
            End Get
        End Property
    End Module
End Namespace
