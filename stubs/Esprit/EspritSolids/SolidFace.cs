// Stand-in for the host API: EspritSolids.SolidFace (a host object).
using System;
using System.Collections.Generic;

namespace EspritSolids
{
    public partial class SolidFace : SolidEntity, ISolidFace
    {
        public SolidFace() { Type = SolidEntityType.igSolidFace; }

        /// <summary>Stand-in side: the face's Key in the document file (the host's --select finds the face by it).</summary>
        public string Key { get; set; }

        public SolidBody SolidBody { get; set; }

        public ISolidLoops SolidLoops { get; } = new SolidLoops();

        public SolidSurface SolidSurface { get; set; } = new SolidSurface();

        public bool SameSenseAsSurface { get; set; } = true;

        /// <summary>The face's parameter ranges (kept as set; 0..1 by default).</summary>
        public double[] Limits { get; set; } = { 0, 1, 0, 1 };

        public void FaceLimits(ref double uMin, ref double uMax, ref double vMin, ref double vMax)
        {
            uMin = Limits[0]; uMax = Limits[1]; vMin = Limits[2]; vMax = Limits[3];
        }

        /// <summary>The box of a face is solid modelling: the points passed in stay as they are.</summary>
        public void Box(EspritGeometryBase.IComMatrix matrix, ref EspritGeometryBase.IComPoint minPoint, ref EspritGeometryBase.IComPoint maxPoint) { }
    }
}
