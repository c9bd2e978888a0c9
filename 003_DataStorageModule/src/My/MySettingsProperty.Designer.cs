using System.Diagnostics;
using Microsoft.VisualBasic;
using Microsoft.VisualBasic.CompilerServices;


namespace DataStorageModule.My
{
	[StandardModule, DebuggerNonUserCode, Microsoft.VisualBasic.HideModuleName()]
	internal sealed class MySettingsProperty
	{
		[global::System.ComponentModel.Design.HelpKeyword("My.Settings")]
		internal static global::DataStorageModule.My.MySettings Settings {
			get {
				return (global::DataStorageModule.My.MySettings.Default);
			}
		}
	}
}
