// Stand-in for the host API: Esprit.NCOutput, one NC output of a machine setup.
namespace Esprit
{
    public partial class NCOutput
    {
        public string Name { get; set; } = "";
    }
}
