/*
 * Checks that LoadXML drops a program whose ProgramInfo.xml is absent, and that it trims each kept
 * path and ends it with a backslash. It also checks that WriteXML saves only the kept entry, so a
 * second load gives the same list. ModGeneral.CurrDriveLetter is pointed at a temporary folder, so
 * both methods read and write there.
 */
using System.IO;
using Xunit;

namespace MelsaNor.Tests
{
    public class ModXMLTests
    {
        [Fact]
        public void LoadXMLKeepsInstalledProgramsAndWriteXMLWritesThemBack()
        {
            // The drive is a temporary folder; the program folders are named as on Windows.
            string drive = Path.Combine(Path.GetTempPath(), Path.GetRandomFileName());
            Directory.CreateDirectory(drive + ModGeneral.CurrProgFolder.Replace('\\', '/'));
            Directory.CreateDirectory(drive + "/Apps/Here");
            File.WriteAllText(drive + "/Apps/Here/ProgramInfo.xml", "<Info/>");
            string initFile = drive + ModGeneral.CurrProgFolder.Replace('\\', '/') + "/ProgramInit.xml";
            File.WriteAllText(initFile,
                "<?xml version=\"1.0\"?><Programs>" +
                "<Program Name=\"Gone\"><ProgramPath>\\Apps\\Gone</ProgramPath><AutoLaunch>0</AutoLaunch></Program>" +
                "<Program Name=\"Here\"><ProgramPath> \\Apps\\Here </ProgramPath><AutoLaunch>1</AutoLaunch></Program>" +
                "</Programs>");
            ModGeneral.CurrDriveLetter = drive;

            ModXML.LoadXML();
            Assert.Equal(1, ModXML.l_ProgramPos);
            Assert.Equal("Here", ModXML.l_ProgramName[1]);
            // The read value " \Apps\Here " is trimmed and then given its trailing backslash.
            Assert.Equal("\\Apps\\Here\\", ModXML.l_ProgramPath[1]);
            Assert.Equal("1", ModXML.l_ProgramAuto[1]);

            ModXML.WriteXML();
            Assert.DoesNotContain("Gone", File.ReadAllText(initFile));
            ModXML.l_ProgramPos = 0;
            ModXML.LoadXML();
            // Slot 0 is always left null, so the whole array can be compared.
            Assert.Equal(new[] { null, "Here" }, ModXML.l_ProgramName);
            Assert.Equal("1", ModXML.l_ProgramAuto[1]);
        }
    }
}
