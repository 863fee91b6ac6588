using System;
using System.Collections.Generic;
using Microsoft.VisualBasic;
using Microsoft.VisualBasic.CompilerServices;

namespace Gravity.Win.InitRegUser.Extension
{
    internal static class StringExtension
    {
        // StringArray : Prends une chaine de caractères comprenant des délimiteurs et les transforme en un tableau de chaine
        public static string[] StringToArray(string Value, string Delimiter)
        {
            string[] ret = new string[0];
            try
            {
                // Null and empty input both give an empty array and skip the Split.
                if ((Value ?? "") != string.Empty)
                    ret = Value.Split(Delimiter.ToCharArray());
            }
            catch (Exception ex)
            {
                // Any exception, such as a null Delimiter, is swallowed and the empty array is
                // returned.
                ProjectData.SetProjectError(ex);
                ProjectData.ClearProjectError();
            }

            return ret;
        }

        // StringList : Prends une chaine de caractères comprenant des délimiteurs et les éclaterz en une série d'items en un objet List
        /// <summary>
        /// Prends une chaine de caractères comprenant des délimiteurs et les éclaterz en une série d'items en un objet List
        /// </summary>
        /// <param name="Value"></param>
        /// <param name="Delimiter"></param>
        /// <returns></returns>
        public static List<string> StringToList(string Value, string Delimiter)
        {
            var ret = new List<string>();
            string[] tab = new string[0];
            try
            {
                // Null or empty Value returns an empty list, never null.
                if ((Value ?? "") != string.Empty)
                {
                    // Splitting is done per character, as in StringToArray. "a,,b" with "," gives
                    // three items, one of them empty.
                    tab = Value.Split(Delimiter.ToCharArray());
                    foreach (var item in tab)
                        ret.Add(item);
                }
            }
            catch (Exception ex)
            {
                // A failure is swallowed. Because the Split runs before any Add, the list comes
                // back empty.
                ProjectData.SetProjectError(ex);
                ProjectData.ClearProjectError();
            }

            return ret;
        }
    }
}
