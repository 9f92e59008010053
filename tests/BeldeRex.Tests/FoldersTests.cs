/*
 * Checks BeldeRex.FileSystem.Folders: the threaded Start lists every nested subfolder in sorted
 * order and raises SearchBegin with Busy true, then SearchFinished with Busy false.
 * StartWithoutThread fills the results on the calling thread, and a path that does not exist
 * throws an IOException.
 */
using System.Collections.Generic;
using System.IO;
using System.Threading;
using BeldeRex.FileSystem;
using Xunit;

namespace BeldeRex.Tests
{
    public class FoldersTests
    {
        [Fact]
        public void FindsEverySubfolderSortedWithAndWithoutThread()
        {
            using (var dir = new TestFolder())
            {
                foreach (var d in new[] { "b/x", "a/y/z", "c" })
                    Directory.CreateDirectory(Path.Combine(dir.Path, d));
                var expected = new List<string>();
                foreach (var d in new[] { "a", "a/y", "a/y/z", "b", "b/x", "c" })
                    expected.Add(Path.Combine(dir.Path, d));

                var events = new List<bool>();
                var finished = new ManualResetEventSlim();
                var f = new Folders { Path = dir.Path };
                f.SearchBegin += (s, e) => events.Add(e.Busy);
                f.SearchFinished += (s, e) => { events.Add(e.Busy); finished.Set(); };
                f.Start();
                // The search runs on another thread, so the test waits up to ten seconds for
                // SearchFinished before reading the result.
                Assert.True(finished.Wait(10000));
                Assert.Equal(expected, f.FoldersStringArray);
                Assert.Equal(new[] { true, false }, events);

                var g = new Folders { Path = Path.Combine(dir.Path, "b") };
                g.StartWithoutThread();
                Assert.Equal(new[] { Path.Combine(dir.Path, "b/x") }, g.FoldersStringCollection);
            }
        }

        [Fact]
        public void StartOnMissingPathThrows()
        {
            var f = new Folders { Path = "/no/such/folder/here" };
            // The exception is expected from Start itself, on the calling thread; ThrowsAny also
            // accepts subclasses such as DirectoryNotFoundException.
            Assert.ThrowsAny<IOException>(() => f.Start());
        }
    }
}
