// Stand-in for the host API: the application's add-in services (command registration), its
// technology utility and the host side of user picks: keys queued by the host program, consumed by the document's pick methods.
using System;
using System.Collections.Generic;

namespace Esprit
{
    public partial class Application
    {
        private EspritCommands.AddIn _addIn;

        public EspritCommands.AddIn AddIn => _addIn ?? (_addIn = new EspritCommands.AddIn());

        private EspritTechnology.TechnologyUtility _technologyUtility;

        public EspritTechnology.TechnologyUtility TechnologyUtility => _technologyUtility ?? (_technologyUtility = new EspritTechnology.TechnologyUtility());

        /// <summary>Host side: what the user will pick next, in order (object Keys; an empty key cancels).</summary>
        public Queue<string> PickQueue { get; } = new Queue<string>();

        /// <summary>Host side: queues a pick.</summary>
        public void QueuePick(string key) => PickQueue.Enqueue(key);
    }
}
