/*
 * Reads and writes a named custom property group on an ESPRIT machine setup's custom properties.
 * The group holds a part-number string, a revision-version string and a revision-number integer.
 * The write method creates the group and each property as needed or updates existing ones. The
 * read overloads reset their string outputs, look the group up, and succeed only when every value
 * they require is present and non-empty.
 */
using CallaNia.AnnexLibraries.EspritAnnex;
using System;
using System.Runtime.InteropServices;

namespace CallaNia.ZaldaNoApplications {

    [Guid("CD6CE02C-7217-468B-B93F-DF6E1E0F62E4")]
    public class ZaldaNoProperties {
        /// <summary>
        /// The name of the ZaldaNoProperties custom properties to find or add.
        /// </summary>
        public const string ZaldaNoCustomPropertiesName = "ZaldaNoProperties";

        /// <summary>
        /// The name of the PartNumber custom property to find or add.
        /// </summary>
        public const string PartNumberPropertyName = "ZaldaNo.PartNumber";

        /// <summary>
        /// The name of the RevisionVersion custom property to find or add.
        /// </summary>
        public const string RevisionVersionPropertyName = "ZaldaNo.RevisionVersion";

        /// <summary>
        /// The name of the RevisionNumber custom property to find or add.
        /// </summary>
        public const string RevisionNumberPropertyName = "ZaldaNo.RevisionNumber";

        /// <summary>
        /// Returns whether the machine setup holds the custom property group named by
        /// ZaldaNoCustomPropertiesName; when it does, the group is passed back through the ref
        /// argument.
        /// </summary>
        public static bool HasZaldaNoProperties (EspritProperties.CustomProperties machineSetupCustomProperties, [Optional, DefaultParameterValue(null)] ref EspritProperties.CustomProperties returnZaldaNoProperties) {
            return CustomPropertyUtilities.HasCustomProperties(machineSetupCustomProperties, ZaldaNoCustomPropertiesName, ref returnZaldaNoProperties);
        }

        /// <summary>
        /// The part number is always written. The revision version is written only when non-empty,
        /// and the revision number only when given, so omitting them leaves existing values
        /// unchanged. For example, a first call with just "X" adds the group and the part number. A
        /// later call with revisionNumber 2 updates the part number and adds the integer.
        /// </summary>
        public static void SetZaldaNoProperties (EspritProperties.CustomProperties machineSetupCustomProperties, string partNumber, string revisionVersion = null, int? revisionNumber = null) {
            EspritProperties.CustomProperties zaldaNoCustomProperties = null;
            if (!HasZaldaNoProperties(machineSetupCustomProperties, ref zaldaNoCustomProperties)) {
                zaldaNoCustomProperties = CustomPropertyUtilities.AddCustomProperties(machineSetupCustomProperties, ZaldaNoCustomPropertiesName);
            }
            var customProperty = default(EspritProperties.CustomProperty);
            // One customProperty variable is reused across the three lookups. Each Has call
            // receives it by reference, and an Add call replaces it.
            if (!CustomPropertyUtilities.HasCustomString(zaldaNoCustomProperties, PartNumberPropertyName, ref customProperty)) {
                customProperty = CustomPropertyUtilities.AddCustomString(zaldaNoCustomProperties, PartNumberPropertyName, partNumber);
            }
            else {
                customProperty.Value = partNumber;
            }
            if (!String.IsNullOrEmpty(revisionVersion)) {
                if (!CustomPropertyUtilities.HasCustomString(zaldaNoCustomProperties, RevisionVersionPropertyName, ref customProperty)) {
                    customProperty = CustomPropertyUtilities.AddCustomString(zaldaNoCustomProperties, RevisionVersionPropertyName, revisionVersion);
                }
                else {
                    customProperty.Value = revisionVersion;
                }
            }
            if (revisionNumber != null) {
                if (!CustomPropertyUtilities.HasCustomInt32(zaldaNoCustomProperties, RevisionNumberPropertyName, ref customProperty)) {
                    customProperty = CustomPropertyUtilities.AddCustomInt32(zaldaNoCustomProperties, RevisionNumberPropertyName, (int)revisionNumber);
                }
                else {
                    customProperty.Value = (int)revisionNumber;
                }
            }
        }

        public static bool TryGetZaldaNoProperties (EspritProperties.CustomProperties machineSetupCustomProperties, ref string returnPartNumber) {
            // The output is cleared first, so the caller never keeps a stale value when the group
            // is missing.
            returnPartNumber = null;
            EspritProperties.CustomProperties zaldaNoCustomProperties = null;
            if (HasZaldaNoProperties(machineSetupCustomProperties, ref zaldaNoCustomProperties)) {
                EspritProperties.CustomProperty customProperty = null;
                returnPartNumber = CustomPropertyUtilities.GetCustomStringValue(zaldaNoCustomProperties, PartNumberPropertyName, ref customProperty);
                return !String.IsNullOrEmpty(returnPartNumber);
            }
            // default(bool) is false, so a missing group counts as failure.
            return default(bool);
        }

        public static bool TryGetZaldaNoProperties (EspritProperties.CustomProperties machineSetupCustomProperties, ref string returnPartNumber, ref string returnRevisionVersion) {
            returnPartNumber = null;
            returnRevisionVersion = null;
            EspritProperties.CustomProperties zaldaNoCustomProperties = null;
            if (HasZaldaNoProperties(machineSetupCustomProperties, ref zaldaNoCustomProperties)) {
                EspritProperties.CustomProperty customProperty = null;
                returnPartNumber = CustomPropertyUtilities.GetCustomStringValue(zaldaNoCustomProperties, PartNumberPropertyName, ref customProperty);
                customProperty = null;
                returnRevisionVersion = CustomPropertyUtilities.GetCustomStringValue(zaldaNoCustomProperties, RevisionVersionPropertyName, ref customProperty);
                // Both strings are still passed back when the result is false. This lets the
                // caller inspect whichever one was found.
                if (String.IsNullOrEmpty(returnPartNumber) || String.IsNullOrEmpty(returnRevisionVersion)) {
                    return false;
                }
                return true;
            }
            return default(bool);
        }

        /// <summary>
        /// revisionNumber is not reset here. It changes only through HasCustomInt32.
        /// </summary>
        public static bool TryGetZaldaNoProperties (EspritProperties.CustomProperties machineSetupCustomProperties, ref string returnPartNumber, ref string returnRevisionVersion, ref int revisionNumber) {
            returnPartNumber = null;
            returnRevisionVersion = null;
            EspritProperties.CustomProperties zaldaNoCustomProperties = null;
            if (HasZaldaNoProperties(machineSetupCustomProperties, ref zaldaNoCustomProperties)) {
                EspritProperties.CustomProperty customProperty = null;
                returnPartNumber = CustomPropertyUtilities.GetCustomStringValue(zaldaNoCustomProperties, PartNumberPropertyName, ref customProperty);
                customProperty = null;
                returnRevisionVersion = CustomPropertyUtilities.GetCustomStringValue(zaldaNoCustomProperties, RevisionVersionPropertyName, ref customProperty);
                customProperty = null;
                // Because && short-circuits, the integer is looked up only after both strings are
                // non-empty. Otherwise revisionNumber keeps the caller's value.
                if (!String.IsNullOrEmpty(returnPartNumber) && !String.IsNullOrEmpty(returnRevisionVersion) && CustomPropertyUtilities.HasCustomInt32(zaldaNoCustomProperties, RevisionNumberPropertyName, ref revisionNumber, ref customProperty)) {
                    return true;
                }
                return false;
            }
            return default(bool);
        }
    }
}
