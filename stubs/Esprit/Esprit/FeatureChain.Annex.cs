// Stand-in for the host API: a feature's type code.
using System;
using System.Collections.Generic;
using EspritConstants;

namespace Esprit
{
    public partial class FeatureChain
    {
        public override espGraphicObjectType GraphicObjectType { get => espGraphicObjectType.espFeatureChain; set { } }
    
        public int CutSide { get; set; }

        public int MaterialRemoval { get; set; }

        public double Depth { get; set; }

        public double Draft { get; set; }

        public double DraftAngle { get; set; }

        public Point LeadInPoint { get; set; }

        public Point LeadOutPoint { get; set; }

        public double MaxZ { get; set; }

        public double MinZ { get; set; }

        public bool Through { get; set; }
    
        /// <summary>Where the chain starts before it has elements.</summary>
        [NotSaved]
        public Point StartPoint { get; set; }

        /// <summary>Splits the element that the point lies on (the stand-in only splits at element ends: nothing to do).</summary>
        public void Split(Point Point) { }
    }
}
