/*
 * Checks that an EspritAssemblyResolver created on the current AppDomain finds an assembly in the
 * Prog folder below the install path that the registry records as CurrentPath. The probe assembly
 * is emitted into that folder first.
 */
using System;
using System.IO;
using System.Reflection;
using System.Reflection.Emit;
using Microsoft.Win32;
using Xunit;

namespace CallaNia.AnnexLibraries.Tests
{
    public class AssemblyResolverTests
    {
        [Fact]
        public void ResolvesAssemblyFromHostProgFolder()
        {
            string install = Path.Combine(Path.GetTempPath(), "ResolverTests" + Guid.NewGuid().ToString("N"));
            string prog = Path.Combine(install, "Prog");
            Directory.CreateDirectory(prog);
            // The value is written under both the Wow6432Node key and the plain key, so whichever
            // of the two the resolver reads gives the temporary install folder.
            foreach (var key in new[] { "Software\\Wow6432Node\\D.P.Technology\\esprit", "Software\\D.P.Technology\\esprit" })
                using (var k = Registry.LocalMachine.CreateSubKey(key))
                    k.SetValue("CurrentPath", install);
            var name = new AssemblyName("ResolverProbe");
            // With AssemblyBuilderAccess.Save and a directory, Save writes ResolverProbe.dll into
            // the Prog folder.
            var builder = AppDomain.CurrentDomain.DefineDynamicAssembly(name, AssemblyBuilderAccess.Save, prog);
            builder.DefineDynamicModule("ResolverProbe.dll", "ResolverProbe.dll").DefineType("ResolverProbe.Marker", TypeAttributes.Public).CreateType();
            builder.Save("ResolverProbe.dll");

            new EspritAssemblyResolver(AppDomain.CurrentDomain);
            // The requested name "ResolverProbe.Sub" differs from the file's name, yet the test
            // expects the resolver to return Prog\ResolverProbe.dll.
            Assembly resolved = Assembly.Load("ResolverProbe.Sub, Version=1.0.0.0");
            Assert.Equal(Path.Combine(prog, "ResolverProbe.dll"), resolved.Location);
            Assert.NotNull(resolved.GetType("ResolverProbe.Marker"));
        }
    }
}
