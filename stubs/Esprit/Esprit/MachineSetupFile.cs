// Stand-in for the host API: the stand-in's machine setup file, plain XML: an element named after
// the setup's type with its simple values as attributes.
using System.Linq;
using System.Xml.Linq;

namespace Esprit
{
    internal static class MachineSetupFile
    {
        internal static void Save(object setup, string fileName)
        {
            var root = new XElement(setup.GetType().Name);
            foreach (var p in setup.GetType().GetProperties().Where(p => p.CanRead && p.GetIndexParameters().Length == 0))
            {
                var t = p.PropertyType;
                if (!(t.IsPrimitive || t.IsEnum || t == typeof(string))) continue;
                var value = p.GetValue(setup, null);
                if (value != null) root.SetAttributeValue(p.Name, value);
            }
            new XDocument(root).Save(fileName);
        }
    }
}
