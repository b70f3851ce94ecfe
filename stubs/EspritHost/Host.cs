// Stand-in for the host program: it does what the host does with add-ins and no more. It sets the
// registry value CurrentPath (the host's install folder, here the folder of this program) that the
// add-ins read, creates the host API stand-in's application, creates each add-in named with
// --addin by its ProgId (or full class name) from the assemblies beside it and connects it, then
// works through the other options in order, and on exit raises BeforeQuit, closes the document
// and disconnects the add-ins.
//
//   EspritHost.exe --addin PROGID [--addin PROGID ...] [--open FILE] [--select KEY ...]
//                  [--pick KEY ...] [--run NAME] [--edit KEY] [--post FILE] [--simulate FILE]
//                  [--rename-tool OLD=NEW] [--delete-tool ID] [--save FILE]
//
//   --open FILE  opens the stand-in's XML document (BeforeCommandRun when a document is open, then
//                AfterDocumentOpen; AfterTemplateOpen for .est)
//   --select KEY the user selects the object with Key KEY (or the CAD feature face with it): it is
//                added to the document's group
//   --pick KEY   queues what the user picks when a command asks (an object's Key)
//   --run NAME   runs the add-in command registered under NAME (a disabled command is not run);
//                while a window that the command opened is still open, the host runs the window
//                message loop, and goes on when it is closed
//   --edit KEY   the user opens the technology editor on the operation with Key KEY, or else on
//                the tool with ID KEY (TechnologyUtility.OnEdit)
//   --post FILE  CL output of every operation to FILE (BeforeCommandRun, then BeforeClfileOutput/AfterClfileOutput)
//   --simulate FILE  simulates every tool (Simulation.OnBegin, then OnSimulateTool per tool) and
//                writes the simulation's tools with their holders to FILE
//   --rename-tool OLD=NEW  the user renames tool OLD to NEW (Tools.OnModify)
//   --delete-tool ID  the user deletes tool ID (Tools.OnDelete)
//   --save FILE  saves the document as FILE
//
// What the add-ins write to the output window goes to standard output. Exit code 1 when an option
// failed.
using System;
using System.Collections.Generic;
using System.IO;
using System.Linq;
using System.Reflection;
using System.Runtime.InteropServices;
using Extensibility;
using Microsoft.Win32;
using Forms = System.Windows.Forms;

namespace EspritHost
{
    public partial class Host
    {
        private static readonly string[] HostKeyNames = { @"Software\Wow6432Node\D.P.Technology\esprit", @"Software\D.P.Technology\esprit" };

        private readonly List<IDTExtensibility2> _addIns = new List<IDTExtensibility2>();

        public Esprit.Application Application { get; } = new Esprit.Application();

        /// <summary>The folder of this program: the add-ins are looked for here, and it is the host's install folder.</summary>
        public static string ProgramFolder => Path.GetDirectoryName(new Uri(typeof(Host).Assembly.CodeBase).LocalPath);

        public static int Main(string[] args) => new Host().Run(args);

        /// <summary>Runs one session: the add-ins first, then the other options in order, then exit.</summary>
        public int Run(string[] args)
        {
            bool ok = true;
            SetInstallFolder();
            for (int i = 0; i + 1 < args.Length; i += 2)
                if (args[i] == "--addin") ok &= ConnectAddIn(args[i + 1]);
            for (int i = 0; i < args.Length; i += 2)
            {
                string option = args[i], value = i + 1 < args.Length ? args[i + 1] : null;
                if (value == null) { Report("missing value for " + option); ok = false; break; }
                try
                {
                    switch (option)
                    {
                        case "--addin": break;
                        case "--open": Open(value); break;
                        case "--select": Select(value); break;
                        case "--pick": Application.QueuePick(value); break;
                        case "--run":
                            var before = Forms.Application.OpenForms.Cast<Forms.Form>().ToList();
                            ok &= RunCommand(value);
                            RunMessageLoop(before);
                            break;
                        case "--edit": EditTechnology(value); break;
                        case "--post": Post(value); break;
                        case "--simulate": Simulate(value); break;
                        case "--rename-tool": RenameTool(value); break;
                        case "--delete-tool": Application.Document.Tools.Remove(value); break;
                        case "--save": Application.Document.SaveAs(value); break;
                        default: Report("unknown option " + option); ok = false; break;
                    }
                }
                catch (Exception ex)
                {
                    Report(option + " " + value + ": " + ex);
                    ok = false;
                }
            }
            Exit();
            return ok ? 0 : 1;
        }

        /// <summary>Sets CurrentPath (both registry views) to this program's folder.</summary>
        public static void SetInstallFolder()
        {
            foreach (var name in HostKeyNames)
                using (var key = Registry.LocalMachine.CreateSubKey(name))
                    key.SetValue("CurrentPath", ProgramFolder);
        }

        /// <summary>Creates the add-in class with this ProgId (or full name) and connects it.</summary>
        public bool ConnectAddIn(string progId)
        {
            var type = FindAddInType(progId);
            if (type == null) { Report("no add-in " + progId + " in " + ProgramFolder); return false; }
            try
            {
                var addIn = (IDTExtensibility2)Activator.CreateInstance(type);
                Array custom = new object[0];
                addIn.OnConnection(Application, ext_ConnectMode.ext_cm_AfterStartup, addIn, ref custom);
                addIn.OnStartupComplete(ref custom);
                _addIns.Add(addIn);
                return true;
            }
            catch (Exception ex)
            {
                Report("add-in " + progId + " failed to connect: " + ex);
                return false;
            }
        }

        /// <summary>Runs the command registered under this name; a disabled command is reported, not run.</summary>
        public bool RunCommand(string name)
        {
            var command = Application.AddIn.FindCommand(name);
            if (command == null) { Report("no command " + name); return false; }
            if (!Application.AddIn.IsCommandEnabled(command)) { Report("command " + name + " is disabled"); return false; }
            Application.AddIn.RunCommand(command);
            return true;
        }

        /// <summary>Runs the window message loop while a visible form that is not one of these (one that
        /// the command opened, e.g. a modeless window) is still open.</summary>
        private static void RunMessageLoop(List<Forms.Form> before)
        {
            Forms.Form form;
            while ((form = Forms.Application.OpenForms.Cast<Forms.Form>().FirstOrDefault(f => f.Visible && !before.Contains(f))) != null)
                Forms.Application.Run(new Forms.ApplicationContext(form));
        }

        /// <summary>Raises BeforeQuit, closes the document and disconnects each add-in (errors are reported).</summary>
        public void Exit()
        {
            Application.Quit();
            foreach (var addIn in _addIns)
            {
                try
                {
                    Array custom = new object[0];
                    addIn.OnDisconnection(ext_DisconnectMode.ext_dm_HostShutdown, ref custom);
                }
                catch (Exception ex)
                {
                    Report(addIn.GetType().FullName + " failed to disconnect: " + ex.Message);
                }
            }
            _addIns.Clear();
        }

        // Looks in the assemblies already loaded first (a test that runs the host in its own process),
        // then in the *.dll files beside this program.
        private static Type FindAddInType(string progId)
        {
            var loaded = AppDomain.CurrentDomain.GetAssemblies().Where(a => !a.IsDynamic).ToList();
            var files = Directory.GetFiles(ProgramFolder, "*.dll").Select(f => (Func<Assembly>)(() => Assembly.LoadFrom(f)));
            foreach (var load in loaded.Select(a => (Func<Assembly>)(() => a)).Concat(files))
            {
                Type[] types;
                try { types = load().GetTypes(); }
                catch (ReflectionTypeLoadException ex) { types = ex.Types.Where(t => t != null).ToArray(); }
                catch (Exception) { continue; }
                foreach (var t in types)
                {
                    try
                    {
                        if (!t.IsClass || t.IsAbstract || !typeof(IDTExtensibility2).IsAssignableFrom(t)) continue;
                        var attribute = t.GetCustomAttribute<ProgIdAttribute>();
                        if (string.Equals(attribute?.Value, progId, StringComparison.OrdinalIgnoreCase) || string.Equals(t.FullName, progId, StringComparison.OrdinalIgnoreCase))
                            return t;
                    }
                    catch (Exception) { }
                }
            }
            return null;
        }

        private static void Report(string message) => Console.Error.WriteLine("EspritHost: " + message);
    }
}
