' Edits the settings used to assign X parameters (diameter, types union, union may be, union with)
' and saves them in the registry under HKEY_LOCAL_MACHINE, in the "Win" key and the
' REG_KEY_ASSIGN_XPARAMETERS subkey. The constructor builds an X_ParameterAssigner, binds it as
' DataContext, loads the stored values and then formats the formulas. Formulas(0) keeps the raw
' formulas. SetFormulas derives the displayed X_*_Formula properties from them through
' FormatFormula, and each sub-dialog writes its result back into Formulas(0) before that refresh.
' Only Apply writes to the registry. Option Compare Text makes "=" string comparisons, as in
' GetIndex, case-insensitive, but it does not affect StartsWith.
Option Compare Text

Imports System.Windows
Imports System.Windows.Controls
Imports System.ComponentModel
Imports Gravity.WIN.Common.RegistreUtils

Namespace Gravity.WPF
    ''' <summary>
    ''' AssignXParameters.xaml
    ''' </summary>
    Partial Public Class AssignXParameters : Inherits Window

        ''' <summary>
        ''' Created once in the constructor; the bindings and every handler work on this same
        ''' instance.
        ''' </summary>
        Private m_ObjProperties As X_ParameterAssigner
        ''' <summary>
        ''' Used to wrap d(x) in double quotes, so the default diameter formula is the text ="d(x)"
        ''' including the quotes.
        ''' </summary>
        Private Const quote As String = """"
        ''' <summary>
        ''' The registry subkey name under "Win"; every value this window reads or writes uses it.
        ''' </summary>
        Private Const REG_KEY_ASSIGN_XPARAMETERS As String = "ASSIGN XPARAMETERS"

        ''' <summary>
        ''' Order matters: InitializeComponent must run first because GetRegValues sets
        ''' CbPartTyp.SelectedIndex. SetFormulas runs last so the displayed formulas reflect the
        ''' RemoveZeroValue that was just loaded.
        ''' </summary>
        Public Sub New(ByVal FamilyPartType As String,
                       ByVal ListAssociatedParameterName As List(Of String))
            ' This call is required by the designer.
            InitializeComponent()

            m_ObjProperties = New X_ParameterAssigner(FamilyPartType, ListAssociatedParameterName)
            ' Add any initialization after the InitializeComponent() call.
            Me.DataContext = Me.ObjProperties
            GetRegValues()
            SetFormulas()

        End Sub

        ''' <summary>
        ''' Attached only in Window_Loaded, so RemoveZeroValue changes made while the constructor
        ''' loads values do not get here; the constructor calls SetFormulas itself instead. Toggling
        ''' RemoveZeroValue later reformats all four displayed formulas.
        ''' </summary>
        Private Sub PropertyChanged(ByVal sender As Object, ByVal e As PropertyChangedEventArgs)
            Select Case e.PropertyName
                Case "RemoveZeroValue"
                    SetFormulas()
            End Select

        End Sub

        Public ReadOnly Property ObjProperties As X_ParameterAssigner
            Get
                Return m_ObjProperties
            End Get
        End Property

        ''' <summary>
        ''' Persists the current state under the same value names that GetRegValues reads. The
        ''' formulas come from the raw Formulas(0) entry and fall back to the formatted top-level
        ''' properties only when the list is empty. When Formulas is Nothing, no formula is written.
        ''' </summary>
        Private Sub SetRegValues()
            With ObjProperties
                CsRegistre.SetRegBool(RegRootKey.HKEY_LOCAL_MACHINE, "Win", REG_KEY_ASSIGN_XPARAMETERS, "AssignX_Diameter", .AssignX_Diameter, False)
                CsRegistre.SetRegBool(RegRootKey.HKEY_LOCAL_MACHINE, "Win", REG_KEY_ASSIGN_XPARAMETERS, "AssignX_TypesUnion", .AssignX_TypesUnion, False)
                CsRegistre.SetRegBool(RegRootKey.HKEY_LOCAL_MACHINE, "Win", REG_KEY_ASSIGN_XPARAMETERS, "AssignX_UnionMayBe", .AssignX_UnionMayBe, False)
                CsRegistre.SetRegBool(RegRootKey.HKEY_LOCAL_MACHINE, "Win", REG_KEY_ASSIGN_XPARAMETERS, "AssignX_UnionWith", .AssignX_UnionWith, False)
                CsRegistre.SetRegSZ(RegRootKey.HKEY_LOCAL_MACHINE, "Win", REG_KEY_ASSIGN_XPARAMETERS, "X_Diameter_Value", .X_Diameter_Value, False)
                CsRegistre.SetRegDword(RegRootKey.HKEY_LOCAL_MACHINE, "Win", REG_KEY_ASSIGN_XPARAMETERS, "X_TypesUnion_Value", .X_TypesUnion_Value, False)
                CsRegistre.SetRegDword(RegRootKey.HKEY_LOCAL_MACHINE, "Win", REG_KEY_ASSIGN_XPARAMETERS, "X_UnionMayBe_Value", .X_UnionMayBe_Value, False)
                CsRegistre.SetRegDword(RegRootKey.HKEY_LOCAL_MACHINE, "Win", REG_KEY_ASSIGN_XPARAMETERS, "X_UnionWith_Value", .X_UnionWith_Value, False)
                If .Formulas IsNot Nothing Then
                    ' Formulas(0) holds the unformatted text, such as "=0+x", which is what
                    ' GetRegValues expects to reload.
                    If .Formulas.Count > 0 Then
                        CsRegistre.SetRegSZ(RegRootKey.HKEY_LOCAL_MACHINE, "Win", REG_KEY_ASSIGN_XPARAMETERS, "X_Diameter_Formula", .Formulas(0).X_Diameter_Formula, False)
                        CsRegistre.SetRegSZ(RegRootKey.HKEY_LOCAL_MACHINE, "Win", REG_KEY_ASSIGN_XPARAMETERS, "X_TypesUnion_Formula", .Formulas(0).X_TypesUnion_Formula, False)
                        CsRegistre.SetRegSZ(RegRootKey.HKEY_LOCAL_MACHINE, "Win", REG_KEY_ASSIGN_XPARAMETERS, "X_UnionMayBe_Formula", .Formulas(0).X_UnionMayBe_Formula, False)
                        CsRegistre.SetRegSZ(RegRootKey.HKEY_LOCAL_MACHINE, "Win", REG_KEY_ASSIGN_XPARAMETERS, "X_UnionWith_Formula", .Formulas(0).X_UnionWith_Formula, False)
                    Else
                        CsRegistre.SetRegSZ(RegRootKey.HKEY_LOCAL_MACHINE, "Win", REG_KEY_ASSIGN_XPARAMETERS, "X_Diameter_Formula", .X_Diameter_Formula, False)
                        CsRegistre.SetRegSZ(RegRootKey.HKEY_LOCAL_MACHINE, "Win", REG_KEY_ASSIGN_XPARAMETERS, "X_TypesUnion_Formula", .X_TypesUnion_Formula, False)
                        CsRegistre.SetRegSZ(RegRootKey.HKEY_LOCAL_MACHINE, "Win", REG_KEY_ASSIGN_XPARAMETERS, "X_UnionMayBe_Formula", .X_UnionMayBe_Formula, False)
                        CsRegistre.SetRegSZ(RegRootKey.HKEY_LOCAL_MACHINE, "Win", REG_KEY_ASSIGN_XPARAMETERS, "X_UnionWith_Formula", .X_UnionWith_Formula, False)
                    End If
                End If
                CsRegistre.SetRegBool(RegRootKey.HKEY_LOCAL_MACHINE, "Win", REG_KEY_ASSIGN_XPARAMETERS, "ChooseValue", .ChooseValue, False)
                CsRegistre.SetRegBool(RegRootKey.HKEY_LOCAL_MACHINE, "Win", REG_KEY_ASSIGN_XPARAMETERS, "OverrideParameters", .OverrideParameters, False)
                CsRegistre.SetRegBool(RegRootKey.HKEY_LOCAL_MACHINE, "Win", REG_KEY_ASSIGN_XPARAMETERS, "RemoveZeroValue", .RemoveZeroValue, False)
                ' Saves the combo's position; GetRegValues restores it, although Window_Loaded
                ' later reselects by part type.
                CsRegistre.SetRegDword(RegRootKey.HKEY_LOCAL_MACHINE, "Win", REG_KEY_ASSIGN_XPARAMETERS, "PartTypSelected", Me.CbPartTyp.SelectedIndex, False)
            End With
        End Sub
        ''' <summary>
        ''' Loads every setting, using defaults when a value is absent. The four AssignX flags
        ''' default to True, the three Dword values to 0, and ChooseValue, OverrideParameters and
        ''' RemoveZeroValue to False.
        ''' </summary>
        Private Sub GetRegValues()

            With Me.ObjProperties
                .AssignX_Diameter = CsRegistre.GetRegBool(RegRootKey.HKEY_LOCAL_MACHINE, "Win", REG_KEY_ASSIGN_XPARAMETERS, "AssignX_Diameter", True)
                .AssignX_TypesUnion = CsRegistre.GetRegBool(RegRootKey.HKEY_LOCAL_MACHINE, "Win", REG_KEY_ASSIGN_XPARAMETERS, "AssignX_TypesUnion", True)
                .AssignX_UnionMayBe = CsRegistre.GetRegBool(RegRootKey.HKEY_LOCAL_MACHINE, "Win", REG_KEY_ASSIGN_XPARAMETERS, "AssignX_UnionMayBe", True)
                .AssignX_UnionWith = CsRegistre.GetRegBool(RegRootKey.HKEY_LOCAL_MACHINE, "Win", REG_KEY_ASSIGN_XPARAMETERS, "AssignX_UnionWith", True)
                ' With no associated names, the stored diameter value is used (default "d(x)").
                ' Otherwise the names replace it, joined by semicolons, so {"D1","D2"} gives
                ' "D1;D2".
                If .ListAssociatedParameterName.Count = 0 Then
                    .X_Diameter_Value = CsRegistre.GetRegSZ(RegRootKey.HKEY_LOCAL_MACHINE, "Win", REG_KEY_ASSIGN_XPARAMETERS, "X_Diameter_Value", "d(x)", False)
                Else
                    .X_Diameter_Value = String.Join(";", .ListAssociatedParameterName.ToArray())
                End If
                .X_TypesUnion_Value = CsRegistre.GetRegDword(RegRootKey.HKEY_LOCAL_MACHINE, "Win", REG_KEY_ASSIGN_XPARAMETERS, "X_TypesUnion_Value", 0, False)
                .X_UnionMayBe_Value = CsRegistre.GetRegDword(RegRootKey.HKEY_LOCAL_MACHINE, "Win", REG_KEY_ASSIGN_XPARAMETERS, "X_UnionMayBe_Value", 0, False)
                .X_UnionWith_Value = CsRegistre.GetRegDword(RegRootKey.HKEY_LOCAL_MACHINE, "Win", REG_KEY_ASSIGN_XPARAMETERS, "X_UnionWith_Value", 0, False)

                ' Rebuilt with exactly one item; every other method reads and writes only index 0.
                .Formulas.Clear()
                Dim x_DiameterFormula = CsRegistre.GetRegSZ(RegRootKey.HKEY_LOCAL_MACHINE, "Win", REG_KEY_ASSIGN_XPARAMETERS, "X_Diameter_Formula", "=" & quote & "d(x)" & quote, False)
                ' When names were passed in, the diameter formula becomes the joined names (for
                ' example "D1;D2") and the stored formula is ignored.
                If .ListAssociatedParameterName.Count > 0 Then
                    x_DiameterFormula = .X_Diameter_Value
                End If
                .Formulas.Add(New FormulaItem() With {.X_Diameter_Formula = x_DiameterFormula,
                    .X_TypesUnion_Formula = CsRegistre.GetRegSZ(RegRootKey.HKEY_LOCAL_MACHINE, "Win", REG_KEY_ASSIGN_XPARAMETERS, "X_TypesUnion_Formula", "=0", False),
                    .X_UnionMayBe_Formula = CsRegistre.GetRegSZ(RegRootKey.HKEY_LOCAL_MACHINE, "Win", REG_KEY_ASSIGN_XPARAMETERS, "X_UnionMayBe_Formula", "=0", False),
                    .X_UnionWith_Formula = CsRegistre.GetRegSZ(RegRootKey.HKEY_LOCAL_MACHINE, "Win", REG_KEY_ASSIGN_XPARAMETERS, "X_UnionWith_Formula", "=0", False)})

                ' Copied unformatted here; the constructor's following SetFormulas call strips the
                ' leading "=" and, if enabled, a leading "0+".
                .X_Diameter_Formula = .Formulas(0).X_Diameter_Formula
                .X_TypesUnion_Formula = .Formulas(0).X_TypesUnion_Formula
                .X_UnionMayBe_Formula = .Formulas(0).X_UnionMayBe_Formula
                .X_UnionWith_Formula = .Formulas(0).X_UnionWith_Formula

                .ChooseValue = CsRegistre.GetRegBool(RegRootKey.HKEY_LOCAL_MACHINE, "Win", REG_KEY_ASSIGN_XPARAMETERS, "ChooseValue", False)
                .OverrideParameters = CsRegistre.GetRegBool(RegRootKey.HKEY_LOCAL_MACHINE, "Win", REG_KEY_ASSIGN_XPARAMETERS, "OverrideParameters", False)
                .RemoveZeroValue = CsRegistre.GetRegBool(RegRootKey.HKEY_LOCAL_MACHINE, "Win", REG_KEY_ASSIGN_XPARAMETERS, "RemoveZeroValue", False)
                ' Setting the index raises SelectionChanged, which updates BranchCount.
                Me.CbPartTyp.SelectedIndex = CsRegistre.GetRegDword(RegRootKey.HKEY_LOCAL_MACHINE, "Win", REG_KEY_ASSIGN_XPARAMETERS, "PartTypSelected", 0, False)
            End With

        End Sub

        ''' <summary>
        ''' Leaves DialogResult unset, so ShowDialog returns False. Anything already saved with
        ''' Apply stays in the registry.
        ''' </summary>
        Private Sub BtnCancel_click(sender As Object, e As RoutedEventArgs)
            Close()
        End Sub

        ''' <summary>
        ''' Does not save to the registry; the caller must read ObjProperties. Setting DialogResult
        ''' is only valid when the window was opened with ShowDialog.
        ''' </summary>
        Private Sub BtnOk_click(sender As Object, e As RoutedEventArgs)
            Me.DialogResult = True
            Close()
        End Sub
        ''' <summary>
        ''' Resets only the bound object and the combo; nothing is persisted until Apply.
        ''' </summary>
        Private Sub BtnDefault_click(sender As Object, e As RoutedEventArgs)
            SetDefaultValues()
        End Sub
        ''' <summary>
        ''' The only path that writes settings to the registry.
        ''' </summary>
        Private Sub BtnApply_click(sender As Object, e As RoutedEventArgs)
            SetRegValues()
        End Sub
        Private Sub OnDoubleClick(sender As Object, e As Input.MouseButtonEventArgs)

        End Sub
        ''' <summary>
        ''' Opens the diameter editor modally with the current parameter names, formula and value.
        ''' Replace removes every "=" in the formula, not only a leading one, so "=a=b" becomes
        ''' "ab". On acceptance the raw Formulas(0) entry is updated, the displayed formulas are
        ''' refreshed, and then the value is copied back.
        ''' </summary>
        Private Sub Click_DlgDiameter(sender As Object, e As RoutedEventArgs)
            Dim frmDialog As New X_Diameter
            frmDialog.Owner = Me
            frmDialog.ObjProperties.ListAssociatedParameterName = ObjProperties.ListAssociatedParameterName
            frmDialog.Formula = ObjProperties.X_Diameter_Formula.Replace("=", "")
            frmDialog.Value = ObjProperties.X_Diameter_Value
            frmDialog.InitValues()
            If frmDialog.ShowDialog Then
                ObjProperties.Formulas(0).X_Diameter_Formula = frmDialog.Formula
                SetFormulas()
                ObjProperties.X_Diameter_Value = frmDialog.Value
            End If
            frmDialog = Nothing
        End Sub
        ''' <summary>
        ''' Same round trip as the diameter editor, without passing parameter names.
        ''' </summary>
        Private Sub Click_DlgUnionMayBe(sender As Object, e As RoutedEventArgs)
            Dim frmDialog As New X_UnionMayBe
            frmDialog.Owner = Me
            frmDialog.Formula = ObjProperties.X_UnionMayBe_Formula.Replace("=", "")
            frmDialog.Value = ObjProperties.X_UnionMayBe_Value
            frmDialog.InitValues()
            If frmDialog.ShowDialog Then
                ObjProperties.Formulas(0).X_UnionMayBe_Formula = frmDialog.Formula
                SetFormulas()
                ObjProperties.X_UnionMayBe_Value = frmDialog.Value
            End If
            frmDialog = Nothing
        End Sub
        ''' <summary>
        ''' Same round trip for the union-with formula and its value.
        ''' </summary>
        Private Sub Click_DlgUnionWith(sender As Object, e As RoutedEventArgs)
            Dim frmDialog As New X_UnionWith
            frmDialog.Owner = Me
            frmDialog.Formula = ObjProperties.X_UnionWith_Formula.Replace("=", "")
            frmDialog.Value = ObjProperties.X_UnionWith_Value
            frmDialog.InitValues()
            If frmDialog.ShowDialog() Then
                ObjProperties.Formulas(0).X_UnionWith_Formula = frmDialog.Formula
                SetFormulas()
                ObjProperties.X_UnionWith_Value = frmDialog.Value
            End If
            frmDialog = Nothing
        End Sub
        ''' <summary>
        ''' Same round trip for the types-union formula and its value.
        ''' </summary>
        Private Sub Click_DlgTypesUnion(sender As Object, e As RoutedEventArgs)
            Dim frmDialog As New X_TypesUnion
            frmDialog.Owner = Me
            frmDialog.Formula = ObjProperties.X_TypesUnion_Formula.Replace("=", "")
            frmDialog.Value = ObjProperties.X_TypesUnion_Value
            frmDialog.InitValues()
            If frmDialog.ShowDialog Then
                ObjProperties.Formulas(0).X_TypesUnion_Formula = frmDialog.Formula
                SetFormulas()
                ObjProperties.X_TypesUnion_Value = frmDialog.Value
            End If
            frmDialog = Nothing
        End Sub

        ''' <summary>
        ''' Regenerates all four displayed formulas from Formulas(0). It does nothing when the list
        ''' is missing or empty, so it is safe to call before the list is filled.
        ''' </summary>
        Private Sub SetFormulas()

            With Me.ObjProperties
                If .Formulas Is Nothing Then Return
                If .Formulas.Count <= 0 Then Return

                .X_Diameter_Formula = FormatFormula(.Formulas(0).X_Diameter_Formula)
                .X_UnionMayBe_Formula = FormatFormula(.Formulas(0).X_UnionMayBe_Formula)
                .X_UnionWith_Formula = FormatFormula(.Formulas(0).X_UnionWith_Formula)
                .X_TypesUnion_Formula = FormatFormula(.Formulas(0).X_TypesUnion_Formula)

            End With

        End Sub
        ''' <summary>
        ''' Strips a leading "=" and then, when RemoveZeroValue is set, a leading "0+". For example,
        ''' "=0+d" gives "0+d", or "d" with RemoveZeroValue; "=0" gives "0" because it has no "+";
        ''' "0+a" without "=" gives "a" only with RemoveZeroValue. A Nothing expression throws.
        ''' </summary>
        Private Function FormatFormula(ByVal Expression As String) As String
            Dim value = Expression
            If Expression.StartsWith("="c) Then
                value = Expression.Substring(1)
                If ObjProperties.RemoveZeroValue And value.StartsWith("0" & "+") Then
                    value = value.Substring(2)
                End If
            Else
                If ObjProperties.RemoveZeroValue And Expression.StartsWith("0" & "+") Then
                    value = Expression.Substring(2)
                End If
            End If
            Return value
        End Function

        ''' <summary>
        ''' BranchCount takes the combo's SelectedValue converted to Integer; when nothing is
        ''' selected that value is Nothing, which converts to 0.
        ''' </summary>
        Private Sub CbPartTyp_SelectionChanged(sender As Object, e As SelectionChangedEventArgs)
            Dim cb As ComboBox = sender
            Dim selected_item As FamilyPartTypItem = cb.SelectedItem
            Dim selected_value As Integer = cb.SelectedValue
            ObjProperties.BranchCount = selected_value
        End Sub
        ''' <summary>
        ''' Marks the input handled, which blocks it, unless the trimmed text is all digits. "7"
        ''' passes; "a" or "-" is rejected.
        ''' </summary>
        Private Sub ChpFamilyPartType_PreviewTextInput(sender As Object, e As Input.TextCompositionEventArgs)
            e.Handled = Not System.Text.RegularExpressions.Regex.IsMatch(e.Text.Trim(), "^\d+$")
        End Sub
        ''' <summary>
        ''' Places the window against the owner's right edge, aligned to its top, then selects the
        ''' combo entry matching FamilyPartType. Each index change fires SelectionChanged and
        ''' updates BranchCount. If no entry matches, the index becomes -1 and the selection is
        ''' cleared.
        ''' </summary>
        Private Sub Window_Loaded(sender As Object, e As RoutedEventArgs)

            If Me.Owner IsNot Nothing Then
                Me.Left = Me.Owner.Left + Me.Owner.Width
                Me.Top = Me.Owner.Top
            End If
            CbPartTyp.SelectedIndex = 3
            Dim type = m_ObjProperties.FamilyPartType
            CbPartTyp.SelectedIndex = GetIndex()

            ' Attached after all initial values are set, so loading does not trigger reformatting
            ' through this handler.
            AddHandler m_ObjProperties.PropertyChanged, AddressOf PropertyChanged
        End Sub
        ''' <summary>
        ''' Mirrors the fallbacks in GetRegValues, except that the diameter formula ignores any
        ''' associated parameter names. RemoveZeroValue is set to False before the final SetFormulas
        ''' call, so formatting only strips the leading "=" (="d(x)" is shown as "d(x)" with its
        ''' quotes).
        ''' </summary>
        Private Sub SetDefaultValues()

            With ObjProperties
                .AssignX_Diameter = True
                .AssignX_TypesUnion = True
                .AssignX_UnionMayBe = True
                .AssignX_UnionWith = True
                .X_Diameter_Value = "d(x)"
                .X_TypesUnion_Value = 0
                .X_UnionMayBe_Value = 0
                .X_UnionWith_Value = 0

                .Formulas.Clear()
                .Formulas.Add(New FormulaItem() With {.X_Diameter_Formula = "=" & quote & "d(x)" & quote,
                    .X_TypesUnion_Formula = "=0",
                    .X_UnionMayBe_Formula = "=0",
                    .X_UnionWith_Formula = "=0"})

                .X_Diameter_Formula = .Formulas(0).X_Diameter_Formula
                .X_TypesUnion_Formula = .Formulas(0).X_TypesUnion_Formula
                .X_UnionMayBe_Formula = .Formulas(0).X_UnionMayBe_Formula
                .X_UnionWith_Formula = .Formulas(0).X_UnionWith_Formula
                .ChooseValue = False
                .OverrideParameters = False
                .RemoveZeroValue = False
                CbPartTyp.SelectedIndex = 0
            End With
            SetFormulas()
        End Sub
        ''' <summary>
        ''' Linear search returning the first combo index whose PartTyp equals FamilyPartType,
        ''' compared case-insensitively when both are strings; returns -1 when none matches. Every
        ''' item must be a FamilyPartTypItem, or CType throws.
        ''' </summary>
        Private Function GetIndex() As Integer
            Dim selected = -1
            Dim type = m_ObjProperties.FamilyPartType
            For i = 0 To CbPartTyp.Items.Count - 1
                Dim item = CType(CbPartTyp.Items(i), FamilyPartTypItem)
                If item.PartTyp = type Then
                    selected = i : Exit For
                End If
            Next
            Return selected
        End Function

    End Class
End Namespace
