' Adds a DoEvents extension to Application that pumps the current thread's dispatcher in a nested
' frame, which ExitFrame ends from a Background-priority callback.
Imports System.Runtime.CompilerServices
Imports System.Windows
Imports System.Windows.Threading

Namespace Gravity.WPF.Families.Explorer.DoEvents
Public Module ApplicationExtensions

    <Extension()>
    Public Sub DoEvents(ByVal Application As Application)
        Dim Frame = New DispatcherFrame()
        Dispatcher.CurrentDispatcher.BeginInvoke(DispatcherPriority.Background, New DispatcherOperationCallback(AddressOf ExitFrame), Frame)
        ' PushFrame blocks here and handles pending work of higher priority first, until the
        ' queued ExitFrame runs and sets Continue to False.
        Dispatcher.PushFrame(Frame)
    End Sub

    Public Function ExitFrame(ByVal f As Object) As Object
        CType(f, DispatcherFrame).Continue = False

        Return Nothing
    End Function


End Module
End Namespace
