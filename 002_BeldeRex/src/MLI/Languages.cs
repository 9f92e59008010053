/*
 * Loads a text file of key;text lines, chosen by language name from a folder under the application
 * path, and looks texts up by key with optional search-and-replace rules. Setting File, directly
 * or through FromLanguageName, calls Load to refill the keys and texts collections and then raises
 * NewFile, so subscribers such as FlatButton re-read their captions. Lookups ignore case and
 * return % plus the key when it is not found. The list of languages is built from the file names
 * in Folder, without path and extension.
 */
using System;
using System.Collections.ObjectModel;
using BeldeRex.Events;

namespace BeldeRex.MLI
{
	public sealed class Languages
	{
		// [Events]
		public event EventHandler<NewLanguageEventArgs> NewFile;
		
		#region "     Fields     "
		private System.Text.Encoding enc = System.Text.Encoding.Default;
		private const string slash = @"\";
		private string _folder = "Languages";
		private string _appName = "";
		private string _extention = ".msel";
		private string _file;
		
		private Collection<string> keys;
		private Collection<string> texts;
		
		private Collection<ReplaceRule> _replaceRules;
		
		private string appPath;
		#endregion
		
		#region "     Constructors     "
		/// <summary>
		/// The path is stored with a trailing backslash, so Folder can append the folder name
		/// directly.
		/// </summary>
		public Languages(string AppPath)
		{
			keys = new Collection<string>();
			texts = new Collection<string>();
			_replaceRules = new Collection<ReplaceRule>();
			if (!AppPath.EndsWith(slash)) {
				appPath = AppPath + slash;
			} else { 				appPath = AppPath;
			}
		}
		
		public Languages(string AppPath, System.Text.Encoding enc) : this (AppPath)
		{
			this.enc = enc;
		}		
		
		public Languages(string AppPath, string folder) : this (AppPath)
		{
			// An empty folder name keeps the default Languages folder.
			if (folder.Length != 0) {
				_folder = folder;
			}		
		}
		
		public Languages(string AppPath, string folder, System.Text.Encoding enc) : this (AppPath, folder)
		{
			this.enc = enc;
		}
		
		public Languages(string AppPath, string folder, string AppName) : this (AppPath, folder)
		{
			_appName = AppName;
		}
		
		public Languages(string AppPath, string folder, string AppName, System.Text.Encoding enc) : this (AppPath, folder, AppName)
		{
			this.enc = enc;
		}
		#endregion
		
		#region "     Properties     "
		/// <summary>
		/// With app path C:\Prog\ and no app name this gives C:\Prog\Languages; with app name X it
		/// gives C:\Prog\Languages\X.
		/// </summary>
		public string Folder
		{
			get {
				if (_appName == "") {
					return appPath + _folder;
				} else {
					return appPath + _folder + @"\" + _appName;
				}				
			}
			set {
				_folder = value;
			}
		}
		
		public string File
		{
			get {
				return _file;
			}
			// Load runs before NewFile is raised, so handlers already see the new texts. If Load
			// throws, the event is not raised.
			set {
				_file = value;
				Load();
				
				if (NewFile != null) {
					NewFile(this, new NewLanguageEventArgs(value));
				}
			}
		}
		
		public System.Text.Encoding Encoding
		{
			get {
				return enc;
			}
			set {
				enc = value;
			}
		}
		
		/// <summary>
		/// Strips Folder, its following backslash and everything from the last extension off File;
		/// for example, File ...\Languages\English.msel under Folder ...\Languages gives English.
		/// </summary>
		public string Current
		{
			get {
				string tempFile = _file;
				tempFile = tempFile.Substring(Folder.Length + 1);
				tempFile = tempFile.Substring(0, tempFile.LastIndexOf(_extention));
				
				return tempFile;
			}
		}
		#endregion
		
		public string[] getLanguages()
		{
			string[] returnValue = System.IO.Directory.GetFiles(Folder, "*" + _extention, System.IO.SearchOption.TopDirectoryOnly);
			
			// Each path loses Folder and the following backslash, then everything from the last
			// .msel on.
			for (int i = 0; i <= returnValue.GetUpperBound(0); i++) {
				returnValue[i] = returnValue[i].Substring(Folder.Length + 1);
				returnValue[i] = returnValue[i].Substring(0, returnValue[i].LastIndexOf(_extention));				
			}
			
			return returnValue;
		}
		
		public ReadOnlyCollection<string> getLanguagesCollection()
		{
			Collection<string> langs = new Collection<string>();
			foreach (string file in System.IO.Directory.GetFiles(Folder, "*" + _extention, System.IO.SearchOption.TopDirectoryOnly)) {
				string tempFile = file;
				tempFile = tempFile.Substring(Folder.Length + 1);
				tempFile = tempFile.Substring(0, tempFile.LastIndexOf(_extention));
				langs.Add(tempFile);
			}
			
			return new ReadOnlyCollection<string>(langs);
		}
		
		public void FromLanguageName(string language)
		{
			File = Folder + @"\" + language + _extention;
		}
		
		/// <summary>
		/// Reads with the configured encoding and clears both collections first, so texts from an
		/// earlier file do not remain. Lines starting with // are skipped without ending the read.
		/// A trailing // comment is cut from the character before it. The line splits only at the
		/// first ';', so Save;Save file; now stores key save with text Save file; now.
		/// </summary>
		public void Load()
		{					
			System.IO.StreamReader t = new System.IO.StreamReader(File, enc);
			
			keys.Clear();
			texts.Clear();
			
			string line;
			
			do {
				string[] keyAndText = new string[2];
				line = t.ReadLine();
				
				try {
					if (line.StartsWith("//") == false) {
						if (line == "") {
							// An empty line ends reading, as does a null from end of file or a
							// line with no ';', since each throws into the catch that sets line to
							// "".
							throw new Exception();
						}
						if (line.Contains("//")) {
							line = line.Remove(line.IndexOf("//") - 1);
						}
						keyAndText = line.Split(new char[] { ';' }, 2);
						keys.Add(keyAndText[0].ToLower());
						texts.Add(keyAndText[1]);
					}
				} catch {
                    line = "";
                }
			} while (line != "");
			
			t.Close();
		}

		public void AddReplaceRule(string replace, string with)
		{
			_replaceRules.Add(new ReplaceRule(replace, with));
		}
		
		/// <summary>
		/// ReplaceRule is a struct, so Contains compares both strings and an equal rule is not
		/// added twice; the string overload above adds without this check.
		/// </summary>
		public void AddReplaceRule(ReplaceRule rule)
		{
			if (!_replaceRules.Contains(rule)) {
				_replaceRules.Add(rule);
			}
		}
		
		public void AddReplaceRules(Collection<ReplaceRule> rules)
		{
			foreach (ReplaceRule rule in rules) {
				if (!_replaceRules.Contains(rule)) {
					_replaceRules.Add(rule);
				}
			}
		}
		
		public void RemoveReplaceRule(string replace)
		{
			// Walks backwards so that RemoveAt does not shift entries still to be checked; every
			// rule with that search text is removed.
			for (int i = _replaceRules.Count - 1; i >= 0; i--) {
				if (_replaceRules[i].Replace == replace) {
					_replaceRules.RemoveAt(i);
				}
			}
		}
		
		public void RemoveReplaceRule(ReplaceRule rule)
		{
			_replaceRules.Remove(rule);
		}
		
		public void RemoveAlleReplaceRules()
		{
			_replaceRules.Clear();
		}

		public string Value(string variable)
		{
			return Value(variable, false);
		}
		
		/// <summary>
		/// Keys are stored lower-case, so the lookup ignores case and finds the first matching key.
		/// A missing key makes IndexOf return −1, the indexer throws, and the catch returns % plus
		/// the key. Rules apply in the order they were added, each to the previous result, so rules
		/// a to b and then b to c turn a into c. Passing true skips the rules.
		/// </summary>
		public string Value(string variable, bool dontReplace)
		{
			try {
				string txt=texts[keys.IndexOf(variable.ToLower())];
				
				if (_replaceRules.Count > 0 & !dontReplace) {
					foreach (ReplaceRule rr in _replaceRules) {
						txt = txt.Replace(rr.Replace, rr.With);
					}
				}
				
				return txt;
			} catch {
				return "%" + variable;
			}	
		}
		
		/// <summary>
		/// Applies only the one given replacement, not the stored rules.
		/// </summary>
		public string Value(string variable, string replace, string with)
		{
			try {
				string txt=texts[keys.IndexOf(variable.ToLower())];
				txt = txt.Replace(replace, with);
				
				return txt;
			} catch {
				return "%" + variable;
			}	
		}
			
		/// <summary>
		/// Uses the passed rules in place of the stored ones.
		/// </summary>
		public string Value(string variable, Collection<ReplaceRule> replaceRules)
		{
			try {
				string txt=texts[keys.IndexOf(variable.ToLower())];
				
				foreach (ReplaceRule rr in replaceRules) {
						txt = txt.Replace(rr.Replace, rr.With);
				}
				
				return txt;
			} catch {
				return "%" + variable;
			}	
		}

		/// <summary>
		/// Each part is looked up with the stored rules, so a missing key shows up as % plus that
		/// key inside the result.
		/// </summary>
		public string Value(string firstVariable, string secondVariable, bool addSpace)
		{
			string V1 = Value(firstVariable);
			string V2 = Value(secondVariable);
			
			if (!addSpace) {
				return V1 + V2;
			} else {
				return V1 + " " + V2;
			}
		}
	}

	/// <summary>
	/// Immutable pair of search text and replacement; two rules are equal when both of their
	/// strings are equal.
	/// </summary>
	public struct ReplaceRule
	{
		private string _replace, _with;
		public ReplaceRule(string replace, string with)
		{
			_replace = replace;
			_with = with;
		}
		
		public string Replace
		{
			get { return _replace; }
		}
		
		public string With
		{
			get { return _with; }
		}
	}
}
