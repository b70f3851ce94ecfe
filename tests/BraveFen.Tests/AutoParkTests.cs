/*
 * Each test writes two Auto Park data files into the host's program folder. It then runs the host
 * with the BraveFen add-in on a temporary document whose machine setup carries a part-number
 * custom property, captures everything the host writes to the console, and checks which file's
 * park data was reported.
 */
using System;
using System.IO;
using System.Xml.Linq;
using Xunit;

namespace BraveFen.Tests
{
    /// <summary>
    /// AutoPark run by the host stand-in: a document opens, and the machine setup's part number
    /// picks one of two data files in the Auto Park folder.
    /// </summary>
    public class AutoParkTests
    {
        /// <summary>
        /// Every element of the data files is in this namespace, while the opened document uses no
        /// namespace.
        /// </summary>
        private static readonly XNamespace X = "http://www.callania.com/xmlns";

        /// <summary>
        /// Builds a data file holding one spindle park position for the given part number; series
        /// NT and model 1000 are fixed, which is why the expected output reads "(NT 1000)".
        /// </summary>
        private static XElement DataFile(string partNumber, string axisLabel, double metric) =>
            new XElement(X + "AutoPark",
                new XElement(X + "MachineToolModelData", new XElement(X + "PartNumber", partNumber), new XElement(X + "SeriesName", "NT"), new XElement(X + "ModelNumber", 1000)),
                new XElement(X + "SpindleParkPositionData", new XElement(X + "CLFileValue", 1), new XElement(X + "Code", "G53"),
                    new XElement(X + "AxisLabel", axisLabel), new XElement(X + "ParkPositionMetric", metric), new XElement(X + "SpindleId", 2)));

        /// <summary>Opens a document whose machine setup has this part number; returns what the host wrote.</summary>
        private static string Open(string partNumber)
        {
            // The two files are written on every call and deleted in the finally block, so no
            // other run sees them; the folder itself is left in place.
            string folder = Path.Combine(EspritHost.Host.ProgramFolder, "USER", "Technology", "Auto Park");
            Directory.CreateDirectory(folder);
            DataFile("TEST-1", "W", 50).Save(Path.Combine(folder, "AutoParkTest1.xml"));
            DataFile("TEST-2", "B", 80).Save(Path.Combine(folder, "AutoParkTest2.xml"));
            // A new GUID per call keeps the document names of separate runs apart.
            string document = Path.Combine(Path.GetTempPath(), "AutoPark" + Guid.NewGuid().ToString("N") + ".xml");
            // The part number sits in a property named ZaldaNo.PartNumber inside the
            // ZaldaNoProperties set of the lathe machine setup; that value picks the data file.
            new XElement("Document", new XAttribute("MachiningType", "espTurn"),
                new XElement("LatheMachineSetup", new XElement("CustomProperties", new XElement("CustomProperties", new XAttribute("Name", "ZaldaNoProperties"),
                    new XElement("Properties", new XElement("CustomPropertyClass", new XAttribute("Name", "ZaldaNo.PartNumber"), new XAttribute("VariableType", "espStringProperty"), new XAttribute("Value", partNumber)))))))
                .Save(document);
            var output = new StringWriter();
            TextWriter console = Console.Out;
            // Console output is redirected so that the host's messages land in the returned
            // string; the finally block restores it even when Run or the assertion throws.
            Console.SetOut(output);
            try { Assert.Equal(0, new EspritHost.Host().Run(new[] { "--addin", "BraveFen.Connect", "--open", document })); }
            finally
            {
                Console.SetOut(console);
                File.Delete(Path.Combine(folder, "AutoParkTest1.xml"));
                File.Delete(Path.Combine(folder, "AutoParkTest2.xml"));
            }
            return output.ToString();
        }

        [Fact]
        public void TheMatchingModelsParkPositionsAreReported()
        {
            string output = Open("TEST-1");
            Assert.Contains("Auto Park: part number TEST-1 (NT 1000): 1 spindle park position(s)", output);
            // 50 mm is reported as 1.969 in because 50 / 25.4 = 1.9685, shown to three places.
            Assert.Contains("Auto Park: spindle 2 W = 1.969 in / 50 mm; CL file value 1, code G53", output);
            Assert.DoesNotContain("spindle 2 B", output);
        }

        [Fact]
        public void APartNumberWithoutDataIsReported()
        {
            // TEST-3 matches neither data file.
            string output = Open("TEST-3");
            Assert.Contains("No Auto Park data for part number TEST-3", output);
            Assert.DoesNotContain("Auto Park: spindle", output);
        }
    }
}
