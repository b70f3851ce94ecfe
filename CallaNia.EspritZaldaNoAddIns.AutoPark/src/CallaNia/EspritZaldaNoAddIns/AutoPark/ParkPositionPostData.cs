/*
 * Abstract base for park-position output data. It holds the CL file value, code and comment flag
 * as data members, plus a machine-model reference that is not serialized. Subclasses use
 * ConversionFactor, millimetres per inch, to derive one unit from the other.
 */
using System.ComponentModel;
using System.Runtime.Serialization;

namespace CallaNia.EspritZaldaNoAddIns.AutoPark {
    [DataContract(Namespace = "http://www.callania.com/xmlns")]
    public abstract class ParkPositionPostData : IMachineToolModelData {

        #region "Constants"

        protected const double ConversionFactor = 25.4;

        #endregion

        #region "Fields"

        private MachineToolModelData _MachineToolModelData;

        private int _CLFileValue;

        private string _Code;

        private bool _DisplayPositionAsComment;

        #endregion

        #region "Protected Constructors"

        protected ParkPositionPostData () {
        }

        #endregion

        #region "Protected Properties"

        /// <summary>
        /// This reference is not a data member, so it is null after deserialization and must be
        /// assigned before a subclass needs its decimal-place counts.
        /// </summary>
        protected internal MachineToolModelData MachineToolModelData {
            get { return _MachineToolModelData; }
            set { _MachineToolModelData = value; }
        }

        #endregion

        #region "Public Properties"


        [DataMember(), DisplayName("CL File Value")]
        public int CLFileValue {

            get {
                return _CLFileValue;
            }
            set {
                _CLFileValue = value;
            }

        }

        [DataMember()]
        public string Code {
            get { return _Code; }
            set { _Code = value; }
        }

        [DataMember(), DisplayName("Display Position As Comment")]
        public bool DisplayPositionAsComment {
            get { return _DisplayPositionAsComment; }
            set { _DisplayPositionAsComment = value; }
        }

        #endregion
    }
}
