/*
 * Holds one rotary-table solid: a name, a model file path and a display color, gray by default.
 * ReadXML fills the name and resolves the file name against the folder of the XML document it was
 * read from. Offset merges that file into an Esprit document, moves the new solid model by X, Y,
 * Z, writes it to a timestamped STL file in the temp folder, deletes the merged solid and points
 * FilePath at the STL. Add registers whatever FilePath holds at call time as an embedded solid on
 * the mill setup's custom table, so calling Offset first makes Add use the moved STL.
 */
using System;
using System.Collections.Generic;
using System.Drawing;
using System.IO;
using System.Linq;

using Esprit;
using MS.VB.Utils.XMLUtilities;
using System.Xml;
using System.Windows.Forms;

namespace MS.ESP.Cmds.RotaryTableUtility
{
    public class Solid
    {
        protected string _Name;
        protected string _FilePath;
        protected Color _Color;

        public Solid()
        {
            _Color = Color.Gray;
        }

        public string Name
        {
            get { return _Name; }
            set { _Name = value; }
        }
        public string FilePath
        {
            get { return _FilePath; }
            set { _FilePath = value; }
        }
        public Color Color
        {
            get { return _Color; }
            set { _Color = value; }
        }
        public void ReadXML(ref XmlNode XmlNode)
        {
            string lDir = "";
            string lFileName = "";
            try
            {
                string lAttributeName = "Name";
                XMLReadUtilities.GetAttribute(ref XmlNode, ref lAttributeName, ref _Name, false);

                // BaseURI is the location of the XML document holding this node, so a bare
                // FileName such as "base.stl" is taken relative to that document's folder.
                lDir = Path.GetDirectoryName(new Uri(XmlNode.BaseURI).LocalPath);
                lAttributeName = "FileName";
                XMLReadUtilities.GetAttribute(ref XmlNode, ref lAttributeName, ref lFileName, false);
                _FilePath = Path.Combine(lDir, lFileName);
            }
            catch (Exception ex)
            {

                throw ex;
            }
        }
        public void Offset(ref Esprit.Document Document, double X, double Y, double Z)
        {
            try
            {
                // Keys of solid models present before the merge; afterwards the merged solid is
                // found as the one whose key is absent from this list.
                List<string> lTempKeys = new List<string>();
                foreach (dynamic lTemp in Document.GraphicsCollection)
                {
                    if (lTemp.GraphicObjectType == EspritConstants.espGraphicObjectType.espSolidModel)
                    {
                        lTempKeys.Add(lTemp.Key);
                    }

                }

                // Clears any set already under this name so the new set can take it.
                Document.SelectionSets.Remove(_Name);
                Esprit.SelectionSet lSelectionSet = Document.SelectionSets.Add(_Name);
                Document.MergeFile(_FilePath);
                foreach (dynamic lTemp in Document.GraphicsCollection)
                {
                    if (lTemp.GraphicObjectType == EspritConstants.espGraphicObjectType.espSolidModel)
                    {
                        if (!(lTempKeys.Contains(lTemp.Key)))
                        {
                            lSelectionSet.Add(lTemp);
                            // Only the first new solid model is taken; any further solids in the
                            // merged file stay in the document.
                            break;
                        }
                    }
                }

                lSelectionSet.Translate(X, Y, Z);
                // The set's only member is the solid found above.
                dynamic lGraphic = lSelectionSet[1];

                string lSTLFilePath = Path.Combine(Path.GetTempPath(), "Rotary Tables");

                // Gives a name such as "Base_yyyyMMddHHmmss.stl", so runs made in different
                // seconds write to different files.
                lSTLFilePath = Path.Combine(lSTLFilePath, _Name + "_" + DateTime.Now.ToString("yyyyMMddHHmmss") + ".stl");

                // Group is reduced to just the moved solid before the copy is saved.
                Document.Group.Clear();
                Document.Group.Add(lGraphic);

                try
                {
                    Document.SaveCopyAs(lSTLFilePath);
                }
                catch (Exception ex)
                {

                }

                // Falls back to exporting through a simulation solid when SaveCopyAs threw or
                // wrote no file.
                if (File.Exists(lSTLFilePath) == false)
                {


                    Esprit.Simulation lSimulation = Document.Simulation;
                    lSimulation.AddSolidModel(_Name, EspritConstants.espSimSolidType.espSimSolidPart, lGraphic);
                    lSimulation.Stop();
                    lSimulation.Pause();
                    Esprit.SimulationSolid lSimulationSolid = lSimulation[_Name];
                    lSimulationSolid.SaveToStlFile(lSTLFilePath, true);
                    // Lets pending window messages run before the simulation is stopped and the
                    // solid removed.
                    System.Windows.Forms.Application.DoEvents();
                    lSimulation.Stop();
                    lSimulation.Remove(_Name);
                }

                Document.Group.Clear();
                // Deletes the merged solid and its selection set, leaving only the STL file on
                // disk.
                Document.GraphicsCollection.Remove(((GraphicObject)lGraphic).GraphicsCollectionIndex);
                Document.SelectionSets.Remove(_Name);
                // Add later uses this path as the table solid's STL file.
                _FilePath = lSTLFilePath;
            }
            catch (Exception ex)
            {
                throw ex;
            }
        }
        public void Add(ref Esprit.Document Document, ref Esprit.CustomMachineAxis CustomMachineAxis)
        {
            try
            {
                Esprit.CustomMachineSolid lCustomMachineSolid;
                Esprit.CustomMachineSolids lCustomMachineSolids;
                Esprit.CustomTable lCustomTable = Document.MillMachineSetup.CustomTableDefinition;


                lCustomMachineSolids = lCustomTable.CustomMachineSolids;
                lCustomMachineSolid = lCustomMachineSolids.Add();
                // Converts the color to the OLE integer form, cast to the unsigned type Color
                // takes.
                lCustomMachineSolid.Color = (uint)System.Drawing.ColorTranslator.ToOle(_Color);
                lCustomMachineSolid.DefaultAxis = false;
                lCustomMachineSolid.EmbedFile = true;
                // The "RT_" prefix turns a name such as "Base" into "RT_Base".
                lCustomMachineSolid.Name = "RT_" + _Name;
                lCustomMachineSolid.SpindleLocation = EspritConstants.espSpindleLocationType.espSpindleLocLeft;
                lCustomMachineSolid.StlFileName = _FilePath;
                lCustomMachineSolid.Suppress = false;
                lCustomMachineSolid.Transparency = 0;
                // Ties the new solid to the axis passed in by the caller.
                lCustomMachineSolid.Axis = CustomMachineAxis;
            }
            catch (Exception ex)
            {
                throw ex;
            }
        }

    }
}
