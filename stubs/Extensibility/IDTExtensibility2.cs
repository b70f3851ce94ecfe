// Stand-in for the add-in connection interface that the host calls on every add-in it loads
// (the Extensibility interop assembly). The NuGet package Microsoft.VisualStudio.Interop, which
// stdole's package brings in, already holds these very types (IDTExtensibility2 and its enums);
// this assembly forwards to them, so that a project that uses stdole and the add-in interface
// sees one Extensibility namespace.
using System.Runtime.CompilerServices;

[assembly: TypeForwardedTo(typeof(Extensibility.ext_ConnectMode))]
[assembly: TypeForwardedTo(typeof(Extensibility.ext_DisconnectMode))]
[assembly: TypeForwardedTo(typeof(Extensibility.IDTExtensibility2))]
