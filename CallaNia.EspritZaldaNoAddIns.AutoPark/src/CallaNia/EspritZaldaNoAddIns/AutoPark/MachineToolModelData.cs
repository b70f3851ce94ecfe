/*
 * Holds identity and reference data for one machine model as a data contract. Serialized members
 * are ordered 0 to 6, and the part number and decimal-place counts are written from their fields.
 * The part number can be set only by the constructor, and a property grid shows it read-only. When
 * no decimal-place count is stored, the count properties return fixed defaults, which
 * park-position conversions use for rounding.
 */
using System;
using System.ComponentModel;
using System.Runtime.InteropServices;
using System.Runtime.Serialization;
using System.Xml.Serialization;
using Path = System.IO.Path;

namespace CallaNia.EspritZaldaNoAddIns.AutoPark {
    [Guid("1BC82B87-EDE4-4409-A437-35D7C730DD99")]
    [DataContract(Namespace = "http://www.callania.com/xmlns")]
    public class MachineToolModelData {

        #region "Constants"

        private const int DefaultInchDecimalPlaces = 3;
        private const int DefaultMetricDecimalPlaces = 0;

        #endregion

        #region "Fields"

        /// <summary>
        /// The part number is serialized from the field because its property has no setter, which a
        /// data-contract property member would need.
        /// </summary>
        [DataMember(Order = 0, Name = "PartNumber")]
        private string _PartNumber;

        private string _SeriesName;

        private int? _ModelNumber;

        private double? _BedLengthMetric;

        private string _Options;

        /// <summary>
        /// With EmitDefaultValue false, a null count is not written. After a round trip the field
        /// stays null, and the getter falls back to the default.
        /// </summary>
        [DataMember(EmitDefaultValue = false, IsRequired = false, Name = "InchDecimalPlaces", Order = 5)]
        private int? _InchDecimalPlaces;

        [DataMember(EmitDefaultValue = false, IsRequired = false, Name = "MetricDecimalPlaces", Order = 6)]
        private int? _MetricDecimalPlaces;

        #endregion

        #region "Constructors"

        /// <summary>
        /// DataContractSerializer does not run constructors, so after deserialization the part
        /// number comes only from the stored field.
        /// </summary>
        public MachineToolModelData (string partNumber) {
            _PartNumber = partNumber;
        }

        #endregion

        #region "Public Properties"

        [Description("This is the unique part number used by DMG ZALDANO to identify the machine.A custom property of the Machine Setup is matched against this value to determine which set of data to use."), DisplayName("Part Number"), ReadOnly(true)]
        public string PartNumber {
            get { return _PartNumber; }
        }

        [DataMember(Order = 1), Description("The Series Name is typically specified in Custom String 1 in the Machine Setup.This is provided for reference only and not used for any identification or comparison."), DisplayName("Series Name")]
        public string SeriesName {
            get { return _SeriesName; }
            set { _SeriesName = value; }
        }

        [DataMember(Order = 2), Description("The Model Number is typically specified in Custom String 2 in the Machine Setup.This is provided for reference only and not used for any identification or comparison."), DisplayName("Model Number")]
        public int? ModelNumber {
            get { return _ModelNumber; }
            set { _ModelNumber = value; }
        }

        [DataMember(Order = 3), Description("The Bed Length is typically specified as part of Custom String 3 in the Machine Setup, along with other Options.This is provided for reference only and not used for any identification or comparison."), DisplayName("Bed Length (Metric)")]
        public double? BedLengthMetric {
            get { return _BedLengthMetric; }
            set { _BedLengthMetric = value; }
        }

        [DataMember(Order = 4), Description("The Options are typically specified as part of Custom String 3 in the Machine Setup, along with the Bed Length.This is provided for reference only and not used for any identification or comparison.")]
        public string Options {
            get { return _Options; }
            set { _Options = value; }
        }

        [XmlIgnore, Description("The number of decimal places to display in Inch position values that have been converted from Metric values."), DisplayName("Inch Decimal Places")]
        public int? InchDecimalPlaces {

            get {
                // For example, a null field returns 3. Setting 4 returns 4, and setting null
                // returns 3 again. The metric count works the same way with 0.
                return _InchDecimalPlaces ?? DefaultInchDecimalPlaces;
            }

            set {
                _InchDecimalPlaces = value;
            }

        }

        [XmlIgnore, Description("The number of decimal places to utilize in Metric position values that have been converted from Inch values."), DisplayName("Metric Decimal Places")]
        public int? MetricDecimalPlaces {

            get {
                return _MetricDecimalPlaces ?? DefaultMetricDecimalPlaces;
            }

            set {
                _MetricDecimalPlaces = value;
            }

        }

        #endregion

    }

}
