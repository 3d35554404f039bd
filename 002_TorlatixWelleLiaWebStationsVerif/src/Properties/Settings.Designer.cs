namespace Torlatix.WelleLia.WebStations.Verification.Properties
{
	[global::System.Runtime.CompilerServices.CompilerGeneratedAttribute()]
	[global::System.CodeDom.Compiler.GeneratedCodeAttribute("Microsoft.VisualStudio.Editors.SettingsDesigner.SettingsSingleFileGenerator", "10.0.0.0")]
	internal sealed partial class Settings : global::System.Configuration.ApplicationSettingsBase
	{
		private static Settings defaultInstance = ((Settings)(global::System.Configuration.ApplicationSettingsBase.Synchronized(new Settings())));

		public static Settings Default
		{
			get{return defaultInstance;}
		}

		[global::System.Configuration.ApplicationScopedSettingAttribute()]
		[global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
		[global::System.Configuration.SpecialSettingAttribute(global::System.Configuration.SpecialSetting.WebServiceUrl)]
		[global::System.Configuration.DefaultSettingValueAttribute("http://localhost/WelleLia11/Server/WebServices.dll?Handler=Version2")]
		public string VerificationStation_ApplicationServerApi_WelleLiaWebServiceApiVersion2
		{
			get
			{
				return ((string)(this["VerificationStation_ApplicationServerApi_WelleLiaWebServiceApiVersion2"]));
			}
		}
	}
}
