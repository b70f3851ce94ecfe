// Stand-in for the host API: the settings of the group display's zebra stripes.
namespace Esprit
{
    public partial class GroupDisplayZebraParameters
    {
        /// <summary>OLE colour (0x00BBGGRR) of the first stripes.</summary>
        public uint Color1 { get; set; }

        /// <summary>OLE colour (0x00BBGGRR) of the second stripes.</summary>
        public uint Color2 { get; set; } = 0xFFFFFF;

        public int Resolution { get; set; } = 10;

        public int StripWidth { get; set; } = 5;
    }
}
