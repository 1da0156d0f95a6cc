/*
 * Checks that ServiceManager resolves an IResourceManager backed by the cyrino.*.resources files,
 * which are first copied into the bin folder it reads from.
 */
using System;
using System.IO;
using Dratalia.Interfaces;
using Xunit;

namespace Dratalia.Services.Tests
{
    public class ResourceManagerTests
    {
        [Fact]
        public void FactoryLoadsTheResourceManagerWhichStripsTheHotKeyMarker()
        {
            // The manager reads the language files from a "bin" folder under the application base.
            string bin = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "bin");
            Directory.CreateDirectory(bin);
            foreach (string file in Directory.GetFiles(AppDomain.CurrentDomain.BaseDirectory, "cyrino.*.resources"))
            {
                // Overwrite is on, so a rerun over an existing copy does not throw.
                File.Copy(file, Path.Combine(bin, Path.GetFileName(file)), true);
            }

            var resources = new ServiceManager().GetService<IResourceManager>();

            Assert.Equal("OK", resources.GetString("STR_OK"));
            // With language FR and the two markers, the text comes back wrapped in them; the next
            // line shows that an unknown key is returned as the key itself.
            Assert.Equal("[Cancel]", resources.GetString("STR_CANCEL", "FR", "[", "]"));
            Assert.Equal("NO_SUCH_KEY", resources.GetString("NO_SUCH_KEY"));
        }
    }
}
