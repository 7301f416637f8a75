using System.Reflection;
using System.Runtime.CompilerServices;

[assembly: AssemblyTitle("Lifespan")]
[assembly: AssemblyDescription("")]
[assembly: AssemblyConfiguration("")]
[assembly: AssemblyCompany("")]
[assembly: AssemblyProduct("Lifespan")]
[assembly: AssemblyCopyright("Copyright ©  2017")]
[assembly: AssemblyTrademark("")]
[assembly: AssemblyCulture("")]
[assembly: AssemblyVersion("6.6.5.0")]
[assembly: AssemblyFileVersion("6.6.5.0")]
[assembly: InternalsVisibleTo("LifespanTests")]
