// Stand-in for the host API: EspritSolids.ISolidEdge (a host interface).
using System;
using System.Collections.Generic;

namespace EspritSolids
{
    public partial interface ISolidEdge : ISolidEntity
    {
        SolidBody SolidBody { get; }

        ISolidFaces SolidFaces { get; }

        object EdgeGeometry { get; }

        void Box(EspritGeometryBase.IComMatrix matrix, ref EspritGeometryBase.IComPoint minPoint, ref EspritGeometryBase.IComPoint maxPoint);
    }
}
