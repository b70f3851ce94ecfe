// Stand-in for the host API: the document's operations, point features, planes, lathe machine
// setup and simulation.
namespace Esprit
{
    public partial class Document
    {
        private FeaturePtops _featurePtops;
        private Planes _planes;
        private Simulation _simulation;
        private Operations _operations;

        [NotSaved]
        public Operations Operations => _operations ?? (_operations = new Operations(this));

        [NotSaved]
        public FeaturePtops FeaturePtops => _featurePtops ?? (_featurePtops = new FeaturePtops(this));

        [NotSaved]
        public Planes Planes => _planes ?? (_planes = new Planes(this));

        [NotSaved]
        public Simulation Simulation => _simulation ?? (_simulation = new Simulation());

        /// <summary>The machine setup of a lathe document.</summary>
        public LatheMachineSetup LatheMachineSetup { get; set; } = new LatheMachineSetup();

        /// <summary>The machine setup of a mill document.</summary>
        public MillMachineSetup MillMachineSetup { get; set; } = new MillMachineSetup();
    }
}
