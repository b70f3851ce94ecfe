// Stand-in for the host API: Esprit.STL_Model as the interface ISTL_Model.
namespace Esprit
{
    public partial class STL_Model : ISTL_Model
    {
    }
}
