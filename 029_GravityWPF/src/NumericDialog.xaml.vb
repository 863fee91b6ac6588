' Lets the user type a number, with keystrokes filtered before they reach the text box. The window
' is its own DataContext, and NumValue, Status and HasError raise PropertyChanged so XAML bindings
' follow them. On load the value resets to 0, the box gets focus with its text selected, and the
' binding is pushed once so validation runs immediately. Text changes copy the first validation
' error, or a default resource text, into Status. A button opens the DimGaz dialog and copies its
' OutputValue into NumValue when that dialog returns True.
Imports System.ComponentModel
Imports System.Globalization
Imports System.Text.RegularExpressions
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Input

Namespace Gravity.WPF
''' <summary>
''' Interaction logic for NumericDialog.xaml
''' </summary>
Partial Public Class NumericDialog
    Inherits System.Windows.Window
    Implements INotifyPropertyChanged

    ''' <summary>
    ''' Up to six digits, an optional dot and at most one decimal digit: "123456.7" matches,
    ''' "1234567" and "12.34" do not; the empty string also matches.
    ''' </summary>
    Private Const NUMBER_REGEX As String = "^[0-9]{0,6}\.?[0-9]{0,1}$"

    Public Sub New()
        Me.InitializeComponent()
        Me.DataContext = Me

    End Sub
    Private Sub Window_Loaded(ByVal sender As Object, ByVal e As System.Windows.RoutedEventArgs)
        Me.NumValue = 0
        Me.NumberTextBox.Focus()
        Me.NumberTextBox.SelectAll()
        ' Writes the box's text back to NumValue now instead of waiting for the binding's trigger,
        ' so validation on that binding reports at load.
        Me.NumberTextBox.GetBindingExpression(System.Windows.Controls.TextBox.TextProperty).UpdateSource()
    End Sub
    Public Property NumValue As Double
        Get
            Return m_NumValue
        End Get
        Set(value As Double)
            m_NumValue = value
            NotifyPropertyChanged("NumValue")
        End Set
    End Property
    Public Property Status As String
        Get
            Return m_Status
        End Get
        Set(value As String)
            m_Status = value
            value = m_Status
            NotifyPropertyChanged("Status")
        End Set
    End Property
    Public Property HasError As Boolean
        Get
            Return m_HasError
        End Get
        Set(value As Boolean)
            m_HasError = value
            NotifyPropertyChanged("HasError")
        End Set
    End Property
    Private Sub NumberValidationTextBox(sender As Object, e As TextCompositionEventArgs)
        Dim m_NumberTextBox = TryCast(sender, TextBox)
        Dim looksLikeNumber As New Regex(NUMBER_REGEX, RegexOptions.IgnoreCase)
        ' Tests the text as it would read with the selection replaced by the typed characters. Marking
        ' the event handled drops the keystroke.
        e.Handled = Not looksLikeNumber.IsMatch(m_NumberTextBox.Text.Remove(m_NumberTextBox.SelectionStart, m_NumberTextBox.SelectionLength).Insert(m_NumberTextBox.SelectionStart, e.Text))
    End Sub
    ''' <summary>
    ''' Applies the same pattern to a whole string, e.g. "12.5" gives True and "12.55" gives False.
    ''' </summary>
    Public Function UseRegex(input As String) As Boolean
        Dim looksLikeNumber As New Regex(NUMBER_REGEX, RegexOptions.IgnoreCase)
        Return looksLikeNumber.IsMatch(input)
    End Function

    Private Sub TextBox_OnPreviewTextInput_Test(sender As Object, e As TextCompositionEventArgs)

        Dim m_NumberTextBox = TryCast(sender, TextBox)
        ' Inserts at the caret without removing selected text, unlike NumberValidationTextBox.
        Dim proposedValue As String = m_NumberTextBox.Text.Insert(m_NumberTextBox.SelectionStart, e.Text)
        ' |  see if the proposed value can be parsed as a double.
        Dim looksLikeNumber As Double
        ' Parses with the current culture, so the accepted decimal separator follows the user's
        ' regional settings.
        e.Handled = Not (Double.TryParse(proposedValue, looksLikeNumber))

    End Sub
    Private Sub TextBox_OnPreviewTextInput_Test_NumberStyles(sender As Object, e As TextCompositionEventArgs)

        Dim m_NumberTextBox = TryCast(sender, TextBox)
        Dim proposedValue As String = m_NumberTextBox.Text.Insert(m_NumberTextBox.SelectionStart, e.Text)
        Dim looksLikeNumber As Double
        ' Invariant culture with only a decimal point and leading sign: "-3.5" passes, "1,000"
        ' fails, and "-" alone is refused because it does not parse.
        e.Handled = Not (Double.TryParse(proposedValue, NumberStyles.AllowDecimalPoint Or NumberStyles.AllowLeadingSign, CultureInfo.InvariantCulture, looksLikeNumber))

    End Sub
    Private Sub BtnCancel_click(ByVal sender As Object, ByVal e As Windows.RoutedEventArgs)
        Me.Close()
    End Sub
    Private Sub BtnOk_click(ByVal sender As Object, ByVal e As Windows.RoutedEventArgs)
        Me.DialogResult = True
        Me.Close()
    End Sub

    Private Sub BtnTableDimGaz_Click(ByVal sender As Object, ByVal e As Windows.RoutedEventArgs)
        Dim m_DimGazDialog As Gravity.WPF.DimGaz = New Gravity.WPF.DimGaz
        m_DimGazDialog.Owner = Me
        m_DimGazDialog.WindowStartupLocation = WindowStartupLocation.CenterOwner
        m_DimGazDialog.Topmost = True
        m_DimGazDialog.IsDialog = True
        Dim result As Boolean? = m_DimGazDialog.ShowDialog()
        ' A Nothing result compares as Nothing, which If treats as False, so closing DimGaz
        ' without a result leaves NumValue unchanged.
        If result = True Then
            Me.NumValue = m_DimGazDialog.OutputValue
        End If
        m_DimGazDialog = Nothing
    End Sub


    Private m_NumValue As Double
    Private m_Status As String
    Private m_HasError As Boolean

    Private Sub NumberTextBox_TextChanged(sender As Object, e As TextChangedEventArgs)
        ' Get the error count in the TextBox
        Dim errorCount As Integer = Validation.GetErrors(TryCast(sender, TextBox)).Count

        ' If there are errors, show the error message, otherwise only the default status message
        If errorCount > 0 Then
            ' Only the first error message is shown even when several rules fail.
            Me.Status = Validation.GetErrors(TryCast(sender, TextBox))(0).ErrorContent.ToString()
        Else
            ' Use the default message
            Me.Status = Global.Gravity.WPF.Resources.Resources.Cls_NumericDialog_Status_Text
        End If
    End Sub

    Private Sub Escape_PreviewKeyDown(sender As Object, e As KeyEventArgs)
        If e.Key = Key.Escape Then
            ' Closing without DialogResult makes the caller's ShowDialog return False.
            Me.Close()
        End If
    End Sub

    Private Sub NotifyPropertyChanged(pProperty As String)
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(pProperty))
    End Sub

    ' Declare the PropertyChanged event.
    Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged
End Class
End Namespace 'Gravity.WPF
