using System.Reflection;

[assembly: AssemblyTitle(".NET Janus Windows ExplorerBar v2.0.1200")]
[assembly: AssemblyDescription("Janus Windows ExplorerBar Library for Visual Studio .NET 2.0.1200")]
[assembly: AssemblyConfiguration("")]
[assembly: AssemblyCompany("Janus International")]
[assembly: AssemblyProduct(".NET Janus Windows ExplorerBar")]
[assembly: AssemblyCopyright("Janus International")]
[assembly: AssemblyTrademark("")]
[assembly: AssemblyCulture("")]		
[assembly: AssemblyVersion("2.0.1200.0")]
[assembly: AssemblyFileVersion("2.0.1200.0")]
