using Infragistics.Win;
using Infragistics.Win.UltraWinGrid;
using System.Drawing;

namespace Gravity.Win.Grids.Shared
{
/// <summary>
/// Look named by callers of SetGridAppearance(Layout, ..., SetCaptionAppearance); its value is the
/// index of the band that gets the look (GridDefault: the first band).
/// </summary>
public enum GridAppearance
{
    GridDefault = 0
}

/// <summary>
/// Static helpers that apply one shared look to a grid band and, optionally, to the layout caption;
/// every call overwrites the same override settings, so calling it again is harmless.
/// </summary>
public class Apparence
{
    #region "Method"
    /// <summary>
    /// Méthode permettant d'afficher les lignes avec du style (Grille)
    /// </summary>
    /// <param name="GridBand">Bande de la grille</param>
    public static void SetGridAppearance(UltraGridBand GridBand)
    {
        // All settings go through the band's Override, so they apply to every row of this band
        // only, not to other bands of the same layout.
        var OverrideProp = GridBand.Override;
        //*******************************************************************
        // Alignement des titres des colonnes au centre
        //*******************************************************************
        OverrideProp.HeaderAppearance.TextHAlign = HAlign.Center;
        //*******************************************************************
        // Couleurs des colonnes (Ligne Alterné)
        //*******************************************************************
        OverrideProp.RowAlternateAppearance.BackColor = Color.FromArgb(224, 224, 224);
        //*******************************************************************
        // Style Réactif des lignes
        //*******************************************************************
        AppearanceBase ActiveRowProp = OverrideProp.ActiveRowAppearance;
        ActiveRowProp.BackColor = Color.FromArgb(64, 64, 64);
        ActiveRowProp.BackColor2 = Color.Silver;
        // The gradient style is cast from a raw number rather than named, so changing the number
        // changes the gradient in a way the code does not spell out.
        ActiveRowProp.BackGradientStyle = (GradientStyle)14;
        ActiveRowProp.ForeColor = Color.White;
        ActiveRowProp.BorderColor = Color.Red;
        // Default leaves boldness to the inherited appearance, while the hot-tracked row below
        // forces bold.
        ActiveRowProp.FontData.Bold = DefaultableBoolean.Default;
        //*******************************************************************
        // Selection Style des lignes
        //*******************************************************************
        AppearanceBase SelectedRowProp = OverrideProp.SelectedRowAppearance;
        SelectedRowProp.BackColor = Color.FromArgb(0, 192, 0);
        SelectedRowProp.ForeColor = Color.White;
        //*******************************************************************
        // Selection Style des cellules
        // (Quand on passe d'une cellule à l'autre)
        //*******************************************************************
        AppearanceBase HotTrackRowProp = OverrideProp.HotTrackRowAppearance;
        HotTrackRowProp.BackColor = Color.FromArgb(64, 64, 64);
        HotTrackRowProp.BackColor2 = Color.Gray;
        HotTrackRowProp.ForeColor = Color.White;
        HotTrackRowProp.FontData.Bold = DefaultableBoolean.True;
        // This number differs from the active-row gradient, so the hot-tracked row and the active
        // row are drawn differently even though they share the dark start colour.
        HotTrackRowProp.BackGradientStyle = (GradientStyle)13;
        HotTrackRowProp.BorderColor = Color.Red;
    }

    /// <summary>
    /// Méthode permettant d'afficher les lignes avec du style (Grille et l'entête de la grille)
    /// </summary>
    /// <param name="Layout">Bande de la grille</param>
    public static void SetGridAppearance(UltraGridLayout Layout, int IndexBand, bool SetCaptionAppearance)
    {
        // IndexBand must be a valid band index, or the Bands indexer throws before any caption
        // styling happens.
        SetGridAppearance(Layout.Bands[IndexBand]);
        if (SetCaptionAppearance)
        {
            // The caption appearance belongs to the whole layout, so the last call with
            // SetCaptionAppearance true sets it for all bands.
            AppearanceBase CaptionProp = Layout.CaptionAppearance;
            CaptionProp.BackColor = Color.FromArgb(64, 64, 64);
            CaptionProp.BackColor2 = Color.Gray;
            CaptionProp.BackGradientStyle = (GradientStyle)13;
            CaptionProp.ForeColor = Color.White;
        }
    }
    #endregion
}
}
