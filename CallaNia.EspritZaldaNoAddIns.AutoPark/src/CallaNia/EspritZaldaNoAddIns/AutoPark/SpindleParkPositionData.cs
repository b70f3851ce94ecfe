/*
 * Stores a spindle's park position in inches, millimetres or both. Either property derives a
 * missing unit from the other, rounded to the decimal places of the assigned machine model.
 */
using System;
using System.ComponentModel;
using System.Runtime.InteropServices;
using System.Runtime.Serialization;

namespace CallaNia.EspritZaldaNoAddIns.AutoPark {
    [Guid("33DABEBD-21F8-4D6F-8D65-291C6BE8AC55")]
    [DataContract(Namespace = "http://www.callania.com/xmlns")]
    public class SpindleParkPositionData : ParkPositionPostData {

        #region "Fields"

        private int _SpindleId;

        private string _AxisLabel;

        /// <summary>
        /// Only these fields are serialized, never the property getters, so derived values are
        /// never written back.
        /// </summary>
        [DataMember(Name = "ParkPositionInch")]
        private double? _ParkPositionInch;

        [DataMember(Name = "ParkPositionMetric")]
        private double? _ParkPositionMetric;

        #endregion

        #region "Constructors"

        public SpindleParkPositionData () {
        }

        #endregion

        #region "Public Properties"

        [DataMember(Order = 0), DisplayName("Spindle Id")]
        public int SpindleId {
            get { return _SpindleId; }
            set { _SpindleId = value; }
        }

        [DataMember(), DisplayName("Axis Label")]
        public string AxisLabel {
            get { return _AxisLabel; }
            // The label is stored in upper case. The setter takes a non-null string.
            set { _AxisLabel = value.ToUpper(); }
        }

        [DisplayName("Position Inch")]
        public double? ParkPositionInch {

            get {
                // Inch is derived only when no inch value is stored and a metric value is. For
                // example, 500 mm divided by 25.4 is 19.685039…, which rounds to 19.685 with the
                // default 3 places. When both values are stored, each getter returns its own value
                // unchecked, and when neither is stored it returns null.
                if (_ParkPositionInch == null && _ParkPositionMetric != null) {
                    return Math.Round(_ParkPositionMetric.Value / ConversionFactor, MachineToolModelData.InchDecimalPlaces.Value);
                }
                return _ParkPositionInch;
            }

            set {
                _ParkPositionInch = value;
            }

        }

        [DisplayName("Position Metric")]
        public double? ParkPositionMetric {

            get {
                // For example, 10 in times 25.4 gives 254.0, which rounds to 254 with the default
                // 0 places. The count's .Value cannot fail because its getter falls back to the
                // default.
                if (_ParkPositionMetric == null && _ParkPositionInch != null) {
                    return Math.Round(_ParkPositionInch.Value * ConversionFactor, MachineToolModelData.MetricDecimalPlaces.Value);
                }
                return _ParkPositionMetric;
            }

            set {
                _ParkPositionMetric = value;
            }

        }

        #endregion

    }
}
