// Stand-in for the host API: the code a technology's tool path items carry to the post processor.
namespace EspritTechnology
{
    public partial class Technology
    {
        public int PostCode { get; set; }
    }
}
