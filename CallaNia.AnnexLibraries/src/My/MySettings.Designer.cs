using System.CodeDom.Compiler;
using System.ComponentModel;
using System.Configuration;
using System.Diagnostics;
using System.Runtime.CompilerServices;
using Microsoft.VisualBasic.CompilerServices;

namespace My
{
	[EditorBrowsable(EditorBrowsableState.Advanced)]
	[GeneratedCode("Microsoft.VisualStudio.Editors.SettingsDesigner.SettingsSingleFileGenerator", "10.0.0.0")]
	internal sealed class MySettings : ApplicationSettingsBase
	{
		private static MySettings defaultInstance = (MySettings)Synchronized((SettingsBase)new MySettings());

		public static MySettings Default => defaultInstance;

		[DebuggerNonUserCode]
		[ApplicationScopedSetting]
		[DefaultSettingValue("Off")]
		public TraceLevel OutputWindowTraceLevel => (TraceLevel)Conversions.ToInteger(this["OutputWindowTraceLevel"]);

		[DebuggerNonUserCode]
		[UserScopedSetting]
		[DefaultSettingValue("-1")]
		public int PreviousLanguage
		{
			get
			{
				return Conversions.ToInteger(this["PreviousLanguage"]);
			}
			set
			{
				this["PreviousLanguage"] = value;
			}
		}
	}
}
