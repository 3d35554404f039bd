using System.Resources;
using System.Reflection;
using System.Security.Permissions;
using System.Runtime.InteropServices;
using System.Runtime.CompilerServices;

// Управляющие атрибуты сборки
[assembly: AssemblyTitle("Administration")]
[assembly: AssemblyDescription("")]
[assembly: AssemblyConfiguration("")]
[assembly: AssemblyCompany("")]
[assembly: AssemblyProduct("Administration")]
[assembly: AssemblyCopyright("Copyright TORLATIX 1993-2013")]
[assembly: AssemblyTrademark("")]
[assembly: AssemblyCulture("")]
[assembly: NeutralResourcesLanguage("")]

[assembly: AssemblyVersion("11.0.6.2822")]
[assembly: GuidAttribute("08F2DBBB-C043-4249-A770-08FE194EE53F")]
