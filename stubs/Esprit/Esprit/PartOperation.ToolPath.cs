// Stand-in for the host API: an operation's technology, inserted technologies, work plane matrix
// and tool path.
using System.Collections.Generic;
using EspritTechnology;

namespace Esprit
{
    public partial class PartOperation
    {
        private readonly List<ITechnology> _insertedTechnologies = new List<ITechnology>();

        /// <summary>The operation's technology (the host gives every operation one).</summary>
        public ITechnology Technology { get; set; } = new Technology();

        [NotSaved]
        public ToolPath ToolPath { get; } = new ToolPath();

        /// <summary>The work plane's axes (U, V, W) of the operation.</summary>
        public EspritGeometry.ComMatrix WorkPlaneMatrix { get; set; } = new EspritGeometry.ComMatrix();

        public int InsertTechnologyCount => _insertedTechnologies.Count;

        /// <summary>The inserted technology at a 1-based index.</summary>
        public object InsertTechnologyItem(int Index) => _insertedTechnologies[Index - 1];

        /// <summary>Stand-in side: inserts a technology into the operation.</summary>
        public void InsertTechnology(ITechnology technology) => _insertedTechnologies.Add(technology);
    }
}
