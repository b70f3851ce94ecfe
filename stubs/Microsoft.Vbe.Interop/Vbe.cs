// Stand-in for the VBA editor's interop assembly (Microsoft.Vbe.Interop): the editor, its projects,
// their components with code modules, and their references. A plain in-memory model; Export writes
// a component's code to a file and Import reads it back.
using System;
using System.Collections;
using System.Collections.Generic;
using System.IO;
using System.Linq;

namespace Microsoft.Vbe.Interop
{
    public enum vbext_ComponentType
    {
        vbext_ct_StdModule = 1,
        vbext_ct_ClassModule = 2,
        vbext_ct_MSForm = 3,
        vbext_ct_ActiveXDesigner = 11,
        vbext_ct_Document = 100,
    }

    public enum vbext_RefKind
    {
        vbext_rk_TypeLib = 0,
        vbext_rk_Project = 1,
    }

    /// <summary>A list of the editor: 1-based Item by number or name, Count, For Each.</summary>
    public abstract class VbeList<T> : IEnumerable<T> where T : class
    {
        internal readonly List<T> _items = new List<T>();

        protected abstract string NameOf(T item);

        public int Count => _items.Count;

        public T Item(object index)
        {
            if (index is string s)
                return _items.FirstOrDefault(i => string.Equals(NameOf(i), s, StringComparison.OrdinalIgnoreCase))
                    ?? throw new ArgumentException("No item named " + s);
            int n = Convert.ToInt32(index);
            if (n < 1 || n > _items.Count) throw new IndexOutOfRangeException();
            return _items[n - 1];
        }

        public IEnumerator<T> GetEnumerator() => _items.GetEnumerator();

        IEnumerator IEnumerable.GetEnumerator() => GetEnumerator();
    }

    public class VBE
    {
        public VBProjects VBProjects { get; } = new VBProjects();
    }

    public class VBProjects : VbeList<VBProject>
    {
        protected override string NameOf(VBProject item) => item.Name;

        /// <summary>Stand-in side: adds a project to the editor.</summary>
        public VBProject Add(string name, string fileName)
        {
            var p = new VBProject { Name = name, FileName = fileName };
            _items.Add(p);
            return p;
        }
    }

    public class VBProject
    {
        public string Name { get; set; }

        /// <summary>The project's file; empty for a project that was never saved.</summary>
        public string FileName { get; set; }

        public VBComponents VBComponents { get; } = new VBComponents();

        public References References { get; } = new References();
    }

    public class VBComponents : VbeList<VBComponent>
    {
        protected override string NameOf(VBComponent item) => item.Name;

        /// <summary>Reads a file written by VBComponent.Export into a new component.</summary>
        public VBComponent Import(string FileName)
        {
            var ext = Path.GetExtension(FileName).ToLowerInvariant();
            var type = ext == ".cls" ? vbext_ComponentType.vbext_ct_ClassModule
                : ext == ".frm" ? vbext_ComponentType.vbext_ct_MSForm
                : ext == ".dsr" ? vbext_ComponentType.vbext_ct_ActiveXDesigner
                : vbext_ComponentType.vbext_ct_StdModule;
            // The name here comes from the file name; the VBA editor takes an imported component's
            // name from the Attribute VB_Name line in the file.
            var c = new VBComponent { Name = Path.GetFileNameWithoutExtension(FileName), Type = type };
            c.CodeModule.AddFromString(File.ReadAllText(FileName));
            _items.Add(c);
            return c;
        }

    }

    public class VBComponent
    {
        public VBComponent() { CodeModule = new CodeModule(); }

        public string Name { get; set; }

        public vbext_ComponentType Type { get; set; }

        public CodeModule CodeModule { get; }

        /// <summary>Writes the component's code to a file.</summary>
        public void Export(string FileName) => File.WriteAllText(FileName, CodeModule.Lines(1, CodeModule.CountOfLines));
    }

    public class CodeModule
    {
        private readonly List<string> _lines = new List<string>();

        public int CountOfLines => _lines.Count;

        /// <summary>The leading lines before the first procedure (Sub, Function or Property).</summary>
        public int CountOfDeclarationLines
        {
            get
            {
                int i = _lines.FindIndex(l => System.Text.RegularExpressions.Regex.IsMatch(l.TrimStart(),
                    @"^((Public|Private|Friend)\s+)?(Static\s+)?(Sub|Function|Property)\s", System.Text.RegularExpressions.RegexOptions.IgnoreCase));
                return i < 0 ? _lines.Count : i;
            }
        }

        public string Lines(int StartLine, int Count) =>
            string.Join("\r\n", _lines.Skip(StartLine - 1).Take(Math.Max(0, Count)));

        public void AddFromString(string String)
        {
            if (string.IsNullOrEmpty(String)) return;
            // Text is always appended at the end here; the VBA editor inserts it before the
            // module's first procedure and appends only when there is none.
            _lines.AddRange(String.Replace("\r\n", "\n").TrimEnd('\n').Split('\n'));
        }
    }

    public class References : VbeList<Reference>
    {
        protected override string NameOf(Reference item) => item.Name;

        public Reference AddFromGuid(string Guid, int Major, int Minor)
        {
            // Name is set to the GUID and FullPath is left empty; the VBA editor fills both from
            // the registered type library (its name and file path).
            var r = new Reference { Guid = Guid, Major = Major, Minor = Minor, Name = Guid, FullPath = "" };
            _items.Add(r);
            return r;
        }

    }

    public class Reference
    {
        public string Name { get; set; }

        public string Guid { get; set; }

        public int Major { get; set; }

        public int Minor { get; set; }

        public string FullPath { get; set; }

        public vbext_RefKind Type { get; set; }
    }
}
