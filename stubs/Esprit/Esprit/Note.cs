// Stand-in for the host API: Esprit.Note, one note (line of text) of a Notes object at its position.
namespace Esprit
{
    public partial class Note
    {
        public string Text { get; set; } = "";
        public double X { get; set; }
        public double Y { get; set; }
        public double Z { get; set; }
    }
}
