/*
 * Checks SettingTools, which keeps typed settings per user in a text file with lines of
 * name;value;type;user. The first test saves, reloads and compares values and users, the second
 * checks change events and updates, and the third checks removal of an unknown name.
 */
using System;
using System.IO;
using BeldeRex.Settings;
using Xunit;

namespace BeldeRex.Tests
{
    public class SettingsTests
    {
        [Fact]
        public void SaveAndReadRoundTripKeepsTypesAndOtherUsers()
        {
            using (var dir = new TestFolder())
            {
                string file = dir.Make("settings.txt", "vol;30;System.Int32;someoneelse\n");
                var st = new SettingTools(file);
                // The vol line belongs to another user, so it is not found for the current one but
                // is listed by OtherUsers.
                Assert.Equal(-1, st.GetIndexFromName("vol"));
                Assert.Equal(new[] { "someoneelse" }, st.OtherUsers());

                st.PutItem("tl", "English");
                // The second true stores the setting under the user app instead of the current
                // user name.
                st.PutItem("vba", true, true);
                st.PutItem("vol", 70);
                st.PutItem("host", "a;b");
                st.PutItem("size", 5000000000L);
                // Reading with a default adds the setting, which is why pos is found after
                // reloading; reading without a default returns null.
                Assert.Equal(55, st["pos", 55].GetInteger());
                Assert.Null(st["missing"]);
                st.Save();

                var back = new SettingTools(file);
                Assert.Equal("English", back["tl"].setting);
                Assert.Equal(true, back["vba"].setting);
                Assert.Equal("app", back["vba"].User);
                Assert.Equal(70, back["vol"].setting);
                Assert.Equal(55, back["pos"].setting);
                // A value holding a semicolon and a long beyond the Int32 range are expected to
                // come back unchanged and with their types.
                Assert.Equal("a;b", back["host"].setting);
                Assert.Equal(Environment.UserName, back["host"].User);
                Assert.Equal(5000000000L, back["size"].setting);
                Assert.Contains("vol;30;System.Int32;someoneelse", File.ReadAllLines(file));

                back.RemoveSettingsOfUser("someoneelse");
                back.Save();
                Assert.DoesNotContain("vol;30;System.Int32;someoneelse", File.ReadAllLines(file));
            }
        }

        [Fact]
        public void ChangingASettingRaisesSettingChanged()
        {
            var st = new SettingTools();
            st.PutItem("a", 1);
            object changed = null;
            st.SettingChanged += (s, e) => changed = s;
            st["a"].setting = 2;
            // The sender of SettingChanged is the setting item itself.
            Assert.Same(st["a"], changed);
            st.PutItem("a", 3);
            Assert.Equal(3, st["a"].GetInteger());
        }

        [Fact]
        public void RemoveItemOfUnknownNameThrows()
        {
            var st = new SettingTools();
            Assert.Throws<ArgumentOutOfRangeException>(() => st.RemoveItem("nope"));
        }
    }
}
