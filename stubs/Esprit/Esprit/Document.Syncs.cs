// Stand-in for the host API: the document's synchronizations.
namespace Esprit
{
    public partial class Document
    {
        private Syncs _syncs;

        [NotSaved]
        public Syncs Syncs => _syncs ?? (_syncs = new Syncs());
    }
}
