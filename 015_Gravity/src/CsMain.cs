/*
 * Console entry point that, when the command line holds "/Install", moves per-user registry
 * settings from older key paths to new ones in three stages: general settings, licence settings
 * and Win entity settings. Each stage runs only if its source key exists under HKEY_CURRENT_USER.
 * It then calls the migration helper, and makes the cleanup call only when that helper reports a
 * change. "/Message" adds a start message box and is passed on to every migration call.
 */
using System;
using System.Linq;
using System.Windows.Forms;
using Gravity.WIN.Common.RegistreUtils;
using Gravity.Win.InitRegUser.Extension;

public class CsMain
{
    public CsMain()
    {
    }
    [STAThread()]
    public static void Main()
    {
        // Visual styles must be turned on before any window is created, here the optional message
        // box.
        Application.EnableVisualStyles();
        Console.WriteLine();
        // These arguments include the executable path and are only printed; the decision below
        // uses the separately parsed parameters.
        string[] args = Environment.GetCommandLineArgs();
        Console.WriteLine("GetCommandLineArgs: {0}", string.Join(", ", args));
        string[] cmdParams = GetCommandLineArgs();
        bool displayMsg = false;
        bool isInstallation = true;
        // With isInstallation fixed at true, the block runs only when one split token equals
        // "/Install" exactly; the match is case-sensitive.
        if (isInstallation == cmdParams.Contains("/Install"))
        {
            displayMsg = cmdParams.Contains("/Message");
            if (displayMsg)
            {
                MessageBox.Show("Start Install GRAVITY", "Install", MessageBoxButtons.OK);
            }
            // Global REG
            string appVersion = "2024";
            string grbRegOldKey = CsRegistre.RegKeyCombine(@"SOFTWARE\Gravity", appVersion);
            string grbRegNewKey = CsRegistre.RegKeyCombine(@"SOFTWARE\SELRILIN\GRAVITY", appVersion);
            bool blnIsModifyReg;
            int lngConvertItemsQty = 0;
            int lngDeleteExtraItemsQty = 0;
            if (CsRegistre.ExistFullKey(RegRootKey.HKEY_CURRENT_USER, grbRegOldKey))
            {
                string[] arrItemsToAvoid;
                // Conversion des clés dans le registre
                arrItemsToAvoid = new string[] { };
                // An empty avoid list lets every item migrate; the deleted and converted counts
                // come back through the ref parameters.
                blnIsModifyReg = CsRegistreApp.MigrateGravityToSelrilin(appVersion, grbRegOldKey, grbRegNewKey, arrItemsToAvoid, ref lngDeleteExtraItemsQty, ref lngConvertItemsQty, displayMsg);
                // The cleanup call runs only when the helper reports that the registry was
                // modified, so a failed or empty migration leaves the old keys.
                if (blnIsModifyReg)
                {
                    // Suppression des anciennes clés dans le registre
                    CsRegistreApp.DeleteOldRegistry("SOFTWARE\\PRINOLOR", "GRAVITY");
                }
            }

            // Global LICENCE
            string grbRegLicOldKey = CsRegistre.RegKeyCombine(@"SOFTWARE\Gravity\Licence", appVersion);
            string grbRegLicNewKey = CsRegistre.RegKeyCombine(@"SOFTWARE\SELRILIN\Licence\GRAVITY", appVersion);
            int lngConvertLicenceItemsQty = 0;
            int lngDeleteExtraLicenceItemsQty = 0;
            if (CsRegistre.ExistFullKey(RegRootKey.HKEY_CURRENT_USER, grbRegLicOldKey))
            {
                string[] arrItemsToAvoid;
                // Clés à ne pas migrer vers le registre globale
                arrItemsToAvoid = new string[] { "EmailRequestCode" };
                // Conversion des clés dans le registre
                blnIsModifyReg = CsRegistreApp.MigrateGravityToSelrilin(appVersion, grbRegLicOldKey, grbRegLicNewKey, arrItemsToAvoid, ref lngDeleteExtraLicenceItemsQty, ref lngConvertLicenceItemsQty, displayMsg);
                if (blnIsModifyReg)
                {
                    // Suppression des anciennes clés dans le registre
                    CsRegistreApp.DeleteOldRegistry(@"SOFTWARE\PRINOLOR\Licence", "GRAVITY");
                }
            }

            // ENTITY
            string strPath = @"SOFTWARE\Gravity\Win";
            string strGlobalPath = @"SOFTWARE\SELRILIN\GRAVITY\Win";
            int lngConvertEntityItemsQty = 0;
            int lngDeleteExtraEntityItemsQty = 0;

            // Vérifier que la clé existe au sein du registre HKEY_CURRENT_USER
            if (CsRegistre.ExistFullKey(RegRootKey.HKEY_CURRENT_USER, strPath))
            {
                string[] arrItemsToAvoid = new string[] { };
                // Conversion des clés dans le registre
                blnIsModifyReg = CsRegistreApp.MigrateGravityToSelrilin(appVersion, strPath, strGlobalPath, arrItemsToAvoid, ref lngDeleteExtraEntityItemsQty, ref lngConvertEntityItemsQty, displayMsg);
                if (blnIsModifyReg)
                {
                    // Suppression des anciennes clés dans le registre
                    CsRegistreApp.DeleteOldRegistry(@"SOFTWARE\Gravity", "Win");
                    return;
                }
            }
        }
    }

    // IMPLEMENTATION DES FONCTIONS SUPPORTS POUR AMELIORER LE DEBUGGAGE
    #region Fonctions supports
    public static string[] GetCommandLineArgs()
    {
        // Interaction.Command gives the arguments after the program name as one string, split here
        // on every single space: a quoted argument with spaces becomes several tokens, doubled
        // spaces give empty entries, and no arguments gives one empty string, so "/Install" is not
        // found.
        return Microsoft.VisualBasic.Interaction.Command().Split(" ".ToCharArray());
    }
    #endregion
}
