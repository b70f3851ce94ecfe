// Stand-in for the host API: Esprit.Operations, the document's operations (a live view over its
// graphics collection) with the CL output events, and the host side of CL output.
using System.Xml.Linq;

namespace Esprit
{
    public delegate void _IOperationsEvents_BeforeClfileOutputEventHandler(object Operation);
    public delegate void _IOperationsEvents_AfterClfileOutputEventHandler(object Operation);

    public partial class Operations : GraphicObjectView<Operation>
    {
        public Operations(Document document) : base(document) { }

        public event _IOperationsEvents_BeforeClfileOutputEventHandler BeforeClfileOutput;
        public event _IOperationsEvents_AfterClfileOutputEventHandler AfterClfileOutput;

        /// <summary>
        /// Host side: CL output. For each operation in order raises BeforeClfileOutput, writes the
        /// operation with its values (its technology and CL codes included) as the document file
        /// writes it, then raises AfterClfileOutput.
        /// </summary>
        public void OutputClfile(string fileName)
        {
            var root = new XElement("Clfile");
            foreach (var op in Items())
            {
                BeforeClfileOutput?.Invoke(op);
                root.Add(XmlModel.ToElement(op, _document));
                AfterClfileOutput?.Invoke(op);
            }
            new XDocument(root).Save(fileName);
        }
    }
}
