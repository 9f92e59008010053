using System;
using System.Collections.ObjectModel;
using System.IO;
using System.Runtime.CompilerServices;

namespace BeldeRex.Settings
{
    /// <summary>
    /// Holds the current user's settings and the shared "app" settings. Other users' lines are kept
    /// apart so Save writes them back unchanged.
    /// </summary>
    public class SettingTools
    {
        /// <summary>
        /// This collection holds the settings!
        /// </summary>
        private Collection<Setting> _settings;
        /// <summary>
        /// Other users' settings are only kept for round-tripping. The indexers and
        /// GetIndexFromName never search them.
        /// </summary>
        private Collection<Setting> _otherUsersSettings;
     
        /// <summary>
        /// This event is raised when the setting is changed using the "Setting" class.
        /// </summary>
        public event EventHandler SettingChanged;
        private string _file = "";

        public SettingTools()
        {
            _settings = new Collection<Setting>();
            _otherUsersSettings = new Collection<Setting>();
        }

        /// <summary>
        /// A missing file leaves both collections empty. Save creates the file later.
        /// </summary>
        public SettingTools(string settingsFile) : this()
        {
            _file = settingsFile;
            if (File.Exists(settingsFile))
                Read();
        }

        /// <summary>
        /// Put an item in the SettingsCollection.
        /// </summary>
        /// <param name="name"></param>
        /// <param name="setting"></param>
        public void PutItem(string name, object setting)
        {
            PutItem(name, setting, false);
        }

        /// <summary>
        /// Put an item in the SettingsCollection.
        /// </summary>
        /// <param name="name"></param>
        /// <param name="setting"></param>
        public void PutItem(string name, object setting, bool app)
        {
            // For an existing name only the value is replaced. The owner stays, and the app flag
            // is ignored.
            int index = -1;
            index = this.GetIndexFromName(name);
            if (index != -1)
            {
                _settings[index].setting = setting;
                return;
            }

            string user;

            // The "app" owner marks a setting shared by all users. Read loads these for everyone.
            if (app)
                user = "app";
            else
                user = this.User();

            Setting s = new Setting(name, setting, user);
            _settings.Add(s);
            // Wiring the event lets changes through Setting.setting surface as SettingChanged.
            s.SettingChanged += new EventHandler(SetChanged);
        }
        protected virtual void SetChanged(object sender, EventArgs e)
        {
            if (this.SettingChanged != null)
                this.SettingChanged(sender, e);
        }

        /// <summary>
        /// Remove settings using the name.
        /// </summary>
        /// <param name="name"></param>
        public void RemoveItem(string name)
        {
            // An unknown name gives index -1, and RemoveAt then throws
            // ArgumentOutOfRangeException.
            _settings.RemoveAt(this.GetIndexFromName(name));
        }

        public void RemoveItem(Setting item)
        {
            _settings.Remove(item);
        }
        
        /// <summary>
        /// Remove Items
        /// </summary>
        /// <param name="index"></param>
        public void RemoveItem(int index)
        {
            _settings.RemoveAt(index);
        }

        public void RemoveOtherUserSettings()
        {
            _otherUsersSettings.Clear();
        }

        public void RemoveSettingsOfUser(string user)
        {
            // Iterating backwards keeps RemoveAt from skipping the item that shifts into the freed
            // slot.
            for (int i = _otherUsersSettings.Count - 1; i >= 0; i--)
            {
                if(_otherUsersSettings[i].User == user)
                {
                    _otherUsersSettings.RemoveAt(i);
                }
            }
        }

        public void RemoveAll(bool inc_ou)
        {
            _settings.Clear();
            if (inc_ou == true)
                _otherUsersSettings.Clear();
        }

        /// <summary>
        /// Returns the first exact, case-sensitive name match, or -1 when there is none.
        /// </summary>
        public int GetIndexFromName(string name)
        {
            var items = _settings.GetEnumerator();

            while (items.MoveNext())
            {
                if (items.Current.Name == name)
                {
                    return _settings.IndexOf(items.Current);
                }
            }

            return -1;
        }

        /// <summary>
        /// Get an item string out of the collection.
        /// </summary>
        /// <param name="index"></param>
        public Setting this[int index] { get { return _settings[index]; } set { _settings[index] = value; } }
        /// <summary>
        /// Get an item string out of the collection.
        /// </summary>
        /// <param name="index"></param>
        public Setting this[string name] { get { return this[name,null,false]; } set {} }
        /// <summary>
        /// Get an item string out of the collection.
        /// </summary>
        /// <param name="index"></param>
        public Setting this[string name, object Default] { get { return this[name, Default,false]; } set { _settings[this.GetIndexFromName(name)] = value; } }
        /// <summary>
        /// Get an item string out of the collection.
        /// </summary>
        /// <param name="index"></param>
        public Setting this[string name, object Default, bool app]
        {
            get 
            {
                string user;

                try
                {
                    // An unknown name gives index -1, and the resulting exception leads to the
                    // default handling below.
                    return _settings[this.GetIndexFromName(name)];
                }
                catch
                {
                    // Without a default nothing is added and null is returned. Otherwise the
                    // default is stored under this name and returned.
                    if (Default == null)
                        return null;

                    if (app)
                        user = "app";
                    else
                        user = this.User();

                    Setting set = new Setting(name, Default, user);

                    _settings.Add(set);
                    set.SettingChanged += new EventHandler(SetChanged);
                    return set;
                }
            }
            set { _settings[this.GetIndexFromName(name)] = value; }
        }

        /// <summary>
        /// Return the name of the current user.
        /// </summary>
        public string User()
        {
            // This login name is compared exactly with the fourth field of each line in Read.
            return System.Environment.UserName;
        }

        /// <summary>
        /// Save the Settings 
        /// </summary>
        public void Save()
        {
            // Each line has the form name;value;type;user, for example
            // "Width;640;System.Int32;app". The existing file is overwritten.
            using (StreamWriter sw = new StreamWriter(_file))
            {
                var Settingsenum = _settings.GetEnumerator();
                var OtherUsersenum = _otherUsersSettings.GetEnumerator();

                // Other users are written first. Read routes every line by its user field, so order
                // does not matter.
                while (OtherUsersenum.MoveNext())
                {
                    Setting ss = OtherUsersenum.Current;
                    sw.WriteLine(ss.Name + ";" + ss.setting.ToString() + ";" + ss.GetSettingsType().ToString() + ";" + ss.User);
                }

                while (Settingsenum.MoveNext())
                {
                    Setting s = Settingsenum.Current;
                    sw.WriteLine(s.Name + ";" + s.setting.ToString() + ";" + s.GetSettingsType().ToString() + ";" + s.User);
                }

                sw.Close();
            }
        }

        /// <summary>
        /// Save the Settings to the specified file.
        /// </summary>
        /// <param name="settingsFile"></param>
        public void Save(string settingsFile)
        {
            _file = settingsFile;
            this.Save();
        }

        /// <summary>
        /// Read Settings from file.
        /// </summary>
        public void Read()
        {
            // Read replaces everything in memory. A line with fewer than four fields may throw.
            // The user is the last field, so a value may hold semicolons.
            _settings.Clear();
            _otherUsersSettings.Clear();
            StreamReader sr = new StreamReader(_file);
            try
            {
                while (!sr.EndOfStream)
                {
                    string openstring = sr.ReadLine();
                    string[] strings = openstring.Split(new char[] { ';' });
                    // Shared and own lines become editable settings. All others go to the
                    // other-users list.
                    if (strings[strings.Length - 1] == "app")
                    {
                        Setting s = new Setting(openstring);
                        _settings.Add(s);
                        s.SettingChanged += new EventHandler(SetChanged);
                    }
                    else if (strings[strings.Length - 1] == User())
                    {
                        Setting s = new Setting(openstring);
                        _settings.Add(s);
                        s.SettingChanged += new EventHandler(SetChanged);
                    }
                    else
                    {
                        _otherUsersSettings.Add(new Setting(openstring));
                    }
                }
            }
            finally
            {
                sr.Close();
            }
        }

        /// <summary>
        /// Read Settings from file.
        /// </summary>
        /// <param name="settingsFile"></param>
        public void Read(string settingsFile)
        {
            _file = settingsFile;
            this.Read();
        }

        /// <summary>
        /// A ReadOnlyCollection with the users in it.
        /// </summary>
        public ReadOnlyCollection<string> OtherUsers()
        {
            // Lists each user once, in order of first appearance.
            Collection<string> users = new Collection<string>();
            var enumerating = _otherUsersSettings.GetEnumerator();
            while(enumerating.MoveNext())
            {
                string user = enumerating.Current.User;
                if (users.IndexOf(user) == -1)
                    users.Add(user);
            }
            return new ReadOnlyCollection<string>(users);
        }
    }
}
