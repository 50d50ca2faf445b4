/*
 * IniSection holds ordered key/value pairs under a section name, and IniFile collects such
 * sections together with a project path, project name and position name. Write emits an Options
 * block and a Position1 block built from those fields, then every collected pair in the order
 * added, to the file at iniPath. FLProgram.Execute uses it to hand a project and position to the
 * program it starts.
 */
using System.Collections;

namespace Zennelia.Common
{
	public class IniSection
	{
		string _section;
		ArrayList _keys;

		public IniSection(string section)
		{
			_section = section;
			_keys = new ArrayList();
		}

		public int Count
		{
			get {return _keys.Count;}
		}

		public string Name
		{
			get {return _section;}
		}

		/// <summary>
		/// Pairs are appended without checking for an existing key, so duplicates are kept.
		/// </summary>
		public void Add(string key, string value)
		{
			_keys.Add(new string[]{key, value});
		}
		/// <summary>
		/// index must lie within the current pairs, or ArrayList throws.
		/// </summary>
		public void Replace(int index, string key, string value)
		{
			_keys[index] = new string[]{key, value};
		}

		/// <summary>
		/// Returns the pair as a two-element array: key first, then value.
		/// </summary>
		public string[] Keys(int index)
		{
			return (string[])_keys[index];
		}
	}
	public partial class IniFile
	{
		ArrayList _sections;
		bool _silent;
		string _projectPath;
		string _projectName;
		string _positionName;

		public IniFile() : this(null, null, null)
		{
		}

		public IniFile(string projectPath, string projectName, string positionName)
		{
			_sections = new ArrayList();
			_projectPath = projectPath;
			_projectName = projectName;
			_positionName = positionName;
		}

		public void Add(IniSection section)
		{
			_sections.Add(section);
		}

		public void Clear()
		{
			_sections.Clear();
		}

		public void Write(string iniPath)
		{
			IniFile iniFile = new IniFile(iniPath);
			iniFile.WriteValue("Options", "Client", "Manager");
			// Silent adds both NoSplash and Silent under Options.
			if (_silent)
			{
				iniFile.WriteValue("Options", "NoSplash", "True");
				iniFile.WriteValue("Options", "Silent", "True");
			}
			iniFile.WriteValue("Position1", "Input", "FLDB");
			// A missing position writes an empty PosName. Project name and path are always quoted,
			// and a null one becomes two bare quotes because string.Format writes null as empty
			// text.
			if (_positionName != null)
			{
				iniFile.WriteValue("Position1", "PosName", string.Format("\"{0}\"", _positionName));
			}
			else
			{
				iniFile.WriteValue("Position1", "PosName", "");
			}
			iniFile.WriteValue("Position1", "ProName", string.Format("\"{0}\"", _projectName));
			iniFile.WriteValue("Position1", "DataPath", string.Format("\"{0}\"", _projectPath));
			foreach (IniSection section in _sections)
			{
				for (int i = 0; i < section.Count; i ++)
				{
					string[] keys = section.Keys(i);
					iniFile.WriteValue(section.Name, keys[0], keys[1]);
				}
			}
		}

		public string ProjectPath
		{
			get {return _projectPath;}
			set {_projectPath = value;}
		}

		public string ProjectName
		{
			get {return _projectName;}
			set {_projectName = value;}
		}

		public string PositionName
		{
			get {return _positionName;}
			set {_positionName = value;}
		}

		public int Count
		{
			get {return _sections.Count;}
		}
		public bool Silent
		{
			get {return _silent;}
			set {_silent = value;}
		}
	}
}
