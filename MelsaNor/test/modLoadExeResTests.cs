/*
 * Writes a real resx language file to the test runner's folder and checks Load999String. It then
 * checks the InitLibraryA, LoadAString and KillLibraryA sequence. A second test checks the
 * empty-string results when the language file is absent.
 */
using System.IO;
using System.Resources;
using System.Windows.Forms;
using Xunit;

namespace MelsaNor.Tests
{
    public class modLoadExeResTests
    {
        private static string WriteLangfile(string langid)
        {
            // The file must be in Application.StartupPath, because InitLibraryA builds its path
            // only from there and szLangid.
            string file = Path.Combine(Application.StartupPath, "langfile" + langid + ".resx");
            using (var writer = new ResXResourceWriter(file))
            {
                writer.AddResource("999", "Testish");
                writer.AddResource("519", "Nothing to shred.");
            }
            return file;
        }

        [Fact]
        public void LanguageFileGivesItsNameAndItsStringsWhileOpen()
        {
            string file = WriteLangfile("7777");
            try
            {
                Assert.Equal("Testish", modLoadExeRes.Load999String(file));

                ModGeneral.szLangid = "7777";
                modLoadExeRes.InitLibraryA();
                Assert.Equal(1, ModGeneral.ll_HandleA);
                Assert.Equal("Nothing to shred.", modLoadExeRes.LoadAString(519));
                modLoadExeRes.KillLibraryA();
                Assert.Null(modLoadExeRes.ResLangfile);
            }
            finally
            {
                // Removes the file even when an assertion fails.
                File.Delete(file);
            }
        }

        [Fact]
        public void WithoutTheLanguageFileStringsAreEmpty()
        {
            Assert.Equal("", modLoadExeRes.Load999String(Path.Combine(Application.StartupPath, "langfile6666.resx")));
            ModGeneral.szLangid = "6666";
            modLoadExeRes.InitLibraryA();
            // With no langfile6666.resx, ll_HandleA stays 0, so LoadAString returns "" rather than
            // null.
            Assert.Equal(0, ModGeneral.ll_HandleA);
            Assert.Equal("", modLoadExeRes.LoadAString(519));
        }
    }
}
