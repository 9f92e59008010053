/*
 * Gives each test its own temporary folder that is deleted on dispose, and turns off parallel test
 * runs for the whole assembly.
 */
using System;
using System.IO;
using Xunit;

[assembly: CollectionBehavior(DisableTestParallelization = true)]

namespace BeldeRex.Tests
{
    /// <summary>A fresh folder under the temp path, removed again after the test.</summary>
    public sealed class TestFolder : IDisposable
    {
        /// <summary>
        /// A new GUID in N format makes the folder name unique per instance.
        /// </summary>
        public readonly string Path = System.IO.Path.Combine(System.IO.Path.GetTempPath(), "belderex-" + Guid.NewGuid().ToString("N"));

        public TestFolder() { Directory.CreateDirectory(Path); }

        public string Make(string relative, string text = "")
        {
            // Inside this class Path names the field, so the static helpers need the full
            // System.IO name; missing parent folders are created first.
            string full = System.IO.Path.Combine(Path, relative);
            Directory.CreateDirectory(System.IO.Path.GetDirectoryName(full));
            File.WriteAllText(full, text);
            return full;
        }

        /// <summary>
        /// Delete errors are swallowed, so cleanup cannot fail a test.
        /// </summary>
        public void Dispose() { try { Directory.Delete(Path, true); } catch { } }
    }
}
