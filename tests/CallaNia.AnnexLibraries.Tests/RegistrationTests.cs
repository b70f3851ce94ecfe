/*
 * Registers an add-in, reads its FriendlyName and LoadBehavior back both from HKLM and through the
 * utility, then unregisters it and checks that it is no longer registered.
 */
using System;
using System.IO;
using CallaNia.AnnexLibraries;
using Microsoft.Win32;
using Xunit;

namespace CallaNia.AnnexLibraries.Tests
{
    public class RegistrationTests
    {
        [Fact]
        public void RegisterAndUnregisterAddIn()
        {
            const string name = "RegistrationTests.Connect";
            Assert.True(AddInRegistrationUtilities.RegisterEspritAddIn(name, "Friendly", "Description", 1));
            // The add-in name is appended directly to EspritAddInsKeyName, so that constant has to
            // end in a key separator for this path to open.
            string key = AddInRegistrationUtilities.EspritAddInsKeyName + name;
            using (var k = Registry.LocalMachine.OpenSubKey(key))
            {
                Assert.Equal("Friendly", k.GetValue("FriendlyName"));
                Assert.Equal(1, k.GetValue("LoadBehavior"));
            }
            Assert.Equal(1, AddInRegistrationUtilities.GetEspritAddInLoadBehavior(name));
            Assert.True(AddInRegistrationUtilities.UnregisterEspritAddIn(name));
            Assert.False(AddInRegistrationUtilities.EspritAddInIsRegistered(name));
        }
    }
}
