// Stand-in for the host API: Esprit.CustomMachineAxes, a collection of custom machine axes.
namespace Esprit
{
    public partial class CustomMachineAxes : EspritCollection<CustomMachineAxis>
    {
        /// <summary>Adds a new axis at the end and returns it.</summary>
        public CustomMachineAxis Add()
        {
            var axis = new CustomMachineAxis();
            Add(axis);
            return axis;
        }
    }
}
