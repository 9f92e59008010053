using System;
using System.Runtime.CompilerServices;

namespace BeldeRex.Settings
{
    public class Setting
    {
        private string _name;
        private object _setting;
        private string _user;

        public event EventHandler SettingChanged;

        public Setting(string name, object setting, string user)
        {
            _name = name;
            _setting = setting;
            _user = user;
        }

        /// <summary>
        /// Parses one line written by SettingTools.Save, for example
        /// "Visible;True;System.Boolean;app" gives a Boolean true. The type and user are the last
        /// two fields, so a value may hold semicolons. Unknown types stay strings.
        /// </summary>
        protected internal Setting(string OpenString)
        {
            string[] setStr = OpenString.Split(new char[] { ';' });
            int n = setStr.Length;
            _name = setStr[0];
            string waarde = string.Join(";", setStr, 1, n - 3);
            switch (setStr[n - 2])
            {
                case "System.String": _setting = waarde; break;
                case "System.Boolean": _setting = Convert.ToBoolean(waarde); break;
                case "System.Int32": _setting = Convert.ToInt32(waarde); break;
                case "System.Int64": _setting = Convert.ToInt64(waarde); break;
                default: _setting = waarde; break;
            }
            _user = setStr[n - 1];
        }

        /// <summary>
        /// Returns the name of the setting.
        /// </summary>
        public string Name { get { return _name; } }
        /// <summary>
        /// Returns or sets the item
        /// </summary>
        public object setting { get { return _setting; } set { _setting = value; this.OnSettingChanged(); } }

        public string GetString() { return Convert.ToString(_setting); }

        public bool GetBoolean() { return Convert.ToBoolean(_setting); }

        public int GetInteger() { return Convert.ToInt32(_setting); }

        /// <summary>
        /// Only an exact type match counts, not a derived type.
        /// </summary>
        public bool ControleerType(Type type)
        {
            if (this.setting.GetType() == type)
                return true;
            return false;
        }

        public string User { get { return _user; } }

        /// <summary>
        /// Save writes this type name, and the parsing constructor switches on it.
        /// </summary>
        public Type GetSettingsType() { return _setting.GetType(); }

        protected virtual void OnSettingChanged()
        {
            if (this.SettingChanged != null)
                this.SettingChanged(this, EventArgs.Empty);
        }
    }
}
