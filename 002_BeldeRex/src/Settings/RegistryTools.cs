/*
 * Higher-level helpers over one RegistryEditor. They handle file-type associations in ClassesRoot
 * (an extension pointing at a handler name with a description, icon and shell verbs) and autostart
 * entries under the Run key of the current user or the local machine. Every method sets the
 * editor's hive, either through Type or through an overload, before it writes. That hive change
 * persists on an editor passed in from outside. Association writes let errors propagate, autostart
 * changes swallow them, and queries answer false on failure.
 */
using System;
using System.Collections.Generic;
using System.Collections.ObjectModel;

namespace BeldeRex.Settings
{
    public class RegistryTools
    {
        /// <summary>
        /// Each value under this key names a program to start at logon; the same path is used under
        /// CurrentUser and LocalMachine.
        /// </summary>
        private const string runKeyPath = @"SOFTWARE\Microsoft\Windows\CurrentVersion\Run";

        private RegistryEditor reg;

        #region "Constructors"
        public RegistryTools()
        {
            reg = new RegistryEditor();
        }
        public RegistryTools(RegistryEditor regEditor)
        {
            reg = regEditor;
        }
        #endregion
        #region "Properties"
        public RegistryEditor GetRegistryEditor
        {
            get
            {
                // The shared editor; its Type reflects whichever hive the last call selected.
                return reg;
            }
        }
        #endregion
        #region "Arbitrary file handle functions"
        public void AddFileHandler(string extention, string name, string description, string iconFile, Collection<Command> cmd)
        {
            try
            {
                //Add the handler
                reg.Type = RegistryType.ClassesRoot;
                // Example layout for extension .ext and handler ext.file: .ext's default value is
                // ext.file, ext.file's default is the description, and ext.file\DefaultIcon's
                // default is iconFile. The verbs then go under ext.file\Shell.
                reg.SaveSetting(extention, "", name);
                reg.SaveSetting(name, "", description);
                reg.SaveSetting(name + @"\DefaultIcon", "", iconFile);
                //Add the commands
                if (cmd.Count != 0)
                {
                    AddCommands(name, cmd);
                }
            }
            catch (Exception ex)
            {
                throw ex;
            }
        }

        public void AddExtention(string handleName, string extention)
        {
            reg.SaveSetting(RegistryType.ClassesRoot, extention, "", handleName);
        }
        public void AddCommands(string handleName, Collection<Command> cmd)
        {
            IEnumerator<Command> enu = cmd.GetEnumerator();
            // Set once before the loop, because the three-argument SaveSetting writes to the
            // current hive.
            reg.Type = RegistryType.ClassesRoot;
            while (enu.MoveNext())
            {
                Command cmdr = enu.Current;
                string path = handleName + @"\Shell";
                //Set the default verb
                if (cmdr.IsDefault)
                {
                    // Shell's default value names the default verb; if several commands are
                    // flagged, the last one written wins.
                    reg.SaveSetting(path, "", cmdr.Name);
                }
                //Add the verb
                reg.SaveSetting(path + @"\" + cmdr.Name, "", cmdr.Text);
                //Add the commandline
                reg.SaveSetting(path + @"\" + cmdr.Name + @"\command", "", cmdr.command);
            }
        }
        public void RemoveCommand(string handleName, string commandName)
        {
            string path = handleName + @"\Shell";
            //Reset when selected verb is default
            if ((string)reg.GetSetting(RegistryType.ClassesRoot, path, "", null) == commandName)
            {
                reg.RemoveSetting(path, "", "", true);
            }
            reg.RemoveSetting(path, commandName, "", false);
        }
        public void RemoveFileHandle(string handleName)
        {
            // Passes an empty value without clearDefault, so RemoveSetting takes its subtree
            // branch with an empty subPath on the key at handleName. Any failure is swallowed
            // there.
            reg.RemoveSetting(RegistryType.ClassesRoot, handleName, "", "", false);
        }
        public void RemoveExtention(string extention)
        {
            reg.RemoveSetting(RegistryType.ClassesRoot, extention, "", "", false);
        }
        public bool FileHandleExists(string extention, string handleName)
        {
            try
            {
                // The extension key's default value holds the handler name. A non-string value
                // fails the cast and answers false.
                string name = (string)reg.GetSetting(RegistryType.ClassesRoot, extention, "", null);
                if (name == handleName)
                {
                    return true;
                }
                else
                {
                    return false;
                }
            }
            catch
            {
                return false;
            }
        }
        #endregion
        #region "Autostart functions"
        public void AddAutoStart(string name, string path)
        {
            AddAutoStart(name, path, UserLevel.CurrentUser);
        }

        public void AddAutoStart(string name, string path, UserLevel userLevel)
        {
            try
            {
                // CurrentUser is also used for any UserLevel value not matched below.
                RegistryType uL = RegistryType.CurrentUser;
                switch (userLevel)
                {
                    case UserLevel.CurrentUser:
                        uL = RegistryType.CurrentUser;
                        break;

                    case UserLevel.LocalMachine:
                        uL = RegistryType.LocalMachine;
                        break;
                }
                // Adds a value named name under Run whose data is the program path.
                reg.SaveSetting(uL, runKeyPath, name, path);
            }
            catch
            {
            }
        }
        public bool GetAutostart(string name)
        {
            return GetAutostart(name, UserLevel.CurrentUser);
        }
        public bool GetAutostart(string name, UserLevel userLevel)
        {
            try
            {
                RegistryType uL = RegistryType.CurrentUser;
                switch (userLevel)
                {
                    case UserLevel.CurrentUser:
                        uL = RegistryType.CurrentUser;
                        break;

                    case UserLevel.LocalMachine:
                        uL = RegistryType.LocalMachine;
                        break;
                }
                // A missing value reads as the empty default, so it and empty data both count as
                // not registered.
                return ((string)reg.GetSetting(uL, runKeyPath, name, "") == "") ? false : true;
            }
            catch
            {
                return false;
            }
        }
        public void RemoveAutoStart(string name)
        {
            RemoveAutoStart(name, UserLevel.CurrentUser);
        }
        public void RemoveAutoStart(string name, UserLevel userLevel)
        {
            try
            {
                RegistryType uL = RegistryType.CurrentUser;
                switch (userLevel)
                {
                    case UserLevel.CurrentUser:
                        uL = RegistryType.CurrentUser;
                        break;

                    case UserLevel.LocalMachine:
                        uL = RegistryType.LocalMachine;
                        break;
                }
                // A non-empty name sends RemoveSetting to its DeleteValue branch on the Run key
                // itself.
                reg.RemoveSetting(uL, runKeyPath, "", name, false);
            }
            catch
            {
            }
        }
        #endregion
    }
}
