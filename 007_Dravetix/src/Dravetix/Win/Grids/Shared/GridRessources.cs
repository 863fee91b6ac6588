#region "Import"

using Infragistics.Shared;
using Infragistics.Win.UltraWinGrid;
#endregion


namespace Gravity.Win.Grids.Shared
{
	/// <summary>
	/// Holds the French text for the grid's built-in strings; nothing here is tied to one grid
	/// instance.
	/// </summary>
	public class GridRessources
    {

        #region "Langages Ressources"

        public static void SetResourceFrench()
        {
            // The customizer is a static member of the library's Resources, so it is the same
            // object on every call.
            ResourceCustomizer ultraWinGridResCust = Infragistics.Win.UltraWinGrid.Resources.Customizer;

            //The text that appears in the row filter dropdown list to indicate
            //that the filter should apply to all the rows
            ultraWinGridResCust.SetCustomizedString("RowFilterDropDownAllItem", "(Tous)");

            //The text that appears in the row filter dropdown list to indicate
            //that the filter should match all of the blank values in the column
            ultraWinGridResCust.SetCustomizedString("RowFilterDropDownBlanksItem", "(Vide)");

            //The text that appears in the row filter dropdown list to indicate
            //that the filter should use a custom condition which can be specified
            //in the dialog spawned by the dropdown
            ultraWinGridResCust.SetCustomizedString("RowFilterDropDownCustomItem", "(Personnalisé)");
            //The text that appears in the row filter dropdown list to indicate that the filter should
            //match rows with values that are equal to value provided
            ultraWinGridResCust.SetCustomizedString("RowFilterDropDownEquals", "(Egal)");

            //The text that appears in the row filter dropdown list to indicate that the filter should
            //match all of the non-empty values in the column
            ultraWinGridResCust.SetCustomizedString("RowFilterDropDownNonBlanksItem", "(NonVide)");

            //The text that appears in the row filter dropdown list to indicate that the filter should
            //match rows with values that are not equal to value provided
            ultraWinGridResCust.SetCustomizedString("RowFilterDropDownNotEquals", "(N'est pas égal à)");

            //The text that appears in the row filter dropdown list to indicate that the filter should
            //match rows with values that are greater than to value provided
            ultraWinGridResCust.SetCustomizedString("RowFilterDropDownGreaterThan", "(Plus grand que)");

            //The text that appears in the row filter dropdown list to indicate that the filter should
            //match rows with values that are greater than or equal to than value provided
            ultraWinGridResCust.SetCustomizedString("RowFilterDropDownGreaterThanOrEqualTo", "(Plus grand ou égal à)");

            //The text that appears in the row filter dropdown list to indicate that the filter should
            //match rows with values that are less than to value provided
            ultraWinGridResCust.SetCustomizedString("RowFilterDropDownLessThan", "(Plus petit que)");

            //The text that appears in the row filter dropdown list to indicate that the filter should
            //match rows with values that are less than or equal to than value provided
            ultraWinGridResCust.SetCustomizedString("RowFilterDropDownLessThanOrEqualTo", "(Plus petit ou égal à)");

            //The text that appears in the row filter dropdown list to indicate that the filter should
            //match rows using a SQL "like" clause
            ultraWinGridResCust.SetCustomizedString("RowFilterDropDownLike", "(Comme)");

            //The text that appears in the row filter dropdown list to indicate that the filter should
            //match rows using a regular expression match clause
            ultraWinGridResCust.SetCustomizedString("RowFilterDropDownMatch", "(Correspond à une expression régulière)");

            //The text that appears in the dialog spawned by the row filter to indicate that the filter should
            //match all of the blank values in the column
            ultraWinGridResCust.SetCustomizedString("RowFilterDialogBlanksItem", "(Blancs)");

            // The text that appears as an operator in the row filter dialog spawned by custom row filters
            ultraWinGridResCust.SetCustomizedString("RowFilterDropDownNotEquals", "(N'est pas égal à)");

            // The text that appears as an operator in the row filter dialog spawned by custom row filters
            ultraWinGridResCust.SetCustomizedString("RowFilterDropDownEquals", "(Egal à)");

            // The text that appears as an operator in the row filter dialog spawned by custom row filters
            ultraWinGridResCust.SetCustomizedString("RowFilterDropDown_Operator_Contains", "(Contient)");

            // The text that appears as an operator in the row filter dialog spawned by custom row filters
            ultraWinGridResCust.SetCustomizedString("RowFilterDropDown_Operator_DoesNotContain", "(Ne contient pas)");

            // The text that appears as an operator in the row filter dialog spawned by custom row filters
            ultraWinGridResCust.SetCustomizedString("RowFilterDropDown_Operator_DoesNotEndWith", "(Ne fini pas avec)");

            // The text that appears as an operator in the row filter dialog spawned by custom row filters
            ultraWinGridResCust.SetCustomizedString("RowFilterDropDown_Operator_DoesNotMatch", "(Ne correspond pas)");

            // The text that appears as an operator in the row filter dialog spawned by custom row filters
            ultraWinGridResCust.SetCustomizedString("RowFilterDropDown_Operator_DoesNotStartWith", "(Ne commence pas avec)");

            // The text that appears as an operator in the row filter dialog spawned by custom row filters
            ultraWinGridResCust.SetCustomizedString("RowFilterDropDown_Operator_StartsWith", "(Commence avec)");

            // The text that appears as an operator in the row filter dialog spawned by custom row filters
            ultraWinGridResCust.SetCustomizedString("RowFilterDropDown_Operator_EndsWith", "(Fini avec)");

            // The text that appears as an operator in the row filter dialog spawned by custom row filters
            ultraWinGridResCust.SetCustomizedString("RowFilterDropDown_Operator_Like", "(Comme)");

            // The text that appears as an operator in the row filter dialog spawned by custom row filters
            ultraWinGridResCust.SetCustomizedString("RowFilterDropDown_Operator_Match", "(Correspond à)");

            // The text that appears as an operator in the row filter dialog spawned by custom row filters
            ultraWinGridResCust.SetCustomizedString("RowFilterDropDown_Operator_NotLike", "(N'est pas comme)");

            // The text that appears in the row filter dialog spawned by the row filter to indicate that logical "And" is used between criteria
            ultraWinGridResCust.SetCustomizedString("RowFilterLogicalOperator_And", "(Et)");

            // The text that appears in the row filter dialog spawned by the row filter to indicate that logical "Or" is used between criteria
            ultraWinGridResCust.SetCustomizedString("RowFilterLogicalOperator_Or", "(Ou)");

            //The text for mouse hover tool tip for the filter clear button
            ultraWinGridResCust.SetCustomizedString("FilterClearButtonToolTip_FilterCell", "Cliquez ici pour effacer les critères de filtre pour {0} .");

            //The text for mouse hover tool tip for the filter clear button when the row filter functionality is on
            ultraWinGridResCust.SetCustomizedString("FilterClearButtonToolTip_RowSelector", "Cliquez ici pour effacer tous les critères de filtrage .");

            //The text that appears in the dialog (row filter dialog) spawned by row filters to indicate Blanks matching
            ultraWinGridResCust.SetCustomizedString("RowFilterDialogBlanksItem", "(Vides)");

            //The text that appears in the dialog (row filter dialog) spawned by row filters to indicate DB NULL matching
            ultraWinGridResCust.SetCustomizedString("RowFilterDialogDBNullItem", "(DBNULL)");

            //The text that appears in the dialog (row filter dialog) spawned by row filters to indicate blank String matching
            ultraWinGridResCust.SetCustomizedString("RowFilterDialogEmptyTextItem", "(Texte vide)");

            //The text that appears in the dialog (row filter dialog) spawned by row filters for the header of the 'operand' column
            ultraWinGridResCust.SetCustomizedString("RowFilterDialogOperandHeaderCaption", "Opérande");

            //The text that appears in the dialog (row filter dialog) spawned by row filters for the header of the 'operator' column
            ultraWinGridResCust.SetCustomizedString("RowFilterDialogOperatorHeaderCaption", "Opérateur");

            //The prefix that appears in the dialog (row filter dialog) spawned by row filters for the title
            ultraWinGridResCust.SetCustomizedString("RowFilterDialogTitlePrefix", "Entrez les critères de filtre pour");

            //Column Chooser

            //The text that appears in the column chooser button to indicate that all bands should be displayed
            ultraWinGridResCust.SetCustomizedString("ColumnChooserAllBandsItem", "Tous");

            //The text for the column chooser button's tool tip
            ultraWinGridResCust.SetCustomizedString("ColumnChooserButtonToolTip", "Cliquez ici pour choisir l'affichage des colonnes");

            //The text that appears in the title bar of the column chooser dialog
            ultraWinGridResCust.SetCustomizedString("ColumnChooserDialogCaption", "Sélectionnez des Colonnes");

            //Data Error Messages

            //The text that appears in the title bar of the delete rows message box box
            ultraWinGridResCust.SetCustomizedString("DeleteRowsMessageTitle", "Suppresion de lignes");

            //The text that appears in the title bar of the delete row message box box
            ultraWinGridResCust.SetCustomizedString("DeleteSingleRowMessageTitle", "Suppresion de ligne");

            //The string that appears in the message box when prompting the
            //user for confirmation to delete multiple rows.
            //This should contain "{0}" where the number of rows to delete should be placed.
            ultraWinGridResCust.SetCustomizedString("DeleteMultipleRowsPrompt", "Vous avez sélectionné {0} lignes pour la suppression. Choisissez Oui pour supprimer les lignes ou Non pour quitter.");

            //The string that appears in the message box when prompting the
            //user for confirmation to delete single row
            ultraWinGridResCust.SetCustomizedString("DeleteSingleRowPrompt", "Vous avez choisi une ligne pour la suppression. Choisissez Oui pour supprimer la ligne ou Non pour quitter.");

            //The string that appears in the message box when the the user tries to
            //update a cell containing a date with a date that is outside the range
            ultraWinGridResCust.SetCustomizedString("DataErrorCellUpdateDateNotInMinMaxRange", "Valeur de données illégale: la valeur de date spécifiée ne correspond pas aux contraintes MinDate et MaxDate");

            //The string that appears in the message box when the the user tries to
            //update a cell containing a required number with an empty value.
            //
            //This should contain "{0}" where the column name should be placed.
            ultraWinGridResCust.SetCustomizedString("DataErrorCellUpdateEmptyValueNotAllowed", "Valeur de cellule vide non autorisée dans la colonne {0}");

            //The string that appears in the message box when the the user tries to
            //update a cell containing an illegal data value
            ultraWinGridResCust.SetCustomizedString("DataErrorCellUpdateInvalidDataValue", "Valeur de données illégale");

            //The string that appears in the message box when the the user tries to
            //update a cell containing an date value with an illegal format
            ultraWinGridResCust.SetCustomizedString("DataErrorCellUpdateInvalidDateFormat", "Format de date illégal");

            //The string that appears in the message box when the the user tries to
            //update a cell containing an value which cannot be converted from one type
            //to another
            //{0} is replaced with original value type
            //{1} is replaced with type to convert to
            ultraWinGridResCust.SetCustomizedString("DataErrorCellUpdateUnableToConvert", "Impossible de convertir de: {0} à {1}");

            //The string that appears in the message box when the the user tries to
            //update a cell containing an illegal data value and the requested type
            //is not known.
            //
            //This should contain "{0}" where the text of the error message should be placed.
            ultraWinGridResCust.SetCustomizedString("DataErrorCellUpdateUnableToUpdateValue", "Impossible de mettre à jour la valeur de données: {0}");

            //The string that appears in the message box when the the user tries to
            //update a row and there was an error updating the data source
            ultraWinGridResCust.SetCustomizedString("DataErrorRowUpdateUnableToUpdateRow", "Impossible de mettre à jour la ligne: {0}");

            //The string that appears in the message box when the the user tries to
            //add a row but there was an error updating the data source
            ultraWinGridResCust.SetCustomizedString("DataErrorRowAddMessage", "Impossible d'ajouter la ligne: {0}");

            //The string that appears in the message box when the the user tries to
            //delete a row but there was an error updating the data source
            ultraWinGridResCust.SetCustomizedString("DataErrorDeleteRowUnableToDelete", "Impossible de supprimer la ligne: {0}");

            //The text that appears in the title bar of the data operation message box
            ultraWinGridResCust.SetCustomizedString("DataErrorMessageTitle", "Erreur de donnée");

            //Common

            //The string that appears in the message box when prompting the
            //user for confirmation to delete multiple rows.
            //This should contain "{0}" where the number of rows to delete should be placed.
            ultraWinGridResCust.SetCustomizedString("DeleteMultipleRowsPrompt", "Vous avez sélectionné {0} lignes pour la suppression. Choisissez Oui pour supprimer les lignes ou Non pour quitter.");

            //The string that appears in the message box when prompting the
            //user for confirmation to delete the only row in the grid.
            ultraWinGridResCust.SetCustomizedString("DeleteSingleRowPrompt", "Vous avez sélectionné 1 ligne pour la suppression. Choisissez Oui pour supprimer la ligne ou Non pour quitter.");
        }
        #endregion


        
    }


}
