using System;
using Microsoft.VisualBasic;
using Microsoft.VisualBasic.CompilerServices;

namespace MelsaNor
{
    /// <summary>
    /// The part of ModGeneral that the C# files use. The Visual Basic projects see these members
    /// as their own ModGeneral's, so szLangid and ll_HandleA are declared here alone.
    /// </summary>
    [StandardModule]
    public sealed class ModGeneral
    {
        public static string szLangid;
        public static int ll_HandleA;

        // The suite's program folder on the drive this program runs from, as "C:" and
        // "\MelsaNor Programs\MelsaNorProgram\Bin".
        public static string CurrDriveLetter = Strings.Left(AppDomain.CurrentDomain.BaseDirectory, 1) + ":";
        public static string CurrProgFolder = "\\MelsaNor Programs\\MelsaNorProgram\\Bin";

        public static bool FileExists(string FileFullPath)
        {
            return new System.IO.FileInfo(FileFullPath).Exists;
        }
    }
}
