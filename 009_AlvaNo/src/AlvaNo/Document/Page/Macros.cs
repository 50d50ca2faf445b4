/*
 * Holds one display text per macro tag and reads and writes them in an XML section. The tags in
 * _names are the only keys: the constructor fills in default German labels, and the copy
 * constructor copies each of them. The enum indexer, MacroName, Save and Load treat position i in
 * _names and the value (EnumMacro)i as the same macro, so the enum order must match the order of
 * _names.
 */
using System.Collections;
using Zennelia.Common;

namespace AlvaNo.Document.Page
{
	public class Macros
	{
	// --- attributes ----------------------------------------------------------------------
		private SortedList		_macros;
	// --- statics -------------------------------------------------------------------------
		public static string[]		_names	= new string[]{ PROJECT, POSITION, DESCRIPT, PROGRAM, PAGE, SHEET, CURDATE, CURTIME, CHANGEDATE, CHANGETIME };
	// --- Construction --------------------------------------------------------------------
		public Macros()
		{
			// The SortedList orders its entries by tag text, not by the order of _names, so the
			// code walks _names to reach the keys in enum order.
			_macros = new SortedList( _names.Length );
			_macros.Add( PROJECT, "Projekt: #" );
			_macros.Add( POSITION, "Position: #" );
			_macros.Add( DESCRIPT, "Beschreibung: #" );
			_macros.Add( PROGRAM, "Programm #" );
			_macros.Add( PAGE, "Seite: #" );
			_macros.Add( SHEET, "Blatt: #" );
			_macros.Add( CURDATE, "#" );
			_macros.Add( CURTIME, "#" );
			_macros.Add( CHANGEDATE, "#" );
			_macros.Add( CHANGETIME, "#" );
		}
		public Macros( Macros macros )
		{
			_macros = new SortedList( _names.Length );
			for ( int i = 0; i < _names.Length; i ++ )
				_macros[_names[i]] = macros[_names[i]];
		}
		public string this[string name]
		{
			get { return _macros[name] as string; }
			set
			{
				// Unknown tags are ignored rather than added, which keeps the key set fixed to the
				// tags in _names.
				if ( _macros.ContainsKey( name ) )
					_macros[name] = value;
			}
		}
		public string this[EnumMacro macro]
		{
			get { return _macros[ _names[(int)macro] ] as string; }
			set { _macros[ _names[(int)macro] ] = value; }
		}
		public void Save( XmlSection macroSection )
		{
			// Count equals _names.Length because the key set never grows. Each entry is written
			// under its enum name, while its value is looked up by tag.
			for ( int i = 0; i < _macros.Count; i ++ )
			{
				EnumMacro e = (EnumMacro) i;
				macroSection.AppendChild( e.ToString(), _macros[_names[i]] );
			}
		}
		public void Load( XmlSection macroSection )
		{
			for ( int i = 0; i < _macros.Count; i ++ )
			{
				EnumMacro e = (EnumMacro) i;
				// When the section lacks a child, the current value is kept, so the defaults
				// remain.
				_macros[_names[i]] = macroSection.ChildString( e.ToString(), _macros[_names[i]] as string );
			}
		}
		public string MacroName( EnumMacro macro )
		{
			return _names[(int)macro];
		}

		public	const string PROJECT	= "<PR>";
		public	const string POSITION	= "<PO>";
		public	const string DESCRIPT	= "<BE>";
		public	const string PROGRAM	= "<PG>";
		public	const string PAGE	= "<NN>";
		public	const string SHEET	= "<BB>";
		public	const string CURDATE	= "<DA>";
		public	const string CURTIME	= "<TA>";
		public	const string CHANGEDATE	= "<DC>";
		public	const string CHANGETIME	= "<TC>";
	}
}
