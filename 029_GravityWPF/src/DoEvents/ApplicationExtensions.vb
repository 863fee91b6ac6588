' Processes queued dispatcher work on the calling thread before returning. It pushes a nested
' frame, and a Background-priority callback ends that frame, so higher-priority work such as input
' and rendering runs first.
Imports System.Windows
Imports System.Windows.Threading


Namespace Gravity.WPF.DoEvents
Public Module ApplicationExtensions
    Public Sub DoEvents(ByVal Application As Application)
        Dim frame = New DispatcherFrame()
        Dispatcher.CurrentDispatcher.BeginInvoke(DispatcherPriority.Background, New DispatcherOperationCallback(AddressOf ExitFrame), frame)
        Dispatcher.PushFrame(frame)
    End Sub

    Public Function ExitFrame(ByVal f As Object) As Object
        DirectCast(f, DispatcherFrame).Continue = False
        Return Nothing
    End Function
End Module
End Namespace
