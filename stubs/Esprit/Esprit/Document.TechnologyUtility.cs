// Stand-in for the host API: the technology utility of the document (its application's).
namespace Esprit
{
    public partial class Document
    {
        private EspritTechnology.TechnologyUtility _technologyUtility;

        [NotSaved]
        public EspritTechnology.TechnologyUtility TechnologyUtility =>
            Application != null ? Application.TechnologyUtility : _technologyUtility ?? (_technologyUtility = new EspritTechnology.TechnologyUtility());
    }
}
