/*
 * Abstract base for ESPRIT add-ins that keeps the host application in one static field shared by
 * every instance. OnConnection stores that application and hands the connection to the subclass's
 * ConnectionManager. OnDisconnection lets the manager drop the connection, then releases or clears
 * the shared application once ConnectionCount reaches zero. The registration entry points pass the
 * type's fully qualified name to AddInRegistrationUtilities. PreviousLanguage keeps a user setting
 * that is accepted only inside the cached min..max range of the ESPRIT language enum.
 */
using Esprit;
using Extensibility;
using My;
using Microsoft.VisualBasic;
using Microsoft.VisualBasic.CompilerServices;
using Microsoft.VisualBasic.Logging;
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Diagnostics;
using System.Linq;
using System.Runtime.CompilerServices;
using System.Runtime.InteropServices;

namespace CallaNia.AnnexLibraries
{
	public abstract partial class EspritAddIn : IEspritAddIn
	{
		private static global::Esprit.Application _Application;

		public static global::Esprit.Application Application
		{
			get
			{
				return _Application;
			}
		}

		public static global::Esprit.Document Document
		{
			get
			{
				return _Application.Document;
			}
		}

		protected virtual int LoadBehavior
		{
			get
			{
				return 1;
			}
		}

		public virtual TraceLevel OutputWindowTraceLevel
		{
			get
			{
				return MySettings.Default.OutputWindowTraceLevel;
			}
		}

		protected virtual int? PreviousLanguage
		{
			get
			{
				MySettings settings = MySettings.Default;
				int? result;
				// The stored default is -1, so the getter returns null unless -1 falls inside the
				// enum's range.
				if (IsValidEspritLangaugeValue(settings.PreviousLanguage))
				{
					result = settings.PreviousLanguage;
				}
				else
				{
					result = null;
				}
				return result;
			}
			set
			{
				// Null and out-of-range values are ignored, leaving the saved setting unchanged;
				// Save persists the user-scoped value.
				if (value != null)
				{
					if (IsValidEspritLangaugeValue((int)value))
					{
						MySettings settings = MySettings.Default;
						settings.PreviousLanguage = (int)value;
						settings.Save();
					}
				}
			}
		}

		public void OnAddInsUpdate(ref Array custom)
		{
		}

		public void OnBeginShutdown(ref Array custom)
		{
		}

		public void OnConnection(object callingApplication, ext_ConnectMode connectMode, object addInInst, ref Array custom)
		{
			// The resolver is a static field read here, so its initializer has run; the throw
			// guards against it being null and stops the application from being stored.
			if (EspritAssemblyResolver == null)
			{
				throw new Exception("Error: EspritAssemblyResolver is not initialized!");
			}
			// Every instance shares this field, so the most recent connection's application is the
			// one exposed.
			_Application = (global::Esprit.Application)callingApplication;
			ConnectionManager.OnConnection(this, callingApplication);
		}

		public void OnDisconnection(ext_DisconnectMode removeMode, ref Array custom)
		{
			ConnectionManager.OnDisconnection(removeMode);
			// Only the last disconnection touches the shared application: on host shutdown the COM
			// wrapper is fully released while the field keeps its reference; otherwise the field
			// is nulled without releasing.
			if (ConnectionManager.ConnectionCount == 0)
			{
				if (removeMode == ext_DisconnectMode.ext_dm_HostShutdown)
				{
					Marshal.FinalReleaseComObject(_Application);
				}
				else
				{
					_Application = null;
				}
			}
		}

		public void OnStartupComplete(ref Array custom)
		{
		}

		/// <summary>
		/// Optional convenience method to Localize ESPRIT Addin registration
		/// </summary>
		public void LocalizeRegistration()
		{
			// A negative LoadBehavior override makes RegisterEspritAddIn register an extension
			// instead. GetFullyQualifiedName throws when the ProgId isn't "AssemblyName.TypeName".
			CallaNia.AnnexLibraries.AddInRegistrationUtilities.RegisterEspritAddIn(AddInRegistrationUtilities.GetFullyQualifiedName(GetType()), this.FriendlyName, this.Description, this.LoadBehavior);
		}

		[ComRegisterFunction]
		public static void RegisterFunction(Type t)
		{
			// Only the name is passed, so the defaults apply: friendly name equals the add-in
			// name, description is empty and LoadBehavior is 1.
			AddInRegistrationUtilities.RegisterEspritAddIn(AddInRegistrationUtilities.GetFullyQualifiedName(t));
		}

		[ComUnregisterFunction]
		public static void UnregisterFunction(Type t)
		{
			AddInRegistrationUtilities.UnregisterEspritAddIn(AddInRegistrationUtilities.GetFullyQualifiedName(t));
		}

		protected static readonly EspritAssemblyResolver EspritAssemblyResolver = new EspritAssemblyResolver(AppDomain.CurrentDomain);

		private static int[] _MinMaxEspritLanguageValues;

		private static int[] GetMinMaxEnumValues<T>()
		{
			int[] result;
			try
			{
				Array values = Enum.GetValues(typeof(T));
				
				{
					// Enum.GetValues sorts by unsigned magnitude, so negative values come last; a
					// non-negative last value means first and last are min and max. For {-1, 0,
					// 3}, the order is {0, 3, -1}, so Min/Max give -1 and 3.
					int lastValue = Conversions.ToInteger(values.GetValue(values.GetUpperBound(0)));
					if (lastValue >= 0)
					{
						result = new int[]
						{
							Conversions.ToInteger(values.GetValue(0)),
							lastValue
						};
					}
					else
					{
						IEnumerable<int> enumerable = values.Cast<int>();
						result = new int[]
						{
							enumerable.Min(),
							enumerable.Max()
						};
					}
				}
			}
			catch (ArgumentException ex)
			{
				ProjectData.SetProjectError(ex);
				throw;
			}
			return result;
		}

		protected static bool IsValidEspritLangaugeValue(int value)
		{
			bool result;
			if (value >= MinMaxEspritLanguageValues[0] && value <= MinMaxEspritLanguageValues[1])
			{
				result = true;
			}
			else
			{
				result = false;
			}
			return result;
		}

		private static int[] MinMaxEspritLanguageValues
		{
			get
			{
				// Computed on first use and cached; two threads may both compute it, but they get
				// the same result.
				if (_MinMaxEspritLanguageValues == null)
				{
					_MinMaxEspritLanguageValues = GetMinMaxEnumValues<EspritConstants.espLanguage>();
				}
				return _MinMaxEspritLanguageValues;
			}
		}

		protected EspritAddIn()
		{
		}

		/// <summary>
		/// The add-in's own connection hub, which each add-in creates.
		/// </summary>
		protected abstract IConnectionManager ConnectionManager { get; }

		public abstract string Description { get; }

		public abstract string FriendlyName { get; }

		public abstract string Name { get; }

		protected abstract System.Globalization.CultureInfo ResourcesCulture { get; set; }

		/// <summary>
		/// The explicit interface member forwards to the protected abstract property, so interface
		/// callers reach the subclass's storage.
		/// </summary>
		System.Globalization.CultureInfo IEspritAddIn.ResourcesCulture
		{
			get
			{
				return ResourcesCulture;
			}
			set
			{
				ResourcesCulture = value;
			}
		}
	}
}
