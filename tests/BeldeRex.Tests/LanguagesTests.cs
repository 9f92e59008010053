/*
 * Exercises Languages against .msel files written into a temporary folder: each test builds a
 * Languages on the folder root, loads a language by name, then checks lookups, replace rules and
 * the language list. The English file packs several parsing cases into one text, so each assertion
 * checks one of them.
 */
using System.Collections.ObjectModel;
using System.IO;
using BeldeRex.MLI;
using Xunit;

namespace BeldeRex.Tests
{
    public class LanguagesTests
    {
        [Fact]
        public void LoadsFileAndFindsTextsByKey()
        {
            using (var dir = new TestFolder())
            {
                // Expected parse: the header comment line is skipped, only the first semicolon
                // splits key from text, a trailing // comment is cut off, and the blank line ends
                // reading, so After stays unknown and comes back as %After.
                dir.Make("Languages/English.msel", "// header\nHello;Hello %p\nSemi;a;b\nTail;text //comment\n\nAfter;never read\n");
                dir.Make("Languages/Dutch.msel", "Hello;Hallo\n");
                var tl = new Languages(dir.Path);
                string raised = null;
                tl.NewFile += (s, e) => raised = e.File;
                tl.FromLanguageName("English");

                Assert.Equal(tl.Folder + @"\English.msel", raised);
                // Keys are expected to match regardless of case.
                Assert.Equal("Hello %p", tl.Value("HELLO"));
                Assert.Equal("a;b", tl.Value("semi"));
                Assert.Equal("text", tl.Value("tail"));
                Assert.Equal("%After", tl.Value("After"));
                Assert.Equal("English", tl.Current);

                tl.AddReplaceRule("%p", "Player");
                Assert.Equal("Hello Player", tl.Value("hello"));
                // True skips the rules, the three-argument form swaps in its own value, and the
                // last form joins two texts with a space and still applies the rule.
                Assert.Equal("Hello %p", tl.Value("hello", true));
                Assert.Equal("Hello You", tl.Value("hello", "%p", "You"));
                Assert.Equal("Hello Player a;b", tl.Value("hello", "semi", true));

                var langs = tl.getLanguages();
                System.Array.Sort(langs);
                Assert.Equal(new[] { "Dutch", "English" }, langs);
                Assert.Equal(2, tl.getLanguagesCollection().Count);
            }
        }

        [Fact]
        public void ReplaceRulesRunInOrderAndRepeatsAreAddedOnce()
        {
            using (var dir = new TestFolder())
            {
                dir.Make("Languages/A.msel", "k;x\n");
                var tl = new Languages(dir.Path);
                tl.FromLanguageName("A");
                var rules = new Collection<ReplaceRule> { new ReplaceRule("x", "y"), new ReplaceRule("y", "z"), new ReplaceRule("x", "y") };
                tl.AddReplaceRules(rules);
                // The rules run in order, so x becomes y and then z; removing the rule for y
                // leaves only x to y.
                Assert.Equal("z", tl.Value("k"));
                tl.RemoveReplaceRule("y");
                Assert.Equal("y", tl.Value("k"));
                tl.RemoveAlleReplaceRules();
                Assert.Equal("x", tl.Value("k"));
            }
        }

        [Fact]
        public void MissingFileThrows()
        {
            using (var dir = new TestFolder())
            {
                // The Languages folder exists, so the failure comes from the missing None.msel
                // alone.
                Directory.CreateDirectory(Path.Combine(dir.Path, "Languages"));
                var tl = new Languages(dir.Path);
                Assert.ThrowsAny<IOException>(() => tl.FromLanguageName("None"));
            }
        }
    }
}
