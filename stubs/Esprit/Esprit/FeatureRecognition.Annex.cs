// Stand-in for the host API: feature recognition (recognition on solids is the host's: the stand-in finds nothing).
using System;
using System.Collections.Generic;
using EspritConstants;

namespace Esprit
{
    public partial class FeatureRecognition
    {
        public object[] CreateTurningProfile(object SelectionSet, Plane Plane, espTurningProfileType ProfileType, espGraphicObjectReturnType ReturnType, espTurningProfileLocationType LocationType, double Tolerance, double StockTolerance, double TangencyDeviation) => new object[0];

        public object[] CreateSurfaceCurveByParametric(object FaceOrSurface, espCurveFromSurfaceType CurveType, espParametricCuttingDirection Direction, double Percent, EspritComBase.ComFaults Faults) => new object[0];

        public bool TryGetMinimumDistance(EspritSolids.MinimumDistanceData Data) => false;
    }
}
