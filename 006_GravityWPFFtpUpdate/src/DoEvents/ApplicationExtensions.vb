Imports System.Runtime.CompilerServices
Imports System.Windows
Imports System.Windows.Threading

Namespace DoEvents
Public Module ApplicationExtensions

    ' Define a signature for the ExitFrame callback method.
    Private Delegate Sub ExitFrameHandler(frame As DispatcherFrame)

    ' It allows nested methods to keep processing messages during Dispatcher dispatching.
    <Extension()>
    Public Sub DoEvents(ByVal Application As Application)

        Dim frame As New DispatcherFrame()

        'Keep processing events at same priority as input until frame.Continue is set 
        'to false by ExitFrame
        Dim currentDispatcher = Dispatcher.CurrentDispatcher
        ' This callback is invoked to exit the DispatcherFrame.
        currentDispatcher.BeginInvoke(System.Windows.Threading.DispatcherPriority.Input, New ExitFrameHandler(Sub(frm As DispatcherFrame) frm.Continue = False), frame)
        ' Runs a nested message loop until the queued Input-priority callback clears Continue, so
        ' pending work at Input or higher priority runs first; lower-priority work stays queued.
        Dispatcher.PushFrame(frame)
    End Sub

End Module

End Namespace
