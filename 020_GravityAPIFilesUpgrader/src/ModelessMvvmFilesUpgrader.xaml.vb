' Code-behind for a borderless WPF window that upgrades files inside Revit, drawing its own title
' bar, caption buttons and resize edges. The constructor binds the window to a view model built
' from the Revit command data, and list selection changes are forwarded to that view model's
' command. Loading stores the minimum size in shared fields that the static WindowProc later reads
' to clamp sizes and fit maximizing to the monitor work area. Resizing runs through edge
' rectangles: mouse-down captures the mouse, mouse-move resizes the window stored in the
' rectangle's Tag, and mouse-up releases capture.
Imports System.Runtime.InteropServices
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Input
Imports System.Windows.Interop
Imports System.Windows.Media
Imports Autodesk.Revit.UI
Imports Gravity.API.FilesUpgrader.MVVM

Public Class ModelessMvvmFilesUpgrader

    ''' <summary>
    ''' Shared across all instances and written only in the Loaded handler, so WindowProc clamps
    ''' against whichever window loaded last, and against zero before any has loaded.
    ''' </summary>
    Private Shared _minWidth, _minHeight As Double
    ''' <summary>
    ''' True only between a mouse-down and a mouse-up on an edge rectangle; Resizeing_Form does
    ''' nothing while it is False.
    ''' </summary>
    Private ResizeInProcess As Boolean = False

    Public Const HtCaption = &H2
    Public Const WmNclbuttondown = &HA1
    Dim InvalidFormat As New SolidColorBrush(System.Windows.Media.Colors.Red)
    Dim ValidFormat As New SolidColorBrush(System.Windows.Media.Colors.Green)

    Public Sub New(ByVal CommandData As Autodesk.Revit.UI.ExternalCommandData, AddInVersion As String)
        InitializeComponent()

        ' The view model gets this window and the Revit command data; the DataContext is set after
        ' InitializeComponent so the XAML bindings resolve against it.
        Me.DataContext = New Gravity.API.FilesUpgrader.MVVM.ViewModel(Me, CommandData)
    End Sub

    <DllImport("user32")>
    Friend Shared Function GetMonitorInfo(hMonitor As IntPtr, lpmi As MONITORINFO) As Boolean
    End Function

    ''' <summary>
    ''' Takes the MONITOR_DEFAULTTONEAREST flag from WmGetMinMaxInfo, so a window that straddles
    ''' screens gets the monitor holding most of it.
    ''' </summary>
    Friend Shared Function MonitorFromWindow(handle As IntPtr, flags As Integer) As IntPtr

    End Function

    Private Sub ModelessMvvmFilesUpgrader_OnStateChanged(sender As Object, e As EventArgs)
        Call UpdateMaximizeAndRestoreButtonsState()
    End Sub

    ''' <summary>
    ''' Both flags are exposed as dependency properties so XAML can bind the visibility of the
    ''' maximize and restore buttons to them.
    ''' </summary>
    Public Shared ReadOnly IsMaximizeButtonVisibleProperty As DependencyProperty = DependencyProperty.Register("IsMaximizeButtonVisible", GetType(Boolean), GetType(ModelessMvvmFilesUpgrader), New PropertyMetadata(Nothing))

    Public Shared ReadOnly IsRestoreButtonVisibleProperty As DependencyProperty = DependencyProperty.Register("IsRestoreButtonVisible", GetType(Boolean), GetType(ModelessMvvmFilesUpgrader), New PropertyMetadata(Nothing))

    Public Property IsMaximizeButtonVisible As Boolean
        Get
            ' CBool turns the stored object back into a Boolean.
            Return CBool(GetValue(IsMaximizeButtonVisibleProperty))
        End Get
        Set(value As Boolean)
            SetValue(IsMaximizeButtonVisibleProperty, value)
        End Set
    End Property

    Public Property IsRestoreButtonVisible As Boolean
        Get
            Return CBool(GetValue(IsRestoreButtonVisibleProperty))
        End Get
        Set(value As Boolean)
            SetValue(IsRestoreButtonVisibleProperty, value)
        End Set
    End Property

    ''' <summary>
    ''' The button state is refreshed at load because StateChanged does not fire for the initial
    ''' state.
    ''' </summary>
    Private Sub ModelessMvvmFilesUpgrader_Loaded(sender As Object, e As RoutedEventArgs)
        Call UpdateMaximizeAndRestoreButtonsState()
        _minWidth = MinWidth
        _minHeight = MinHeight
    End Sub

    Private Sub MinimizeButton_Click(sender As Object, e As RoutedEventArgs)
        WindowState = WindowState.Minimized
    End Sub

    ''' <summary>
    ''' The one button toggles: Normal or Minimized goes to Maximized, and Maximized goes back to
    ''' Normal.
    ''' </summary>
    Private Sub MaximizeButton_Click(sender As Object, e As RoutedEventArgs)
        Select Case WindowState
            Case WindowState.Minimized
                WindowState = WindowState.Maximized

            Case WindowState.Normal
                WindowState = WindowState.Maximized

            Case WindowState.Maximized
                WindowState = WindowState.Normal
        End Select
    End Sub

    ''' <summary>
    ''' Minimized has no case, so both flags keep the values they had before minimizing.
    ''' </summary>
    Private Sub UpdateMaximizeAndRestoreButtonsState()
        Select Case WindowState
            Case WindowState.Normal
                IsMaximizeButtonVisible = True
                IsRestoreButtonVisible = False

            Case WindowState.Maximized
                IsMaximizeButtonVisible = False
                IsRestoreButtonVisible = True
        End Select
    End Sub

    Private Sub Resize_Init(sender As Object, e As System.Windows.Input.MouseButtonEventArgs)
        Dim senderRect As System.Windows.Shapes.Rectangle = TryCast(sender, System.Windows.Shapes.Rectangle)
        If senderRect IsNot Nothing Then
            Me.ResizeInProcess = True
            ' Capturing the mouse keeps move events coming to this rectangle after the pointer
            ' leaves its thin strip.
            senderRect.CaptureMouse()
        End If
    End Sub

    Private Sub Resize_End(sender As Object, e As System.Windows.Input.MouseButtonEventArgs)
        Dim senderRect As System.Windows.Shapes.Rectangle = TryCast(sender, System.Windows.Shapes.Rectangle)
        If senderRect IsNot Nothing Then
            Me.ResizeInProcess = False
            Call senderRect.ReleaseMouseCapture()
        End If
    End Sub

    ''' <summary>
    ''' The edge is chosen by whether the rectangle's lower-cased name contains right, left, bottom
    ''' or top, so a corner whose name has two of these resizes on both axes; the Tag must hold the
    ''' window to resize.
    ''' </summary>
    Private Sub Resizeing_Form(sender As Object, e As System.Windows.Input.MouseEventArgs)
        If ResizeInProcess Then
            Dim senderRect As System.Windows.Shapes.Rectangle = TryCast(sender, System.Windows.Shapes.Rectangle)
            If senderRect IsNot Nothing Then
                Dim mainWindow As System.Windows.Window = TryCast(senderRect.Tag, System.Windows.Window)
                If senderRect IsNot Nothing Then
                    ' Positions are relative to the window, so X is the new right edge for the
                    ' right grip and the shift of the left edge for the left grip.
                    Dim width As Double = e.GetPosition(mainWindow).X
                    Dim height As Double = e.GetPosition(mainWindow).Y
                    senderRect.CaptureMouse()
                    If senderRect.Name.ToLower().Contains("right") Then
                        width += 5
                        mainWindow.Width = Math.Max(width, mainWindow.MinWidth)
                    End If
                    If senderRect.Name.ToLower().Contains("left") Then
                        width -= 5
                        ' Example with Width 600 and MinWidth 400: mouse at X -15 gives width -20
                        ' and tempWidth 620, so Left moves 20 to the left and Width becomes 620;
                        ' mouse at X 305 gives tempWidth 300, so Left stays put and Width is held
                        ' at 400.
                        Dim tempWidth As Double = mainWindow.Width - width
                        If tempWidth >= mainWindow.MinWidth Then
                            mainWindow.Left += width
                        End If
                        mainWindow.Width = Math.Max(tempWidth, mainWindow.MinWidth)
                    End If
                    If senderRect.Name.ToLower().Contains("bottom") Then
                        height += 5
                        mainWindow.Height = Math.Max(height, mainWindow.MinHeight)
                    End If
                    If senderRect.Name.ToLower().Contains("top") Then
                        height -= 5
                        ' Same rule as the left edge: Top moves only while the new height stays at
                        ' or above MinHeight, otherwise the height is pinned to MinHeight.
                        Dim tempHeight As Double = mainWindow.Height - height
                        If tempHeight >= mainWindow.MinHeight Then
                            mainWindow.Top += height
                        End If
                        mainWindow.Height = Math.Max(tempHeight, mainWindow.MinHeight)
                    End If
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Static window hook; it reads only the shared minimum size and the monitor info, not instance
    ''' state.
    ''' </summary>
    Private Shared Function WindowProc(ByVal hwnd As IntPtr, ByVal msg As Integer, ByVal wParam As IntPtr, ByVal lParam As IntPtr, ByRef handled As Boolean) As IntPtr
        Select Case msg
            Case &H24
                WmGetMinMaxInfo(hwnd, lParam)
                ' Marking the message handled means WPF does not process it after the maximize
                ' bounds have been rewritten.
                handled = True

            Case &H46
                Dim pos As WINDOWPOS = CType(Marshal.PtrToStructure(lParam, GetType(WINDOWPOS)), WINDOWPOS)

                ' When flag bit &H2 is set the message is left unchanged.
                If (pos.flags And &H2) <> 0 Then Return IntPtr.Zero

                Dim source As HwndSource = HwndSource.FromHwnd(hwnd)

                Dim mainWindow As Window = CType(source.RootVisual, Window)
                If mainWindow Is Nothing Then Return IntPtr.Zero

                Dim updated As Boolean = False
                ' Width or height below the stored minimum is raised to it, and the structure is
                ' written back only if something changed.
                If pos.cx < _minWidth Then
                    pos.cx = CInt(_minWidth)
                    updated = True
                End If
                If pos.cy < _minHeight Then
                    pos.cy = CInt(_minHeight)
                    updated = True
                End If
                If Not updated Then Return IntPtr.Zero
                Marshal.StructureToPtr(pos, lParam, True)
                handled = True
        End Select

        Return IntPtr.Zero
    End Function

    ''' <summary>
    ''' Sets the maximized position and size to the monitor's work area, the area left over after
    ''' space the shell reserves such as the taskbar, so a maximized borderless window does not
    ''' cover it.
    ''' </summary>
    Private Shared Sub WmGetMinMaxInfo(ByVal hwnd As IntPtr, ByVal lParam As IntPtr)
        Dim mmi As MINMAXINFO = CType(Marshal.PtrToStructure(lParam, GetType(MINMAXINFO)), MINMAXINFO)

        Dim MONITOR_DEFAULTTONEAREST As Integer = &H2
        Dim monitor As IntPtr = MonitorFromWindow(hwnd, MONITOR_DEFAULTTONEAREST)

        If monitor <> IntPtr.Zero Then
            Dim monitorInfo As New MONITORINFO()
            GetMonitorInfo(monitor, monitorInfo)

            Dim rcWorkArea As RECT = monitorInfo.rcWork
            Dim rcMonitorArea As RECT = monitorInfo.rcMonitor
            ' The position is an offset from the monitor's own origin, not from the desktop
            ' origin. Example: monitor 0,0 to 1920,1080 with work area 0,0 to 1920,1040 gives
            ' position 0,0 and size 1920 by 1040.
            mmi.ptMaxPosition.X = CInt(Math.Abs(rcWorkArea.Left - rcMonitorArea.Left))
            mmi.ptMaxPosition.Y = CInt(Math.Abs(rcWorkArea.Top - rcMonitorArea.Top))
            mmi.ptMaxSize.X = CInt(Math.Abs(rcWorkArea.Right - rcWorkArea.Left))
            mmi.ptMaxSize.Y = CInt(Math.Abs(rcWorkArea.Bottom - rcWorkArea.Top))
        End If

        Marshal.StructureToPtr(mmi, lParam, True)
    End Sub

    <StructLayout(LayoutKind.Sequential)>
    Public Class MONITORINFO
        ''' <summary>
        ''' cbSize is filled from the marshalled size because GetMonitorInfo needs it set before the
        ''' call; being a class, the instance is passed by reference and filled in place.
        ''' </summary>
        Public cbSize As Integer = Marshal.SizeOf(GetType(MONITORINFO))
        Public rcMonitor As RECT = New RECT()
        Public rcWork As RECT = New RECT()
        Public dwFlags As Integer = 0
    End Class

    ''' <summary>
    ''' Field order must match the Win32 RECT layout of four 32-bit integers.
    ''' </summary>
    <StructLayout(LayoutKind.Sequential)>
    Public Structure RECT
        Public Left As Integer
        Public Top As Integer
        Public Right As Integer
        Public Bottom As Integer
    End Structure

    <StructLayout(LayoutKind.Sequential)>
    Public Structure MINMAXINFO
        ''' <summary>
        ''' System.Drawing.Point holds two 32-bit integers, matching the Win32 POINT layout these
        ''' five fields must follow in this order.
        ''' </summary>
        Public ptReserved As System.Drawing.Point
        Public ptMaxSize As System.Drawing.Point
        Public ptMaxPosition As System.Drawing.Point
        Public ptMinTrackSize As System.Drawing.Point
        Public ptMaxTrackSize As System.Drawing.Point
    End Structure

    <StructLayout(LayoutKind.Sequential)>
    Friend Structure WINDOWPOS
        ''' <summary>
        ''' Field order matches the Win32 WINDOWPOS layout, so PtrToStructure and StructureToPtr map
        ''' it directly.
        ''' </summary>
        Public hwnd As IntPtr
        Public hwndInsertAfter As IntPtr
        Public x As Integer
        Public y As Integer
        Public cx As Integer
        Public cy As Integer
        Public flags As Integer
    End Structure

    Private Sub TitleBarMouseDown(sender As Object, e As MouseButtonEventArgs)
        If e.ClickCount = 2 Then
            ' A double-click toggles between Normal and Maximized before the drag below starts.
            WindowState = If(WindowState = WindowState.Normal, WindowState.Maximized, WindowState.Normal)
        End If
        ' Releasing capture and sending a caption-button press lets the system run its own window
        ' drag as if the title bar had been pressed.
        ReleaseCapture()
        Call SendMessage(New WindowInteropHelper(Me).Handle, WmNclbuttondown, HtCaption, Nothing)
    End Sub

    <DllImport("user32.dll")>
    Public Shared Function ReleaseCapture() As Boolean
    End Function

    <DllImport("user32.dll")>
    Public Shared Function SendMessage(hWnd As IntPtr, msg As Integer, wParam As Integer, lParam As Integer) As Integer
    End Function

    ''' <summary>
    ''' Stretches the third column of the list's GridView to fill whatever width the other columns
    ''' and the vertical scrollbar leave free; it is skipped until the window has loaded.
    ''' </summary>
    Private Sub ModelessMvvmFilesUpgrader_SizeChanged(sender As Object, e As SizeChangedEventArgs)

        If Not IsLoaded Then Exit Sub

        Dim lW = LwList.ActualWidth

        ' Reaches the ListView's ScrollViewer through its first visual child, a Decorator, which
        ' is the usual ListView template.
        Dim sv As ScrollViewer = TryCast(TryCast(VisualTreeHelper.GetChild(LwList, 0), Decorator).Child, ScrollViewer) ' get a pointer to the ScrollViewer of the ListView
        Dim svScrollBarW As Double = 0 ' this will be the width of the scrollbar, that should be substracted from the total width to get the real available width

        Dim svVScrollBarVisibility As ScrollBarVisibility = sv.VerticalScrollBarVisibility
        Dim svHScrollBarVisibility As Visibility = sv.ComputedHorizontalScrollBarVisibility
        Dim svVScrollBarComputedVisibility As Visibility = sv.ComputedVerticalScrollBarVisibility

        ' The visible scrollbar's width is the ScrollViewer's width minus its viewport width.
        If svVScrollBarComputedVisibility = Visibility.Visible Then svScrollBarW = sv.ActualWidth - sv.ViewportWidth

        If lW > 0 Then
            With TryCast(LwList.View, GridView) ' we use a GridView
                Dim colCount As Integer = .Columns.Count 'how many column are ther
                ' Example: list 800 wide, columns 0, 1 and 3 at 50, 200 and 100, scrollbar 17
                ' gives 800 - 50 - 200 - 100 - 10 - 17 = 423 for column 2. At least four columns
                ' are needed.
                Dim v As Double = ((lW - .Columns(0).Width) - .Columns(1).Width) - .Columns(3).Width - 10 - svScrollBarW 'width available for the 3rd columns which I want to occupy al the remaining space

                .Columns(2).Width = v

            End With
        End If
    End Sub

    Private Sub LwList_SelectionChanged(sender As Object, e As SelectionChangedEventArgs)
        ' Hands the change on to the view model's command, which counts the selection into Status.
        Dim Vm As ViewModel = TryCast(DataContext, ViewModel)
        ' The window itself is the command parameter, and the command runs only when CanExecute
        ' allows it.
        If Vm IsNot Nothing AndAlso Vm.SelectionChangedCmd.CanExecute(Me) Then Vm.SelectionChangedCmd.Execute(Me)
    End Sub

    Private Sub Scroll_Click(sender As Object, e As RoutedEventArgs)

    End Sub
End Class
