Imports System.Runtime.CompilerServices
Imports System.Windows
Imports Autodesk.Revit.UI

Namespace UI.Common

    ''' <summary>
    ''' Registers a WPF page as a Revit dockable pane: Revit asks the provider for the page and its
    ''' first state when the pane is set up.
    ''' </summary>
    Public Module DockExtensions

        ''' <summary>
        ''' Both overloads wrap the page and its first state in a DockablePaneProvider, so Revit
        ''' reads them only later, when it sets the pane up, and not at registration.
        ''' </summary>
        <Extension>
        Public Sub RegisterDockablePane(ByVal App As UIControlledApplication, ByVal Id As DockablePaneId, ByVal Title As String, ByVal Content As FrameworkElement, ByVal State As DockablePaneState)
            ' The page passed here is the one Revit shows, so it must be fully built before this
            ' call.
            App.RegisterDockablePane(Id, Title, New DockablePaneProvider(Content, State))
        End Sub

        <Extension>
        Public Sub RegisterDockablePane(ByVal App As UIApplication, ByVal Id As DockablePaneId, ByVal Title As String, ByVal Content As FrameworkElement, ByVal State As DockablePaneState)
            App.RegisterDockablePane(Id, Title, New DockablePaneProvider(Content, State))
        End Sub

        ''' <summary>
        ''' Holds the page and state given at registration until Revit asks for them; it builds
        ''' nothing of its own.
        ''' </summary>
        Private Class DockablePaneProvider
            Implements IDockablePaneProvider
            Private ReadOnly m_Content As FrameworkElement
            Private ReadOnly m_State As DockablePaneState

            Public Sub New(Content As FrameworkElement, State As DockablePaneState)
                m_Content = Content
                m_State = State
            End Sub

            ''' <summary>
            ''' Revit calls this when it creates the pane; the same FrameworkElement instance is
            ''' handed over at each call, not a copy.
            ''' </summary>
            Public Sub SetupDockablePane(Data As DockablePaneProviderData) Implements IDockablePaneProvider.SetupDockablePane
                Data.FrameworkElement = m_Content
                Data.InitialState = m_State
            End Sub
        End Class

    End Module

End Namespace
