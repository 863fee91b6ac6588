Option Strict On
Option Explicit On

Imports System

Public Class Application
    Inherits Global.System.Windows.Application
    
    '''<summary>
    '''InitializeComponent
    '''</summary>
    <System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("PresentationBuildTasks", "10.0.8.0")>  _
    Public Sub InitializeComponent()
        
        Me.StartupUri = New System.Uri("MainWindow.xaml", System.UriKind.Relative)
        
    End Sub
    
    '''<summary>
    '''Application Entry Point.
    '''</summary>
    <System.STAThreadAttribute(),  _
     System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("PresentationBuildTasks", "10.0.8.0")>  _
    Public Shared Sub Main()
        Dim app As Application = New Application
        app.InitializeComponent
        app.Run
    End Sub
End Class
