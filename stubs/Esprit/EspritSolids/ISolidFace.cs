// Stand-in for the host API: EspritSolids.ISolidFace (a host interface).
using System;
using System.Collections.Generic;

namespace EspritSolids
{
    public partial interface ISolidFace : ISolidEntity
    {
        SolidBody SolidBody { get; }

        ISolidLoops SolidLoops { get; }

        SolidSurface SolidSurface { get; }

        int Color { get; }

        bool SameSenseAsSurface { get; }

        void FaceLimits(ref double uMin, ref double uMax, ref double vMin, ref double vMax);

        /// <summary>
        /// SolidFace leaves both points unchanged; the host sets box corners.
        /// </summary>
        void Box(EspritGeometryBase.IComMatrix matrix, ref EspritGeometryBase.IComPoint minPoint, ref EspritGeometryBase.IComPoint maxPoint);
    }
}
