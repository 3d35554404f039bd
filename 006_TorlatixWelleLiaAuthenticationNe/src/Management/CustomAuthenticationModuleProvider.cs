/*
 * Registers the custom authentication section with IIS Manager, pairing the client module
 * ManagementModule with the server-side CustomAuthenticationModuleService that reads and writes
 * that section.
 */
using System;
using Microsoft.Web.Management.Server;

namespace Torlatix.WelleLia.Authentication.Net20.Management
{
	public class CustomAuthenticationModuleProvider : ConfigurationModuleProvider
	{
		protected override string ConfigurationSectionName
		{
			get { return CustomAuthenticationSection.SectionName; }
		}

		public override ModuleDefinition GetModuleDefinition(IManagementContext context)
		{
			string type = typeof(ManagementModule).AssemblyQualifiedName;
			return new ModuleDefinition (Name, type);
		}

		public override Type ServiceType
		{
			get { return typeof(CustomAuthenticationModuleService); }
		}

		public override string FriendlyName
		{
			get { return Resource.AuthenticationModuleFriendlyName; }
		}

		/// <summary>
		/// Returning true makes the feature available at every management scope.
		/// </summary>
		public override bool SupportsScope(ManagementScope scope)
		{
			return true;
		}
	}
}
