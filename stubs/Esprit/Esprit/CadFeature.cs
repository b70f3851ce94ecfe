// Stand-in for the host API: Esprit.CadFeature (a host object), a feature taken from a CAD model
// (its solid faces, saved with it so that the user can select one by its Key).
using System;
using System.Collections.Generic;

namespace Esprit
{
    public partial class CadFeature : GraphicObject
    {
        /// <summary>The solid faces the feature was made from.</summary>
        public EspritSolids.ISolidFaces Faces { get; } = new EspritSolids.SolidFaces();
    }
}
