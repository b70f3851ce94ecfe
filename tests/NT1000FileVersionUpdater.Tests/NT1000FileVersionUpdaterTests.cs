/*
 * Each test writes a small lathe document, runs the host with the NT1000FileVersionUpdater add-in
 * and the given options, and reloads the file named by the last option. On an NT 1000 whose
 * turret-mounted sub-spindle has B and A axes, the expected result is that B becomes W and
 * NT1000.FileVersion "2" appears on both the machine setup and the operation's technology. For a
 * template, the technology is updated only when a later command runs. Other models, and turrets
 * without an A axis, keep their axes and get no version.
 */
using System;
using System.IO;
using System.Linq;
using System.Xml.Linq;
using Xunit;

namespace NT1000FileVersionUpdater.Tests
{
    /// <summary>
    /// The updater run by the host stand-in on a lathe document with a turret-mounted sub-spindle
    /// whose turret has a B and an A axis (or the axes a test gives), and one operation.
    /// </summary>
    public class NT1000FileVersionUpdaterTests
    {
        /// <summary>
        /// The default turret axes: a linear B and a rotational A, both with Uz='1'.
        /// </summary>
        private const string BAndA = "<CustomMachineAxis Label='B' Type='espLinear' Uz='1'/><CustomMachineAxis Label='A' Type='espRotational' Uz='1'/>";

        /// <summary>
        /// The model goes into CustomSettingStr2 beside CustomSettingStr1 'NT'; the extension lets
        /// a test write a template (.est) instead of a plain .xml document.
        /// </summary>
        private static string Write(string model, string extension, string axes = BAndA)
        {
            string document = Path.Combine(Path.GetTempPath(), "NT1000" + Guid.NewGuid().ToString("N") + extension);
            XElement.Parse(
                "<Document MachiningType='espTurn'><LatheMachineSetup CustomSettingStr1='NT' CustomSettingStr2='" + model + "'><Spindles>" +
                "<Spindle Name='Main' Type='espMainSpindle'/><Spindle Name='Sub' Type='espTurretMountedSpindle'><Turret TurretID='2'><CustomTurretDefinition><CustomMachineAxes>" +
                axes + "</CustomMachineAxes></CustomTurretDefinition></Turret></Spindle></Spindles></LatheMachineSetup>" +
                "<Operation Key='1' Name='Rough'><Technology _type='EspritTechnology.Technology'/></Operation></Document>")
                .Save(document);
            return document;
        }

        /// <summary>
        /// The add-in option is put in front of the test's options, and the host must exit with 0.
        /// The last option has to be the path of the final save, because that file is what gets
        /// reloaded.
        /// </summary>
        private static XElement Run(params string[] options)
        {
            Assert.Equal(0, new EspritHost.Host().Run(new[] { "--addin", "NT1000FileVersionUpdater.Connect" }.Concat(options).ToArray()));
            return XElement.Load(options.Last());
        }

        /// <summary>
        /// Labels come back in document order, so the expected arrays compare by position.
        /// </summary>
        private static string[] Axes(XElement document) => document.Descendants("CustomMachineAxis").Select(a => (string)a.Attribute("Label")).ToArray();

        /// <summary>
        /// Gives null when the owner has no CustomProperties element or no NT1000.FileVersion
        /// property, which is what the Assert.Null checks rely on.
        /// </summary>
        private static string FileVersion(XElement owner) =>
            (string)owner.Element("CustomProperties")?.Elements("CustomPropertyClass").FirstOrDefault(p => (string)p.Attribute("Name") == "NT1000.FileVersion")?.Attribute("Value");

        [Fact]
        public void AnNT1000WithATurretMountedSubSpindleIsUpdated()
        {
            string opened = Write("1000", ".xml");
            XElement document = Run("--open", opened, "--save", opened + ".saved.xml");
            // B is renamed to W in place and A is kept, so the order stays W then A.
            Assert.Equal(new[] { "W", "A" }, Axes(document));
            Assert.Equal("2", FileVersion(document.Element("LatheMachineSetup")));
            Assert.Equal("2", FileVersion(document.Element("Operation").Element("Technology")));
        }

        [Fact]
        public void ATemplatesOperationsAreUpdatedWhenTheNextCommandRuns()
        {
            string template = Write("1000", ".est");
            string opened = template + ".opened.xml", posted = template + ".posted.xml";
            // The first save comes straight after opening the template; the post is the next
            // command, and the second save follows it. The technology therefore has no version in
            // the first file but version "2" in the second.
            Run("--open", template, "--save", opened, "--post", template + ".cl.xml", "--save", posted);
            Assert.Null(FileVersion(XElement.Load(opened).Element("Operation").Element("Technology")));
            Assert.Equal("2", FileVersion(XElement.Load(posted).Element("Operation").Element("Technology")));
        }

        [Fact]
        public void ATurretWithoutAnAAxisIsLeftAsItIs()
        {
            // A turret with only a B axis.
            string document = Write("1000", ".xml", "<CustomMachineAxis Label='B' Type='espLinear' Uz='1'/>");
            XElement saved = Run("--open", document, "--save", document + ".saved.xml");
            Assert.Equal(new[] { "B" }, Axes(saved));
            Assert.Null(FileVersion(saved.Element("LatheMachineSetup")));
        }

        [Fact]
        public void AnotherMachineIsLeftAsItIs()
        {
            // Model 2000 with the same B and A axes: nothing may change.
            string document = Write("2000", ".xml");
            XElement saved = Run("--open", document, "--save", document + ".saved.xml");
            Assert.Equal(new[] { "B", "A" }, Axes(saved));
            Assert.Null(FileVersion(saved.Element("LatheMachineSetup")));
            Assert.Null(FileVersion(saved.Element("Operation").Element("Technology")));
        }
    }
}
