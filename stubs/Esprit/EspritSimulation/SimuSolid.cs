// Stand-in for the host API: the values every simulation solid keeps (base of SimuFixture, SimuClamp,
// SimuStock, the tool and its holders and shanks).
namespace EspritSimulation
{
    public partial class SimuSolid : ISimuSolid
    {
        public string Key { get; set; } = "";

        public string Name { get => Key; set => Key = value; }

        public int Color { get; set; }

        public bool Enabled { get; set; } = true;

        public bool Visible { get; set; } = true;

        public int Transparency { get; set; }
    }
}
