// Stand-in for the host API: adding a note to a Notes object.
namespace Esprit
{
    public partial class Notes
    {
        /// <summary>Adds an empty note and returns it.</summary>
        public Note Add()
        {
            var note = new Note();
            Items.Add(note);
            return note;
        }
    }
}
