Imports System.Windows.Forms
Imports Gravity.Win.Parameter

Namespace WinParameter
    Public Class CFFamilyParameterTests

        ''' <summary>Another table picked in the list goes back to the caller with its formula on OK.</summary>
        <Fact>
        Public Sub OkHandsBackTheTablePickedInTheList()
            Using Dialog As New CFFamilyParameter("2098")
                Dialog.TableDim_list = New List(Of String) From {"Acier", "Cuivre"}
                Dialog.TableDim_Value = "Acier"
                ' The expression holds the same table name wrapped in double quotes.
                Dialog.TableDim_Expression = """Acier"""
                Dialog.Show()
                ' DoEvents processes pending window messages, so the shown form is ready before
                ' its controls are used.
                Application.DoEvents()

                ' Find with True searches nested controls; index 1 picks Cuivre.
                CType(Dialog.Controls.Find("Lbx_TableDim", True)(0), ListBox).SelectedIndex = 1
                Dialog.AcceptButton.PerformClick()

                Assert.Equal(DialogResult.OK, Dialog.DialogResult)
                Assert.Equal("Cuivre", Dialog.TableDim_Value)
                ' The expression is rebuilt from the new choice, again wrapped in double quotes.
                Assert.Equal("""Cuivre""", Dialog.TableDim_Expression)
            End Using
        End Sub

    End Class
End Namespace
