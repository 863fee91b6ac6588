Imports System.Data
Imports System.Drawing
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinGrid
Imports Gravity.Win.Grids.Shared

Namespace Grids
    ''' <summary>
    ''' Needs a real UltraGrid. Binding the DataTable gives the layout a band 0 for
    ''' SetGridAppearance to style.
    ''' </summary>
    Public Class GridAppearanceTests
        ''' <summary>The look 037 asks for, on a grid bound to a table: band 0 and, when asked, the caption.</summary>
        <Fact>
        Public Sub DefaultLookGoesToTheFirstBandOfTheBoundGrid()
            Dim Table As New DataTable("ListProfil")
            Table.Columns.Add("ProfilName") : Table.Columns.Add("TxtFileName")
            Table.Rows.Add("Gaz", "Gaz.txt") : Table.Rows.Add("Eau", "Eau.txt")
            Using Grid As New UltraGrid()
                Grid.DataSource = Table
                ' True asks for the caption look as well. GridDefault fills the band 0 override
                ' checked below.
                Apparence.SetGridAppearance(Grid.DisplayLayout, GridAppearance.GridDefault, True)

                ' The band 0 override holds the header, alternate row, selected row and hot-track
                ' looks. The caption colour sits on the layout itself, not on the band.
                Dim Over As UltraGridOverride = Grid.DisplayLayout.Bands(0).Override
                Assert.Equal(HAlign.Center, Over.HeaderAppearance.TextHAlign)
                Assert.Equal(Color.FromArgb(224, 224, 224), Over.RowAlternateAppearance.BackColor)
                Assert.Equal(Color.FromArgb(0, 192, 0), Over.SelectedRowAppearance.BackColor)
                Assert.Equal(DefaultableBoolean.True, Over.HotTrackRowAppearance.FontData.Bold)
                Assert.Equal(Color.White, Grid.DisplayLayout.CaptionAppearance.ForeColor)
            End Using
        End Sub
    End Class
End Namespace
