// Stand-in for the host program: the user opens the technology editor on an operation's or a
// tool's technology (the --edit option).
using System.Linq;
using EspritConstants;

namespace EspritHost
{
    public partial class Host
    {
        /// <summary>Raises TechnologyUtility.OnEdit for the technology of the operation with this Key,
        /// or else of the tool with this ID.</summary>
        public void EditTechnology(string key)
        {
            var document = Application.Document;
            var item = document.GraphicsCollection.FirstOrDefault(o => o.Key == key);
            object technology = item is Esprit.Operation operation ? operation.Technology
                              : item is Esprit.PartOperation partOperation ? partOperation.Technology
                              : (object)document.Tools[key];
            Application.TechnologyUtility.RaiseOnEdit(technology, espTechEditType.espTechEditModify, out _);
        }
    }
}
