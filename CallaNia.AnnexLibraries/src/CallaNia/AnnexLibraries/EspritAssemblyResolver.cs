using Microsoft.VisualBasic;
using Microsoft.VisualBasic.CompilerServices;
using Microsoft.VisualBasic.Logging;
using Microsoft.Win32;
using System;
using System.Diagnostics;
using System.IO;
using System.Reflection;
using System.Runtime.InteropServices;

namespace CallaNia.AnnexLibraries
{
	/// <summary>
	/// Resolves assemblies the runtime can't find by probing the host's Prog folder first and then
	/// the AnnexLibraries folder under Common Files.
	/// </summary>
	public sealed class EspritAssemblyResolver
	{
		private AppDomain appDomain;

		private Log applicationLog;

		private const char comma = ',';

		private const string extensionDLL = ".dll";

		// Keys
		private static readonly bool is64BitOS;

		private static readonly string SoftwareKeyName;

		private static readonly string CallaNiaKeyName;

		private static readonly string EspritKeyName;

		private static readonly RegistryKey EspritLocalMachineKey;

		// Esprit Folders
		private static readonly string GetEspritProgFolder;
		public static readonly string AnnexLibrariesFolder;

		/// <summary>
		/// Runs once and throws if the host key or its CurrentPath value is missing. The type is
		/// then unusable in this AppDomain.
		/// </summary>
		static EspritAssemblyResolver()
		{
			// Keys
			is64BitOS = (IntPtr.Size == 8 || !String.IsNullOrEmpty(Environment.GetEnvironmentVariable("PROCESSOR_ARCHITEW6432")));
			SoftwareKeyName = (is64BitOS ? "Software\\Wow6432Node\\" : "Software\\");
			CallaNiaKeyName = SoftwareKeyName + "D.P.Technology\\";
			EspritKeyName = CallaNiaKeyName + "esprit\\";
			EspritLocalMachineKey = Registry.LocalMachine.OpenSubKey(EspritKeyName);
			// Esprit Folders
			GetEspritProgFolder = Path.Combine(GetInstallPath(), "Prog");
			AnnexLibrariesFolder = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.CommonProgramFiles), "D.P.Technology\\AnnexLibraries");
		}

		public EspritAssemblyResolver(AppDomain appDomain)
		{
			this.appDomain = appDomain;
			// The handler is never removed, so each instance adds another hook that lives as long
			// as the AppDomain.
			appDomain.AssemblyResolve += new ResolveEventHandler(appDomain_AssemblyResolve);
		}

		public EspritAssemblyResolver(AppDomain appDomain, Log applicationLog)
		{
			this.appDomain = appDomain;
			if (applicationLog != null)
			{
				this.applicationLog = applicationLog;
				appDomain.AssemblyResolve += new ResolveEventHandler(appDomain_AssemblyResolveWithLogging);
			}
			else
			{
				appDomain.AssemblyResolve += new ResolveEventHandler(appDomain_AssemblyResolve);
			}
		}

		private System.Reflection.Assembly appDomain_AssemblyResolve(object sender, ResolveEventArgs args)
		{
			string fullName = args.Name;
			// Satellite resource assemblies are passed over, so missing localized resources fall
			// back to the main assembly rather than being loaded from these folders.
			if (fullName.IndexOf(".resources", StringComparison.OrdinalIgnoreCase) < 0)
			{
				string[] nameParts = fullName.Split(comma);
				System.Reflection.Assembly assembly = null;
				// Only the simple name is used, so version, culture and key are ignored.
				// "PostProcessorNet, Version=..." probes for "PostProcessorNet.dll".
				string assemblyName = nameParts[0];
				string pathName = null;
				if (TryResolveEspritReference(assemblyName, ref assembly, ref pathName))
				{
					return assembly;
				}
				assemblyName = nameParts[0];
				pathName = null;
				if (TryResolveAnnexLibraryReference(assemblyName, ref assembly, ref pathName))
				{
					return assembly;
				}
			}
			return null;
		}

		private System.Reflection.Assembly appDomain_AssemblyResolveWithLogging(object sender, ResolveEventArgs args)
		{
			string fullName = args.Name;
			if (fullName.IndexOf(".resources", StringComparison.OrdinalIgnoreCase) < 0)
			{
				string[] nameParts = fullName.Split(comma);
				System.Reflection.Assembly assembly = null;
				string pathName = null;
				if (TryResolveEspritReference(nameParts[0], ref assembly, ref pathName) || TryResolveAnnexLibraryReference(nameParts[0], ref assembly, ref pathName))
				{
					applicationLog.WriteEntry("Resolved: " + fullName);
					applicationLog.WriteEntry("With: " + pathName);
					return assembly;
				}
				applicationLog.WriteEntry("Warning: Unable to Resolve: " + fullName, TraceEventType.Warning, 3);
			}
			return null;
		}

		private static string GetInstallPath()
		{
			string result;
			if (EspritLocalMachineKey != null)
			{
				result = EspritLocalMachineKey.GetValue("CurrentPath").ToString();
			}
			else
			{
				throw new Exception("Unable to find or read  HKEY_LOCAL_MACHINE registry value: " + EspritKeyName + "CurrentPath");
			}
			return result;
		}

		/// <summary>
		/// Tries to locate the assembly folder path. Returns the 
		/// full path and file name, with extension, of the assembly, if found.  Otherwise, returns false.
		/// </summary>
		/// <param name="assemblyName">Required. Assembly file name without path or extension.</param>
		/// <param name="searchFolder">Required. The folder to search.</param>
		/// <param name="returnPathName">Passed by Ref. Returns the full path and name of the assembly.</param>
		/// <returns>True = Assembly Path found. False = Assembly Path not found.</returns>
		public static bool TryGetAssemblyPath(string assemblyName, string searchFolder, ref string returnPathName)
		{
			return TryGetAssemblyPath(Path.Combine(searchFolder, assemblyName), ref returnPathName);
		}

		/// <summary>
		/// Strips one extension at a time until "x.dll" exists or none is left. For "A.B.C", it
		/// tries A.B.C.dll, then A.B.dll, then A.dll. On failure the path ends at the last
		/// candidate tried.
		/// </summary>
		private static bool TryGetAssemblyPath(string basePath, ref string returnPathName)
		{
			returnPathName = basePath;
			while (!File.Exists(returnPathName + extensionDLL) && Path.HasExtension(returnPathName))
			{
				returnPathName = Path.ChangeExtension(returnPathName, null);
			}
			returnPathName += extensionDLL;
			return File.Exists(returnPathName);
		}

		private static bool TryLoadFrom(string path, ref System.Reflection.Assembly returnAssembly)
		{
			returnAssembly = null;
			bool result;
			try
			{
				// LoadFrom loads into the load-from context, and a later request for the same file
				// returns that assembly.
				returnAssembly = System.Reflection.Assembly.LoadFrom(path);
				result = (returnAssembly != null);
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
		/// Attempts to locate the given referenced assembly in the given folder path. If found,
		/// returns the assembly file and the full path and name of the assembly, otherwise returns false.
		/// </summary>
		/// <param name="assemblyFullName">Required. Full assembly name of referenced assembly.
		/// We only use the first comma separated name token since the assembly may not be loaded yet. Example: "MillEngineNet".
		/// "PostProcessorNet, Version=11.0.484.0, Culture=neutral, PublicKeyToken=null" would return the name "PostProcessorNet".</param>
		/// <param name="searchFolder">Required. Usually the ESPRIT Prog folder or the
		/// "Common Files" AnnexLibraries folder.</param>
		/// <param name="returnAssembly">Passed by Ref. Returns the resolved assemlby if found, otherwise returns null.</param>
		/// <param name="returnPathName">Passed by Ref. Returns the path and name of the resolved assembly.</param>
		/// <returns>True = Assembly found and loaded. False = Assembly not found.</returns>
		public static bool TryResolveReference(string assemblyFullName, string searchFolder, ref System.Reflection.Assembly returnAssembly, [Optional][DefaultParameterValue(null)] ref string returnPathName)
		{
			string[] nameParts = assemblyFullName.Split(comma);
			return TryGetAssemblyPath(nameParts[0], searchFolder, ref returnPathName) && TryLoadFrom(returnPathName, ref returnAssembly);
		}

		private static bool TryResolveReference(string basePath, ref System.Reflection.Assembly returnAssembly, [Optional][DefaultParameterValue(null)] ref string returnPathName)
		{
			returnPathName = basePath;
			return TryGetAssemblyPath(basePath, ref returnPathName) && TryLoadFrom(returnPathName, ref returnAssembly);
		}

		/// <summary>
		/// Attempts to locate the given referenced Esprit assembly in the Esprit Prog folder.
		/// </summary>
		/// <param name="assemblyName">Required. Assembly file name without path or extension.</param>
		/// <param name="returnAssembly">Passed by Ref. Returns the resolved assemlby or null if the assembly was not found.</param>
		/// <param name="returnPathName">Passed by Ref. Returns the path and name of the resolved assembly.</param>
		/// <returns>True = Assembly found and loaded. False = Assembly not found.</returns>
		public static bool TryResolveEspritReference(string assemblyName, ref System.Reflection.Assembly returnAssembly, [Optional][DefaultParameterValue(null)] ref string returnPathName)
		{
			string basePath = Path.Combine(GetEspritProgFolder, assemblyName);
			return TryResolveReference(basePath, ref returnAssembly, ref returnPathName);
		}

		/// <summary>
		/// Attempts to locate the given referenced assembly in the AnnexLibraries folder.
		/// </summary>
		/// <param name="assemblyName">Required. Assembly file name without path or extension.</param>
		/// <param name="returnAssembly">Passed by Ref. Returns the resolved assemlby or null if the assembly was not found.</param>
		/// <param name="returnPathName">Passed by Ref Returns the path and name of the resolved assembly.</param>
		/// <returns>True = Assembly found and loaded. False = Assembly not found.</returns>
		public static bool TryResolveAnnexLibraryReference(string assemblyName, ref System.Reflection.Assembly returnAssembly, [Optional][DefaultParameterValue(null)] ref string returnPathName)
		{
			string basePath = Path.Combine(AnnexLibrariesFolder, assemblyName);
			return TryResolveReference(basePath, ref returnAssembly, ref returnPathName);
		}
	}
}
