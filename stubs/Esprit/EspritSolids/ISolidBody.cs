// Stand-in for the host API: EspritSolids.ISolidBody (a host interface).
using System;
using System.Collections.Generic;

namespace EspritSolids
{
    public partial interface ISolidBody : ISolidEntity
    {
        int TagFromIdentity(SolidEntityType entityType, int identity);

        ISolidFaces SolidFaces { get; }

        ISolidLoops SolidLoops { get; }

        ISolidEdges SolidEdges { get; }

        ISolidVertices SolidVertices { get; }

        /// <summary>
        /// SolidBody leaves both points unchanged; the host sets box corners.
        /// </summary>
        void Box(EspritGeometryBase.IComMatrix matrix, ref EspritGeometryBase.IComPoint minPoint, ref EspritGeometryBase.IComPoint maxPoint);
    }
}
