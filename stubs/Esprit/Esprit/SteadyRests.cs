// Stand-in for the host API: Esprit.SteadyRests, the steady rests of a lathe machine setup.
namespace Esprit
{
    public partial class SteadyRests : EspritCollection<SteadyRest>
    {
        /// <summary>Adds a new steady rest at the end and returns it.</summary>
        public SteadyRest Add()
        {
            var steadyRest = new SteadyRest();
            Add(steadyRest);
            return steadyRest;
        }
    }
}
