''' <summary>
''' Tab and panel names that CmdShowHideDock uses to find its ribbon button.
''' </summary>
Public Class RibbonConstants
    Public Const gGravityTabName As String = "Gravity™"
    Public Const gDockPanelName As String = "Rbp_ParametersUiDockablePanel"
End Class
