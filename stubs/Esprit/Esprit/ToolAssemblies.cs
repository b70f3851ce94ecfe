// Stand-in for the host API: where the document's tools are mounted (turret and station by ToolID).
// A tool that is mounted nowhere answers a turret and a station numbered 0.
using System;
using System.Collections.Generic;

namespace Esprit
{
    public partial class ToolAssemblies
    {
        private readonly Dictionary<string, Tuple<Turret, Station>> _mounts = new Dictionary<string, Tuple<Turret, Station>>(StringComparer.OrdinalIgnoreCase);

        public Turret GetTurret(string ToolID) => _mounts.TryGetValue(ToolID, out var m) ? m.Item1 : new Turret();

        public Station GetStation(string ToolID) => _mounts.TryGetValue(ToolID, out var m) ? m.Item2 : new Station();

        /// <summary>Host side: mounts a tool at a station of a turret.</summary>
        public void Mount(string toolID, Turret turret, Station station) => _mounts[toolID] = Tuple.Create(turret, station);
    }
}
