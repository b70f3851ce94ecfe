using System;
using System.Collections.Generic;
using System.Diagnostics;
using System.Globalization;
using System.IO;
using System.Runtime.Serialization;
using System.Xml;
using CallaNia.AnnexLibraries.EspritAnnex;
using CallaNia.ZaldaNoApplications;

namespace CallaNia.EspritZaldaNoAddIns.AutoPark {
    /// <summary>
    /// The add-in's work. The machine setup's ZaldaNo.PartNumber picks the Auto Park data file of
    /// that machine tool model in the data folder; its spindle park positions are read, linked to
    /// their model, and reported on the output window.
    /// </summary>
    /// <remarks>
    /// A data file (*.xml in the Auto Park folder) holds one model: a root element that holds the
    /// model's MachineToolModelData and then one SpindleParkPositionData per park position, each
    /// as the DataContractSerializer writes it (namespace http://www.callania.com/xmlns).
    /// </remarks>
    internal static class Main {

        #region "Fields"

        /// <summary>
        /// The Auto Park folder, set when the add-in connects (also when it does not exist).
        /// </summary>
        internal static string dataFolder;

        internal static Esprit.Document activeDocument;

        internal static Esprit.LatheMachineSetup latheMachineSetup;

        internal static Esprit.GraphicsCollection graphicsCollection;

        private static readonly DataContractSerializer _ModelSerializer = new DataContractSerializer(typeof(MachineToolModelData));

        private static readonly DataContractSerializer _PositionSerializer = new DataContractSerializer(typeof(SpindleParkPositionData));

        #endregion

        #region "Methods"

        /// <summary>
        /// Reads the park positions of the model whose PartNumber is the machine setup's part number
        /// and reports them. False (and a warning) when the setup has no part number or no data file
        /// matches it.
        /// </summary>
        internal static bool TryGetMachineToolParkPositions () {
            graphicsCollection = activeDocument.GraphicsCollection;
            string partNumber = null;
            if (!ZaldaNoProperties.TryGetZaldaNoProperties(latheMachineSetup.CustomProperties, ref partNumber)) {
                OutputWindowUtilities.WriteTrace(activeDocument.Application, TraceLevel.Warning, "The machine setup has no " + ZaldaNoProperties.PartNumberPropertyName + ".");
                return false;
            }
            MachineToolModelData machineToolModelData = null;
            var parkPositions = new List<SpindleParkPositionData>();
            if (Directory.Exists(dataFolder)) {
                foreach (string fileName in Directory.GetFiles(dataFolder, "*.xml")) {
                    if (_TryReadMachineToolModelData(fileName, partNumber, ref machineToolModelData, parkPositions)) {
                        break;
                    }
                }
            }
            if (machineToolModelData == null) {
                OutputWindowUtilities.WriteTrace(activeDocument.Application, TraceLevel.Warning, String.Format("No Auto Park data for part number {0} in {1}.", partNumber, dataFolder));
                return false;
            }
            OutputWindowUtilities.WriteLine(String.Format(CultureInfo.InvariantCulture, "Auto Park: part number {0} ({1} {2}): {3} spindle park position(s)", machineToolModelData.PartNumber, machineToolModelData.SeriesName, machineToolModelData.ModelNumber, parkPositions.Count));
            foreach (SpindleParkPositionData parkPosition in parkPositions) {
                OutputWindowUtilities.WriteLine(String.Format(CultureInfo.InvariantCulture, "Auto Park: spindle {0} {1} = {2} in / {3} mm; CL file value {4}, code {5}", parkPosition.SpindleId, parkPosition.AxisLabel, parkPosition.ParkPositionInch, parkPosition.ParkPositionMetric, parkPosition.CLFileValue, parkPosition.Code));
            }
            return true;
        }

        /// <summary>
        /// Reads the model of one data file; when its PartNumber is the one asked for, reads its park
        /// positions too, links each to the model, and returns true.
        /// </summary>
        private static bool _TryReadMachineToolModelData (string fileName, string partNumber, ref MachineToolModelData returnMachineToolModelData, List<SpindleParkPositionData> returnParkPositions) {
            using (XmlReader reader = XmlReader.Create(fileName)) {
                reader.MoveToContent();
                reader.ReadStartElement();
                reader.MoveToContent();
                var machineToolModelData = (MachineToolModelData)_ModelSerializer.ReadObject(reader);
                if (machineToolModelData.PartNumber != partNumber) {
                    return false;
                }
                while (reader.MoveToContent() == XmlNodeType.Element) {
                    var parkPosition = (SpindleParkPositionData)_PositionSerializer.ReadObject(reader);
                    parkPosition.MachineToolModelData = machineToolModelData;
                    returnParkPositions.Add(parkPosition);
                }
                returnMachineToolModelData = machineToolModelData;
                return true;
            }
        }

        #endregion

    }
}
