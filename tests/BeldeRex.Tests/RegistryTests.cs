/*
 * Round-trips values, file-type handlers and autostart entries through the registry under fixed
 * BeldeRexTest names, removing each entry again at the end of its test. RegistryEditor stores
 * single values under a chosen hive, while RegistryTools builds multi-key entries such as a ProgID
 * with shell commands and hands out its editor for the checks.
 */
using System.Collections.ObjectModel;
using BeldeRex.Settings;
using Xunit;

namespace BeldeRex.Tests
{
    public class RegistryTests
    {
        [Fact]
        public void SaveGetAndRemoveSetting()
        {
            var reg = new RegistryEditor(RegistryType.CurrentUser);
            reg.SaveSetting(@"Software\BeldeRexTests", "naam", "waarde");
            Assert.Equal("waarde", reg.GetSetting(@"Software\BeldeRexTests", "naam", "x"));
            Assert.Equal("x", reg.GetSetting(@"Software\BeldeRexTests", "anders", "x"));
            // An empty subkey name removes only the named value; the next call removes the whole
            // BeldeRexTests subkey under Software, so reading its default value then gives the
            // null fallback.
            reg.RemoveSetting(@"Software\BeldeRexTests", "", "naam", false);
            Assert.Equal("x", reg.GetSetting(@"Software\BeldeRexTests", "naam", "x"));
            reg.RemoveSetting("Software", "BeldeRexTests", "", false);
            Assert.Null(reg.GetSetting(RegistryType.CurrentUser, @"Software\BeldeRexTests", "", null));
        }

        [Fact]
        public void FileHandlerWithCommands()
        {
            var tools = new RegistryTools();
            var cmds = new Collection<Command> {
                new Command("open", "Open", "player -open \"%1\"", true),
                new Command("queue", "Queue", "player -queue \"%1\"", false) };
            // The open command is flagged true and is expected to become the default verb under
            // Shell; each command gets Shell\verb holding its display text and Shell\verb\command
            // holding its command line.
            tools.AddFileHandler(".brtest", "BeldeRexTest.File", "Test file", "icon.ico", cmds);
            try
            {
                var reg = tools.GetRegistryEditor;
                Assert.True(tools.FileHandleExists(".brtest", "BeldeRexTest.File"));
                Assert.False(tools.FileHandleExists(".brtest", "Other"));
                Assert.Equal("open", reg.GetSetting(RegistryType.ClassesRoot, @"BeldeRexTest.File\Shell", "", null));
                // The editor from RegistryTools is expected to read ClassesRoot when no hive is
                // given.
                Assert.Equal("player -queue \"%1\"", reg.GetSetting(@"BeldeRexTest.File\Shell\queue\command", "", null));

                tools.RemoveCommand("BeldeRexTest.File", "open");
                // Removing the default verb also clears the Shell default value, while the queue
                // command stays.
                Assert.Null(reg.GetSetting(@"BeldeRexTest.File\Shell", "", null));
                Assert.Null(reg.GetSetting(@"BeldeRexTest.File\Shell\open", "", null));
                Assert.Equal("Queue", reg.GetSetting(@"BeldeRexTest.File\Shell\queue", "", null));
            }
            finally
            {
                // Cleanup sits in finally so a failed assertion does not leave the extension and
                // ProgID behind.
                tools.RemoveExtention(".brtest");
                tools.RemoveFileHandle("BeldeRexTest.File");
            }
            Assert.False(tools.FileHandleExists(".brtest", "BeldeRexTest.File"));
            Assert.Null(tools.GetRegistryEditor.GetSetting(RegistryType.ClassesRoot, "BeldeRexTest.File", "", null));
        }

        [Fact]
        public void AutoStart()
        {
            var tools = new RegistryTools();
            Assert.False(tools.GetAutostart("BeldeRexTestStart"));
            tools.AddAutoStart("BeldeRexTestStart", "/usr/bin/player");
            Assert.True(tools.GetAutostart("BeldeRexTestStart"));
            tools.RemoveAutoStart("BeldeRexTestStart");
            Assert.False(tools.GetAutostart("BeldeRexTestStart"));
        }
    }
}
