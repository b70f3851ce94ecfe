// Stand-in for the host API: the settings of the group display's surface normals.
namespace Esprit
{
    public partial class GroupDisplayNormalsParameters
    {
        /// <summary>OLE colour (0x00BBGGRR).</summary>
        public uint Color { get; set; }

        public int Height { get; set; } = 10;
    }
}
