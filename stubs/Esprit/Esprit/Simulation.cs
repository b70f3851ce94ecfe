// Stand-in for the host API: Esprit.Simulation, the document's NC simulation: its events and
// the custom simulation object that exists while a simulation runs.
namespace Esprit
{
    public delegate void _ISimulationEvents_OnBeginEventHandler();
    public delegate void _ISimulationEvents_OnSimulateToolEventHandler(object Tool);
    public delegate void _ISimulationEvents_OnEndEventHandler();

    public partial class Simulation
    {
        public event _ISimulationEvents_OnBeginEventHandler OnBegin;
        public event _ISimulationEvents_OnSimulateToolEventHandler OnSimulateTool;
        public event _ISimulationEvents_OnEndEventHandler OnEnd;

        /// <summary>The custom simulation object; Nothing while no simulation runs.</summary>
        public object CustomSimulationObject { get; private set; }

        /// <summary>Host side: a simulation starts (with this custom simulation object).</summary>
        public void Begin(object customSimulationObject = null)
        {
            CustomSimulationObject = customSimulationObject ?? new object();
            OnBegin?.Invoke();
        }

        /// <summary>Host side: the simulation changes to this tool.</summary>
        public void SimulateTool(object tool) => OnSimulateTool?.Invoke(tool);

        /// <summary>Host side: the simulation ends.</summary>
        public void End()
        {
            OnEnd?.Invoke();
            CustomSimulationObject = null;
        }
    }
}
