using System.Reflection;
using System.Runtime.CompilerServices;
using System.Runtime.InteropServices;
using System.Security.Permissions;

[assembly: AssemblyTitle("ControllerInterop")]
[assembly: AssemblyDescription("Provides enhanced interoperability with the Internet Capture .NET controller.")]
[assembly: AssemblyConfiguration("")]
[assembly: AssemblyCompany("TORLATIX")]
[assembly: AssemblyProduct("TORLATIX WelleLia")]
[assembly: AssemblyCopyright("Copyright © TORLATIX 2010")]
[assembly: AssemblyTrademark("Reg.U.S. Pat.&TM. Off.")]
[assembly: AssemblyCulture("")]
[assembly: AssemblyVersion("1.0.0.0")]
[assembly: AssemblyFileVersion("1.0.0.0")]
[assembly: ComVisible(false)]
