/*
 * Reads string resources from .resx files by matching trimmed keys. Load999String opens a given
 * file once and returns only key "999". A shared language reader is opened by InitLibraryA, which
 * sets ModGeneral.ll_HandleA to 1 on success. LoadAString only searches that reader while the flag
 * is 1, and KillLibraryA closes it, so callers should run InitLibraryA first and KillLibraryA when
 * done.
 */
using Microsoft.VisualBasic;
using System.Collections;
using System.Resources;
using System.Windows.Forms;
using Microsoft.VisualBasic.CompilerServices;

namespace MelsaNor
{
    [StandardModule]
    public sealed class modLoadExeRes
    {
        public static ResXResourceReader ResLangfile;

        public static string Load999String(string sFileName)
        {
            // Returns "" when the file is missing or an error occurs, and null when the file
            // exists but has no key "999".
            string Load999String = null;
            string sLoadString1 = null;

            try
            {
                Load999String = "";

                if (ModGeneral.FileExists(sFileName))
                {
                    ResXResourceReader res1 = new ResXResourceReader(sFileName);
                    IDictionaryEnumerator enumDict1 = res1.GetEnumerator();

                    // Entries are scanned in order and the first match wins; keys such as " 999 "
                    // match after trimming.
                    while ((enumDict1.MoveNext()))
                    {
                        DictionaryEntry dictEntry = (DictionaryEntry)(enumDict1.Current);

                        if (Strings.Trim(dictEntry.Key.ToString()) == "999")
                        {
                            sLoadString1 = Conversions.ToString(dictEntry.Value);
                            break;
                        }
                    }

                    Load999String = sLoadString1;
                    res1.Close();
                }

            }
            catch (System.Exception)
            {
            }

            return Load999String;
        }

        public static void InitLibraryA()
        {
            try
            {
                ModGeneral.ll_HandleA = 0;

                // The file name depends on the language id, for example langfile9.resx when
                // szLangid is "9".
                string langSetfile = Application.StartupPath + "\\langfile" + ModGeneral.szLangid + ".resx";

                if (ModGeneral.FileExists(langSetfile))
                {

                    ResLangfile = new ResXResourceReader(langSetfile);

                    ModGeneral.ll_HandleA = 1;
                }

            }
            catch (System.Exception)
            {
                ModGeneral.ll_HandleA = 0;
            }
        }

        public static void KillLibraryA()
        {
            try
            {
                ResLangfile.Close();
                ResLangfile = null;

            }
            catch (System.Exception)
            {
            }
        }

        /// <summary>
        /// Each call scans the whole reader linearly; resource ID 101 matches a key written as
        /// "101" or " 101 ". Returns "" when no language file is loaded or an error occurs, and
        /// null when the key is absent.
        /// </summary>
        public static string LoadAString(int pl_ResID)
        {
            string LoadAString = null;

            string sLoadString1 = null;

            try
            {
                LoadAString = "";

                if (ModGeneral.ll_HandleA == 1)
                {

                    IDictionaryEnumerator enumDict1 = ResLangfile.GetEnumerator();

                    while ((enumDict1.MoveNext()))
                    {
                        DictionaryEntry dictEntry = (DictionaryEntry)(enumDict1.Current);

                        if (Strings.Trim(dictEntry.Key.ToString()) == pl_ResID.ToString())
                        {
                            sLoadString1 = Conversions.ToString(dictEntry.Value);
                            break;
                        }
                    }

                    LoadAString = sLoadString1;
                }
                else
                {
                    LoadAString = "";

                }

            }
            catch (System.Exception)
            {
            }

            return LoadAString;
        }
    }

}
