/*
 * Loads and saves a list of registered programs in ProgramInit.xml, kept in the program folder on
 * the current drive. LoadXML fills three parallel static arrays that share the index l_ProgramPos,
 * and WriteXML writes those same arrays back in the element shape LoadXML expects. Slot 0 of each
 * array stays empty, so valid entries run from 1 to l_ProgramPos.
 */
using System;
using Microsoft.VisualBasic;
using System.Text;
using System.Windows.Forms;
using System.Xml;
using Microsoft.VisualBasic.CompilerServices;

namespace MelsaNor
{
    [StandardModule]
    public sealed class ModXML
    {
        //Program Info Array
        public static string[] l_ProgramName; //Program Alias Name
        public static string[] l_ProgramPath; //Program Installation Path
        public static string[] l_ProgramAuto; //Program Status Autolaunch or Not
        /// <summary>
        /// Count of stored entries, which is also the highest used index; 0 means the list is
        /// empty.
        /// </summary>
        public static int l_ProgramPos = 0; 

        public static void LoadXML()
        {
            XmlTextReader Xmlreader = null;
            string l_File = ModGeneral.CurrDriveLetter + ModGeneral.CurrProgFolder + "\\ProgramInit.xml";

            // Resetting to one empty slot each time means a missing or unreadable file leaves an
            // empty list rather than stale entries.
            l_ProgramPos = 0;
            l_ProgramName = new string[l_ProgramPos + 1];
            l_ProgramPath = new string[l_ProgramPos + 1];
            l_ProgramAuto = new string[l_ProgramPos + 1];

            if (ModGeneral.FileExists(l_File))
            {

                try
                {

                    Xmlreader = new XmlTextReader(l_File);   
                    Xmlreader.WhitespaceHandling = WhitespaceHandling.None;
                    // The two reads skip past the XML declaration and the Programs root start tag,
                    // so the loop begins just before the first Program element.
                    Xmlreader.Read();
                    Xmlreader.Read();

                    while (!Xmlreader.EOF)
                    {
                        Application.DoEvents();
                        Xmlreader.Read();
                        // Reaching the closing Programs tag, or any other non-start node, ends the
                        // scan.
                        if (!Xmlreader.IsStartElement())
                        {
                            break;
                        }

                        string l_ProgName = Xmlreader.GetAttribute("Name");
                        // Moves from the Program start tag onto its first child; ProgramPath must
                        // come before AutoLaunch, because ReadElementString reads in document
                        // order.
                        Xmlreader.Read();

                        string l_ProgFullPath = Xmlreader.ReadElementString("ProgramPath");
                        string l_ProgAuto = Xmlreader.ReadElementString("AutoLaunch");

                        l_ProgFullPath = Strings.Trim(l_ProgFullPath);

                        // For example, " Apps\Tool " is trimmed and becomes "Apps\Tool\", so the
                        // check below looks for CurrDriveLetter + "Apps\Tool\ProgramInfo.xml".
                        if (Strings.Right(l_ProgFullPath, 1) != "\\")
                             l_ProgFullPath = l_ProgFullPath + "\\";

                        // Entries whose folder has no ProgramInfo.xml are dropped, so they are
                        // also dropped by the next WriteXML.
                        if (ModGeneral.FileExists(ModGeneral.CurrDriveLetter + l_ProgFullPath + "ProgramInfo.xml")) {
                            l_ProgramPos = l_ProgramPos + 1;
                            
                            Array.Resize(ref l_ProgramName, l_ProgramPos + 1);
                            Array.Resize(ref l_ProgramPath, l_ProgramPos + 1);
                            Array.Resize(ref l_ProgramAuto, l_ProgramPos + 1);
                            
                            l_ProgramName[l_ProgramPos] = l_ProgName;
                            l_ProgramPath[l_ProgramPos] = l_ProgFullPath;
                            l_ProgramAuto[l_ProgramPos] = l_ProgAuto;
                        }

                    }
                    
                }
                catch (Exception)
                {
                }

                Xmlreader.Close();
            }

            Application.DoEvents();
        }

        public static void WriteXML()
        {

            // With an empty list the existing file is left untouched.
            if (l_ProgramPos > 0)
            {
                XmlTextWriter myXmlTextWriter = new XmlTextWriter(ModGeneral.CurrDriveLetter + ModGeneral.CurrProgFolder + "\\ProgramInit.xml", new UTF8Encoding());

                myXmlTextWriter.Formatting = Formatting.Indented;
                myXmlTextWriter.Indentation = 4;

                myXmlTextWriter.WriteStartDocument();

                myXmlTextWriter.WriteStartElement("Programs");

                // The loop starts at 1 to skip the unused slot 0.
                for (int i = 1; i <= l_ProgramPos; i++)
                {
                    Application.DoEvents();
                    myXmlTextWriter.WriteStartElement("Program");

                    myXmlTextWriter.WriteAttributeString("Name", l_ProgramName[i]);

                    myXmlTextWriter.WriteElementString("ProgramPath", l_ProgramPath[i]);
                    myXmlTextWriter.WriteElementString("AutoLaunch", l_ProgramAuto[i]);

                    myXmlTextWriter.WriteEndElement();

                }

                myXmlTextWriter.WriteEndDocument();
                myXmlTextWriter.Close();
            }

        }

    }
}
