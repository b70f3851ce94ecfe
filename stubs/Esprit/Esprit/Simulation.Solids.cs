// Stand-in for the host API: the solid models a simulation holds (1-based, or by name) and its
// play controls (the stand-in plays nothing).
using System.Collections.Generic;
using System.Linq;
using EspritConstants;

namespace Esprit
{
    public partial class Simulation
    {
        private readonly List<SimulationSolid> _solids = new List<SimulationSolid>();

        public int Count => _solids.Count;

        /// <summary>The solid by number (1-based) or by name.</summary>
        public SimulationSolid this[object Index] => Index is string name ? _solids.First(s => s.Name == name) : _solids[System.Convert.ToInt32(Index) - 1];

        public void AddSolidModel(string Name, espSimSolidType Type, object GraphicObject)
        {
            _solids.Add(new SimulationSolid { Name = Name, Type = Type, GraphicObject = GraphicObject });
        }

        /// <summary>Removes the solid by number or name.</summary>
        public void Remove(object Index) => _solids.Remove(this[Index]);

        public void Stop() { }

        public void Pause() { }
    }
}
