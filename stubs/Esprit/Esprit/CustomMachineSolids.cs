// Stand-in for the host API: Esprit.CustomMachineSolids, a collection of custom machine solids.
namespace Esprit
{
    public partial class CustomMachineSolids : EspritCollection<CustomMachineSolid>
    {
        /// <summary>Adds a new solid at the end and returns it.</summary>
        public CustomMachineSolid Add()
        {
            var solid = new CustomMachineSolid();
            Add(solid);
            return solid;
        }
    }
}
