// Stand-in for the host API: the configuration the library reads: language, approximation
// tolerance, file folders, picture size and the default display attributes of each kind of object.
using System;
using EspritConstants;

namespace Esprit
{
    public partial class Configuration
    {
        public espLanguage Language { get; set; } = espLanguage.espEnglish;

        public double ApproximationTolerance { get; set; } = 0.001;

        /// <summary>Whether new objects take the configured default attributes.</summary>
        public bool UseDefaultAttributes { get; set; }

        /// <summary>The folder the host keeps files of the given kind in (under the temp folder here).</summary>
        public string GetFileDirectory(espFileType FileType, espFileLocationType LocationType = espFileLocationType.espFileLocationActive)
        {
            // Nothing is created on disk: the path only joins the temp folder, CamHost, and then
            // AllUsers for espFileLocateAllUsers or User for every other location type, including
            // the default espFileLocationActive.
            string root = System.IO.Path.Combine(System.IO.Path.GetTempPath(), "CamHost", LocationType == espFileLocationType.espFileLocateAllUsers ? "AllUsers" : "User");
            // The last folder is the file type's enum member name, so each file type gets its own
            // subfolder under that root.
            return System.IO.Path.Combine(root, FileType.ToString());
        }

        public BmpFile BmpFile { get; } = new BmpFile();

        public ConfigurationAnnotation ConfigurationAnnotation { get; } = new ConfigurationAnnotation();
        public ConfigurationDimension ConfigurationDimension { get; } = new ConfigurationDimension();
        public ConfigurationHatch ConfigurationHatch { get; } = new ConfigurationHatch();
        public ConfigurationLeader ConfigurationLeader { get; } = new ConfigurationLeader();

        public ConfigurationAttributes ConfigurationArcs { get; } = new ConfigurationAttributes();
        public ConfigurationAttributes ConfigurationCircles { get; } = new ConfigurationAttributes();
        public ConfigurationAttributes ConfigurationCurves { get; } = new ConfigurationAttributes();
        public ConfigurationAttributes ConfigurationDimensions { get; } = new ConfigurationAttributes();
        public ConfigurationAttributes ConfigurationFeatureChains { get; } = new ConfigurationAttributes();
        public ConfigurationAttributes ConfigurationFeaturePtops { get; } = new ConfigurationAttributes();
        public ConfigurationAttributes ConfigurationLines { get; } = new ConfigurationAttributes();
        public ConfigurationAttributes ConfigurationNotes { get; } = new ConfigurationAttributes();
        public ConfigurationAttributes ConfigurationOperations { get; } = new ConfigurationAttributes();
        public ConfigurationAttributes ConfigurationPoints { get; } = new ConfigurationAttributes();
        public ConfigurationAttributes ConfigurationSegments { get; } = new ConfigurationAttributes();
        public ConfigurationAttributes ConfigurationSolidModel { get; } = new ConfigurationAttributes();
        public ConfigurationAttributes ConfigurationSTL_Model { get; } = new ConfigurationAttributes();
        public ConfigurationAttributes ConfigurationSurfaceGeometry { get; } = new ConfigurationAttributes();
        public ConfigurationAttributes ConfigurationSurfaces { get; } = new ConfigurationAttributes();
        public ConfigurationAttributes ConfigurationTurningFeatureChainGroove { get; } = new ConfigurationAttributes();
        public ConfigurationAttributes ConfigurationTurningFeatureChainProfile { get; } = new ConfigurationAttributes();
    
        public double ApproximationTangencyDeviation { get; set; } = 0.1;
    }
}
