Imports System.Windows.Input

''' <summary>
''' Search box whose context menu lists the sections (SectionsList) to search in, each checked by
''' default. Enter, or a change of the checked sections, raises OnSearch with the text and the
''' checked sections.
''' </summary>
Public Class AdvancedSearchTextBox
    Inherits TextBox

    Public Enum SectionsStyles
        ''' <summary>Checked sections show a check mark.</summary>
        CheckBoxStyle
        ''' <summary>Checked sections also show underlined.</summary>
        Underline
    End Enum

    ''' <summary>
    ''' Registered once for the class with bubble routing, so an OnSearch raised here travels up
    ''' through the box's ancestors. Handlers are typed RoutedEventHandler, so they receive a
    ''' SearchEventArgs and must cast to it to read Keyword and Sections.
    ''' </summary>
    Public Shared ReadOnly OnSearchEvent As RoutedEvent =
        EventManager.RegisterRoutedEvent("OnSearch", RoutingStrategy.Bubble, GetType(RoutedEventHandler), GetType(AdvancedSearchTextBox))

    ''' <summary>
    ''' A custom event, so that adding and removing handlers goes through the routed event system
    ''' instead of a delegate field on this class.
    ''' </summary>
    Public Custom Event OnSearch As RoutedEventHandler
        AddHandler(value As RoutedEventHandler)
            Me.AddHandler(OnSearchEvent, value)
        End AddHandler
        RemoveHandler(value As RoutedEventHandler)
            Me.RemoveHandler(OnSearchEvent, value)
        End RemoveHandler
        RaiseEvent(sender As Object, e As RoutedEventArgs)
            Me.RaiseEvent(e)
        End RaiseEvent
    End Event

    Private m_SectionsList As New List(Of String)
    Private m_SectionsStyle As SectionsStyles = SectionsStyles.CheckBoxStyle

    Public Sub New()
        ' The menu must exist before either property setter runs, because BuildSectionsMenu and
        ' SelectedSections both work on ContextMenu.Items. Giving the box a different ContextMenu
        ' afterwards drops the section items.
        ContextMenu = New ContextMenu()
    End Sub

    Public Property SectionsList As List(Of String)
        Get
            Return m_SectionsList
        End Get
        Set(value As List(Of String))
            ' Nothing becomes an empty list, so the menu is emptied and SelectedSections returns
            ' an empty list. The list is kept by reference: adding to it later does not rebuild
            ' the menu, but assigning the property again does.
            m_SectionsList = If(value, New List(Of String))
            BuildSectionsMenu()
        End Set
    End Property

    Public Property SectionsStyle As SectionsStyles
        Get
            Return m_SectionsStyle
        End Get
        Set(value As SectionsStyles)
            m_SectionsStyle = value
            ' A rebuild checks every section again, so changing the style discards the user's
            ' current choices.
            BuildSectionsMenu()
        End Set
    End Property

    ''' <summary>The sections whose menu item is checked, in SectionsList order.</summary>
    Public ReadOnly Property SelectedSections As List(Of String)
        Get
            ' Reads the state from the menu items themselves, using Tag (the section string)
            ' because Header holds a TextBlock. Entries that are not MenuItem are skipped.
            ' Example: sections {"A","B","C"} with B unchecked give {"A","C"}.
            Return ContextMenu.Items.OfType(Of MenuItem)().Where(Function(m) m.IsChecked).Select(Function(m) CStr(m.Tag)).ToList()
        End Get
    End Property

    Private Sub BuildSectionsMenu()
        ' Clearing first means each rebuild starts afresh. Duplicate strings in the list produce
        ' duplicate items.
        ContextMenu.Items.Clear()
        For Each section As String In m_SectionsList
            ' StaysOpenOnClick lets several sections be toggled without reopening the menu.
            ' IsCheckable makes a click flip IsChecked before Click is raised.
            Dim item As New MenuItem With {.Tag = section, .IsCheckable = True, .IsChecked = True, .StaysOpenOnClick = True}
            SetHeader(item)
            AddHandler item.Click, AddressOf Section_Click
            ContextMenu.Items.Add(item)
        Next
    End Sub

    Private Sub SetHeader(item As MenuItem)
        Dim header As New TextBlock With {.Text = CStr(item.Tag)}
        ' The header is rebuilt on every call, so the underline follows the current IsChecked. In
        ' CheckBoxStyle it carries no decoration.
        If m_SectionsStyle = SectionsStyles.Underline AndAlso item.IsChecked Then header.TextDecorations = System.Windows.TextDecorations.Underline
        item.Header = header
    End Sub

    Private Sub Section_Click(sender As Object, e As RoutedEventArgs)
        ' IsChecked has already flipped when Click arrives, so both the header and the search see
        ' the new state.
        SetHeader(CType(sender, MenuItem))
        RaiseSearch()
    End Sub

    Protected Overrides Sub OnKeyDown(e As KeyEventArgs)
        MyBase.OnKeyDown(e)
        If e.Key = Key.Enter Then
            RaiseSearch()
            ' Marking Enter handled keeps ordinary handlers further along the route from reacting
            ' to it.
            e.Handled = True
        End If
    End Sub

    Private Sub RaiseSearch()
        ' Each raise builds a new SearchEventArgs with a fresh SelectedSections list and the
        ' current Text, which may be empty; the event is raised either way.
        MyBase.RaiseEvent(New SearchEventArgs(OnSearchEvent, Me, Text, SelectedSections))
    End Sub

End Class
