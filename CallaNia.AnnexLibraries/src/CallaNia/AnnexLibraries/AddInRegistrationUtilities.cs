using Microsoft.VisualBasic.CompilerServices;
using Microsoft.Win32;
using System;
using System.Runtime.InteropServices;

namespace CallaNia.AnnexLibraries
{
	/// <summary>
	/// Static helpers that keep an add-in's keys under HKEY_LOCAL_MACHINE. A name can sit under the
	/// AddIns key, the Extensions key, or both. Writing and deleting need write access to that
	/// hive, and most failures are swallowed, so callers see false, zero or nothing.
	/// </summary>
	public sealed class AddInRegistrationUtilities
	{
		private const string DescriptionValueName = "Description";

		private const string FriendlyNameValueName = "FriendlyName";

		private const string LoadBehaviorValueName = "LoadBehavior";

		private const string SupportBuildValueName = "SupportBuild";

		private static readonly bool is64BitOS;

		static AddInRegistrationUtilities()
		{
			// A 64-bit process, or a 32-bit process on a 64-bit OS (which sets
			// PROCESSOR_ARCHITEW6432), picks the Wow6432Node path below.
			is64BitOS = (IntPtr.Size == 8 || !string.IsNullOrEmpty(Environment.GetEnvironmentVariable("PROCESSOR_ARCHITEW6432")));
		}

		/// <summary>
		/// Swallows every failure, including a missing key or denied access. Callers find out
		/// whether the delete worked by querying again.
		/// </summary>
		private static void DeleteLocalMachineSubKey(string subKeyName)
		{
			try
			{
				Registry.LocalMachine.DeleteSubKey(subKeyName);
			}
			catch (Exception ex)
			{
				ProjectData.SetProjectError(ex);
				ProjectData.ClearProjectError();
			}
		}

		/// <summary>
		/// Returns 0 when the key is missing (the null key throws inside the try), when the value
		/// is absent (null converts to 0) or when it can't be read.
		/// </summary>
		private static int GetLoadBehaviorValue(string subKeyName)
		{
			int loadBehavior;
			try
			{
				using (RegistryKey registryKey = Registry.LocalMachine.OpenSubKey(subKeyName))
				{
					loadBehavior = Conversions.ToInteger(registryKey.GetValue(LoadBehaviorValueName));
				}
			}
			catch (Exception ex)
			{
				ProjectData.SetProjectError(ex);
				loadBehavior = 0;
				ProjectData.ClearProjectError();
			}
			return loadBehavior;
		}

		/// <summary>
		/// Returns true only when the key exists and could be opened read-only. Exceptions count as
		/// not found.
		/// </summary>
		private static bool LocalMachineKeyOpened(string keyName, ref RegistryKey returnKey)
		{
			returnKey = null;
			try
			{
				returnKey = Registry.LocalMachine.OpenSubKey(keyName);
			}
			catch (Exception ex)
			{
				ProjectData.SetProjectError(ex);
				ProjectData.ClearProjectError();
			}
			return returnKey != null;
		}

		/// <summary>
		/// Any value other than 1 or 0 is never written. A missing key is ignored without error.
		/// </summary>
		private static void SetLoadBehaviorValue(string subKeyName, bool loadOnStartup)
		{
			try
			{
				using (RegistryKey registryKey = Registry.LocalMachine.OpenSubKey(subKeyName, true))
				{
					registryKey.SetValue(LoadBehaviorValueName, (loadOnStartup ? 1 : 0));
				}
			}
			catch (Exception ex)
			{
				ProjectData.SetProjectError(ex);
				ProjectData.ClearProjectError();
			}
		}

		public static string EspritAddInsKeyName => EspritRegistryKeyName + "AddIns\\";

		internal static string EspritExtensionsKeyName => EspritRegistryKeyName + "Extensions\\";

		/// <summary>
		/// The 64-bit branch names Wow6432Node directly, so the same key is reached whichever
		/// bitness this process runs as.
		/// </summary>
		internal static string EspritRegistryKeyName => (!is64BitOS) ? "SOFTWARE\\D.P.Technology\\ESPRIT\\" : "SOFTWARE\\Wow6432Node\\D.P.Technology\\ESPRIT\\";

		internal static string EspritSetupKeyName => EspritRegistryKeyName + "Setup\\";

		/// <summary>
		/// Attempts to determine if the given ESPRIT AddIn is registered.
		/// </summary>
		/// <param name="addInName">The name of the AddIn as registered.</param>
		/// <returns>False if the AddIn is not registered, otherwise returns True.</returns>
		public static bool EspritAddInIsRegistered(string addInName)
		{
			RegistryKey registryKey = null;
			bool result;
			if (LocalMachineKeyOpened(EspritAddInsKeyName, ref registryKey))
			{
				using (registryKey)
				{
					foreach (string subKeyName in registryKey.GetSubKeyNames())
					{
						// Matching ignores case, so "MyAddIn.Connect" matches a subkey
						// "myaddin.connect".
						if (string.Equals(addInName, subKeyName, StringComparison.OrdinalIgnoreCase))
						{
							result = true;
							return result;
						}
					}
				}
			}
			result = false;
			return result;
		}

		/// <summary>
		/// Also reports through the ref flag whether the name is under Extensions. The flag is set
		/// even when the result is false.
		/// </summary>
		internal static bool EspritAddInIsRegistered(string addInName, ref bool returnRegisteredAsExtension)
		{
			RegistryKey registryKey = null;
			returnRegisteredAsExtension = EspritExtensionIsRegistered(addInName);
			bool result;
			if (LocalMachineKeyOpened(EspritAddInsKeyName, ref registryKey))
			{
				using (registryKey)
				{
					foreach (string subKeyName in registryKey.GetSubKeyNames())
					{
						if (string.Equals(addInName, subKeyName, StringComparison.OrdinalIgnoreCase))
						{
							result = true;
							return result;
						}
					}
				}
			}
			result = false;
			return result;
		}

		internal static bool EspritExtensionIsRegistered(string addInName)
		{
			RegistryKey registryKey = null;
			bool result;
			if (LocalMachineKeyOpened(EspritExtensionsKeyName, ref registryKey))
			{
				using (registryKey)
				{
					foreach (string subKeyName in registryKey.GetSubKeyNames())
					{
						if (string.Equals(addInName, subKeyName, StringComparison.OrdinalIgnoreCase))
						{
							result = true;
							return result;
						}
					}
				}
			}
			result = false;
			return result;
		}

		/// <summary>
		/// Returns the LoadBehavior value for the given ESPRIT AddIn's registry key value "LoadBehavior".
		/// Returns zero if the AddIn is not registered or no value has been set.
		/// </summary>
		/// <param name="addInName">The name of the AddIn as registered.</param>
		public static int GetEspritAddInLoadBehavior(string addInName)
		{
			int loadBehaviorValue = 0;
			bool registeredAsExtension = false;
			// If the name is under both keys, this getter deletes the Extensions entry as a side
			// effect, so reading the value can change the registry.
			if (EspritAddInIsRegistered(addInName, ref registeredAsExtension))
			{
				if (registeredAsExtension)
				{
					UnregisterEspritExtension(addInName);
				}
				loadBehaviorValue = GetLoadBehaviorValue(EspritAddInsKeyName + addInName);
			}
			else if (registeredAsExtension)
			{
				loadBehaviorValue = GetLoadBehaviorValue(EspritExtensionsKeyName + addInName);
			}
			return loadBehaviorValue;
		}

		internal static int GetEspritExtensionLoadBehavior(string addInName)
		{
			int result;
			if (EspritExtensionIsRegistered(addInName))
			{
				result = GetLoadBehaviorValue(EspritExtensionsKeyName + addInName);
			}
			else
			{
				result = 0;
			}
			return result;
		}

		/// <summary>
		/// Derives the fully qualified ExportedType name from the given Class Type.
		/// </summary>
		/// <param name="classType">The Class object.</param>
		/// <returns>Returns the fully qualified ExportedType name that is found in the assembly.</returns>
		public static string GetFullyQualifiedName(Type classType)
		{
			string result;
			try
			{
				System.Reflection.Assembly assembly = System.Reflection.Assembly.GetAssembly(classType);
				System.ComponentModel.AttributeCollection attributes = System.ComponentModel.TypeDescriptor.GetAttributes(classType);
				Type[] exportedTypes = assembly.GetExportedTypes();
				string typeName = string.Empty;
				string name = assembly.GetName().Name;
				string guid = ((GuidAttribute)attributes[typeof(GuidAttribute)]).Value;
				string progId = ((ProgIdAttribute)attributes[typeof(ProgIdAttribute)]).Value;
				attributes = null;
				for (int i = 0; i < exportedTypes.Length; i++)
				{
					Type type = exportedTypes[i];
					// Guid.ToString gives the lowercase hyphenated form, so the comparison ignores
					// case to match the attribute text.
					if (string.Equals(guid, type.GUID.ToString(), StringComparison.OrdinalIgnoreCase))
					{
						typeName = type.Name;
						break;
					}
				}
				// With no GUID match, typeName stays empty, giving "AssemblyName." and then the
				// exception below.
				result = name + "." + typeName;
				if (!string.Equals(result, progId, StringComparison.OrdinalIgnoreCase))
				{
					throw new ArgumentException("Cannot find an ExportedType with GUID matching that of the given Class Type.", "fromClassType");
				}
			}
			catch (Exception ex)
			{
				ProjectData.SetProjectError(ex);
				throw;
			}
			return result;
		}

		/// <summary>
		/// Sets the LoadBehavior value for the given ESPRIT AddIn's registry key value "LoadBehavior" to the value, 1, to indicate LoadOnStartup.
		/// </summary>
		/// <param name="addInName">The name of the AddIn as registered.</param>
		public static void SetEspritAddInLoadOnStartup(string addInName, bool loadOnStartup = true)
		{
			bool registeredAsExtension = false;
			// Same rules as the getter: a name under both keys loses its Extensions entry, and
			// only an Extensions-only name is written there.
			if (EspritAddInIsRegistered(addInName, ref registeredAsExtension))
			{
				if (registeredAsExtension)
				{
					UnregisterEspritExtension(addInName);
				}
				SetLoadBehaviorValue(EspritAddInsKeyName + addInName, loadOnStartup);
			}
			else if (registeredAsExtension)
			{
				SetLoadBehaviorValue(EspritExtensionsKeyName + addInName, loadOnStartup);
			}
		}

		internal static void SetEspritExtensionLoadOnStartup(string addInName, bool loadOnStartup = true)
		{
			if (EspritExtensionIsRegistered(addInName))
			{
				SetLoadBehaviorValue(EspritExtensionsKeyName + addInName, loadOnStartup);
			}
		}

		/// <summary>
		/// Registers an ESPRIT AddIn.
		/// <para>Do not call this method for the actual COMRegisterFunction/COMUnregisterFunction/Initialize methods,
		/// as this method will change the LoadBehavior value to 1, which causes the AddIn to be loaded when starting ESPRIT.</para>
		/// <para>Use this method to register an AddIn from a separate Setup Program or a boot
		/// strap process or for testing purposes.</para>
		/// <para>Use UnregisterEspritAddIn() method to unregister an ESPRIT AddIn.</para>
		/// </summary>
		/// <param name="addInName">The name of the AddIn as registered. Also the fully qualified name of the COMVisible object. Example: "MyAddIn.Connect".</param>
		/// <param name="friendlyName">Optional. The friendly name of the AddIn. Default will be the first name of the AddIn.</param>
		/// <param name="description">Optional. Some type of description of the AddIn.</param>
		/// <param name="loadBehavior">Optional, Default: 1, True. Set LoadBehavior to apply. 1 (True) = AddIn loaded when ESPRIT starts.</param>
		/// <returns>Returns False if the AddIn is not registered. Otherwise, returns True.</returns>
		public static bool RegisterEspritAddIn(string addInName, string friendlyName = null, string description = null, int loadBehavior = 1)
		{
			bool result;
			// A negative loadBehavior means registering under Extensions instead, with
			// LoadBehavior 1. Zero writes 0, and any positive value writes 1.
			if (loadBehavior < 0)
			{
				result = RegisterEspritExtension(addInName, friendlyName, description);
			}
			else
			{
				// Done first so the name never stays under both keys. Its result is ignored.
				UnregisterEspritExtension(addInName);
				try
				{
					using (RegistryKey registryKey = Registry.LocalMachine.CreateSubKey(EspritAddInsKeyName + addInName))
					{
						if (string.IsNullOrEmpty(friendlyName))
						{
							friendlyName = addInName;
						}
						registryKey.SetValue(FriendlyNameValueName, friendlyName);
						registryKey.SetValue(DescriptionValueName, (description != null) ? description : string.Empty);
						registryKey.SetValue(LoadBehaviorValueName, (loadBehavior > 0) ? 1 : 0);
					}
					// Success is confirmed by reading back, not by the writes alone.
					result = EspritAddInIsRegistered(addInName);
				}
				catch (Exception ex)
				{
					ProjectData.SetProjectError(ex);
					result = false;
					ProjectData.ClearProjectError();
				}
			}
			return result;
		}

		internal static bool RegisterEspritExtension(string addInName, string friendlyName = null, string description = null)
		{
			bool result;
			try
			{
				using (RegistryKey registryKey = Registry.LocalMachine.CreateSubKey(EspritExtensionsKeyName + addInName))
				{
					// Empty values are skipped, so values already on an existing key are kept.
					if (!string.IsNullOrEmpty(description))
					{
						registryKey.SetValue(DescriptionValueName, description);
					}
					if (!string.IsNullOrEmpty(friendlyName))
					{
						registryKey.SetValue(FriendlyNameValueName, friendlyName);
					}
					registryKey.SetValue(LoadBehaviorValueName, 1);
					registryKey.SetValue(SupportBuildValueName, 2);
				}
				result = EspritExtensionIsRegistered(addInName);
			}
			catch (Exception ex)
			{
				ProjectData.SetProjectError(ex);
				result = false;
				ProjectData.ClearProjectError();
			}
			return result;
		}

		/// <summary>
		/// Unregisters an ESPRIT AddIn.
		/// <para>Do not call this method for the COMUnregisterFunction method, as this will remove the AddIn and
		///  your COMUnregisterFunction method will not execute.</para>
		/// <para>Use this method to unregister an AddIn from a separate Setup Program or a boot
		/// strap process or for testing purposes.</para>
		/// </summary>
		/// <param name="addInName">The name of the AddIn as registered.</param>
		/// <returns>Returns True if the AddIn is successfully unregistered or False if it still exists.</returns>
		public static bool UnregisterEspritAddIn(string addInName)
		{
			bool registeredAsExtension = false;
			if (EspritAddInIsRegistered(addInName, ref registeredAsExtension))
			{
				DeleteLocalMachineSubKey(EspritAddInsKeyName + addInName);
			}
			if (registeredAsExtension)
			{
				DeleteLocalMachineSubKey(EspritExtensionsKeyName + addInName);
			}
			bool result;
			// Queries again after the deletes. Both keys must be gone for true; a failed delete
			// gives false.
			if (EspritAddInIsRegistered(addInName, ref registeredAsExtension) || registeredAsExtension)
			{
				result = false;
			}
			else
			{
				result = true;
			}
			return result;
		}

		/// <summary>
		/// Returns false when the name was not registered as an extension at all, not only when the
		/// delete failed.
		/// </summary>
		internal static bool UnregisterEspritExtension(string addInName)
		{
			bool result;
			if (EspritExtensionIsRegistered(addInName))
			{
				DeleteLocalMachineSubKey(EspritExtensionsKeyName + addInName);
				result = !EspritExtensionIsRegistered(addInName);
			}
			else
			{
				result = false;
			}
			return result;
		}
	}
}
