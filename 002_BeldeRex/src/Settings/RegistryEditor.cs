/*
 * Wraps Microsoft.Win32 registry access under one root hive, held in _type, and resolves every key
 * through GetKey against that hive. The overloads that take a RegistryType overwrite _type before
 * delegating, so that hive stays chosen for later calls on the same instance. Reads give back a
 * default on any failure. Writes create missing keys and let errors propagate, while removals
 * swallow errors. Command holds one shell verb: a key name, display text, command line and default
 * flag.
 */
using System;


using Microsoft.Win32;

namespace BeldeRex.Settings
{
    /// <summary>
    /// The RegistryEditor can edit the registry easily.
    /// </summary>
    public sealed class RegistryEditor
    {
        /// <summary>
        /// Chooses the hive for every instance method. The default constructor leaves it at the
        /// enum's default value.
        /// </summary>
        private RegistryType _type;


        #region "Constructors"
        /// <summary>
        /// Constructs a new RegistryEditor with the specified root key.
        /// </summary>
        public RegistryEditor(RegistryType type)
        {
            _type = type;
        }

        /// <summary>
        /// Constructs a new RegistryEditor with the default root key.
        /// </summary>
        public RegistryEditor()
        {
        }
        #endregion
        #region "Properties"

        /// <summary>
        /// The selected root key.
        /// </summary>
        public RegistryType Type
        {
            get
            {
                return _type;
            }
            set
            {
                _type = value;
            }
        }
        #endregion
        #region "Child functions"

        /// <summary>
        /// Returns a RegistryKey.
        /// </summary>
        internal RegistryKey GetKey(string name, bool writable)
        {
            try
            {
                RegistryKey k;
                // OpenSubKey gives null for a missing key, and an unrecognised _type also gives
                // null, so callers must handle a null key. The caller owns the returned key.
                switch (_type)
                {
                    case RegistryType.ClassesRoot:
                        k = Registry.ClassesRoot.OpenSubKey(name, writable);
                        break;

                    case RegistryType.CurrentConfig:
                        k = Registry.CurrentConfig.OpenSubKey(name, writable);
                        break;

                    case RegistryType.CurrentUser:
                        k = Registry.CurrentUser.OpenSubKey(name, writable);
                        break;

                    case RegistryType.DynData:
                        k = Registry.DynData.OpenSubKey(name, writable);
                        break;

                    case RegistryType.LocalMachine:
                        k = Registry.LocalMachine.OpenSubKey(name, writable);
                        break;

                    case RegistryType.PreformanceData:
                        k = Registry.PerformanceData.OpenSubKey(name, writable);
                        break;

                    case RegistryType.Users:
                        k = Registry.Users.OpenSubKey(name, writable);
                        break;
                    default:
                        k = null;
                        break;
                }

                return k;
            }
            catch (Exception ex)
            {
                throw ex;
            }
        }
        /// <summary>
        /// Returns a RegistryKey.
        /// </summary>
        public static RegistryKey GetKey(RegistryType type, string name, bool writable)
        {
            // Builds a temporary editor for this one lookup, leaving no hive stored anywhere.
            return new RegistryEditor(type).GetKey(name, writable);
        }
        internal RegistryKey getRootKey(bool writable)
        {
            // Opens the current hive itself, writable, as the parent for CreateSubKey in
            // SaveSetting.
            return GetKey("", writable);
        }

        /// <summary>
        /// Returns a value.
        /// </summary>
        public object GetSetting(RegistryType type, string path, string valueName, object @default)
        {
            // The hive stays switched after this call returns.
            _type = type;
            return GetSetting(path, valueName, @default);
        }
        public object GetSetting(string path, string valueName, object @default)
        {
            try
            {
                // Opens the key read-only, as it only reads. A missing key or value gives the
                // default, since any exception is caught.
                using (RegistryKey k = GetKey(path, false))
                {
                    object o = k.GetValue(valueName);
                    if (o == null) o = @default;
                    return o;
                }
            }
            catch
            {
                return @default;
            }
        }
        public void SaveSetting(RegistryType type, string path, string valueName, object value)
        {
            _type = type;
            SaveSetting(path, valueName, value);
        }
        public void SaveSetting(RegistryType type, string path, string valueName, object value, ValueType valueType)
        {
            _type = type;
            SaveSetting(path, valueName, value, valueType);
        }
        public void SaveSetting(string path, string valueName, object value)
        {
            // CreateSubKey opens path or creates it, including missing parent keys. An empty
            // valueName writes the key's default value, and the kind is inferred from the value's
            // type. Both keys are disposed after the write, and errors propagate.
            using (RegistryKey root = getRootKey(true))
            using (RegistryKey rk = root.CreateSubKey(path))
                rk.SetValue(valueName, value);
        }
        public void SaveSetting(string path, string valueName, object value, ValueType valueType)
        {
            // Same as above, but valueType is converted to RegistryValueKind and passed as the
            // explicit kind.
            using (RegistryKey root = getRootKey(true))
            using (RegistryKey rk = root.CreateSubKey(path))
                rk.SetValue(valueName, value, (RegistryValueKind)valueType);
        }
        public void RemoveSetting(RegistryType type, string path, string subPath, string value, bool clearDefault)
        {
            try
            {
                _type = type;
                RemoveSetting(path, subPath, value, clearDefault);
            }
            catch (Exception ex)
            {
                throw ex;
            }
        }
        public void RemoveSetting(string path, string subPath, string value, bool clearDefault)
        {
            try
            {
                RegistryKey root;
                // Two modes. An empty value without clearDefault deletes the whole subkey tree
                // subPath under path. Otherwise the named value is deleted from path, or from
                // path\subPath when subPath is given. With clearDefault and an empty value, the
                // key's default value is deleted, as RemoveCommand uses.
                if ((value == "") & (clearDefault == false))
                {
                    root = GetKey(path, true);
                    root.DeleteSubKeyTree(subPath);
                }
                else
                {
                    string dPath = path;
                    if (subPath != "")
                        dPath = path + "\\" + subPath;
                    root = GetKey(dPath, true);
                    root.DeleteValue(value);
                }
            }
            catch
            {
            }
        }
        #endregion
    }
    /// <summary>
    /// One shell verb for RegistryTools.AddCommands: Name becomes the verb's key name, Text its
    /// default value, command the command line, and IsDefault makes it the default verb.
    /// </summary>
    public struct Command
    {
        private string _name;
        private string _text;
        private string _cmd;
        private bool _isDefault;

        public string Name
        {
            get
            {
                return _name;
            }
            set
            {
                _name = value;
            }
        }
        public string Text
        {
            get
            {
                return _text;
            }
            set
            {
                _text = value;
            }
        }
        public string command
        {
            get
            {
                return _cmd;
            }
            set
            {
                _cmd = value;
            }
        }
        public bool IsDefault
        {
            get
            {
                return _isDefault;
            }
            set
            {
                _isDefault = value;
            }
        }
        public Command(string name, string text, string cmd, bool isDefault)
        {
            _name = name;
            _text = text;
            _cmd = cmd;
            _isDefault = isDefault;
        }
    }
}
