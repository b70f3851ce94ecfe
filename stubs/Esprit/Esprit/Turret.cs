// Stand-in for the host API: Esprit.Turret, a turret of a lathe machine setup with its stations.
namespace Esprit
{
    public partial class Turret
    {
        public Stations Stations { get; } = new Stations();
    }
}
