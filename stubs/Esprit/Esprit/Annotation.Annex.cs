// Stand-in for the host API: Esprit.Annotation as the interface IAnnotation.
namespace Esprit
{
    public partial class Annotation : IAnnotation
    {
    }
}
