// Stand-in for the host API: writing an STL model to a file. The stand-in keeps no facets, so the
// file is an empty ASCII solid named after the model.
namespace Esprit
{
    public partial class STL_Model
    {
        public void Export(string fileName)
        {
            System.IO.File.WriteAllText(fileName, "solid " + Key + "\nendsolid " + Key + "\n");
        }
    }
}
