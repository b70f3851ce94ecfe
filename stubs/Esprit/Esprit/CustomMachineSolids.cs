// Stand-in for the host API: Esprit.CustomMachineSolids, a collection of custom machine solids.
using System.Linq;

namespace Esprit
{
    public partial class CustomMachineSolids : EspritCollection<CustomMachineSolid>
    {
        /// <summary>The axes beside these solids (a table's or a steady rest's).</summary>
        internal CustomMachineAxes Axes { get; set; }

        /// <summary>Adds a new solid at the end and returns it.</summary>
        public CustomMachineSolid Add()
        {
            var solid = new CustomMachineSolid();
            Add(solid);
            return solid;
        }

        /// <summary>Adds a solid; one with only an axis label (as the document file is read) goes on the axis of that label.</summary>
        public override void Add(CustomMachineSolid item)
        {
            if (item != null && item.Axis == null && item.AxisLabel != null && Axes != null)
                item.Axis = Axes.FirstOrDefault(a => a.Label == item.AxisLabel);
            base.Add(item);
        }
    }
}
