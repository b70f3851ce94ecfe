// Stand-in for the host API: a note's text under the name the files use.
namespace Esprit
{
    public partial class Note
    {
        [NotSaved]
        public string String { get => Text; set => Text = value; }
    }
}
