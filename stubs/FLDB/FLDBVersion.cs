// Stand-in for the version files of the FL database engine: FLDB900.dll and FLDB901.dll, the
// engine's Windows libraries, which AlvaNo looks for in the program folder and whose file version
// (third part 1: the FL-Manager variant) it reads. The engine's functions themselves are in
// fldb.c (libfldb900.so / libFLDBBase.so); these files carry only the version.
using System.Reflection;

[assembly: AssemblyFileVersion("9, 0, 1, 0")]
