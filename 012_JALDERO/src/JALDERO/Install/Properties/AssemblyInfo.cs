using System.Reflection;
using System.Runtime.CompilerServices;

[assembly: AssemblyProduct("JalbeRa")]
[assembly: AssemblyVersion("1.0.0.0")]
[assembly: InternalsVisibleTo("JalbeRa.Tests")]
