// Stand-in for the host API: a configured font (as the host's font object offers it).
namespace Esprit
{
    public partial class ConfigurationFont
    {
        public string Name { get; set; } = "Arial";
        public decimal Size { get; set; } = 10;
        public bool Bold { get; set; }
        public bool Italic { get; set; }
        public short Charset { get; set; }
    }
}
