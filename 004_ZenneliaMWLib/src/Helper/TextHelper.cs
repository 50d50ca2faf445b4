/*
 * Line-based helpers for the tagged text format. GetLines drops '@' comment lines and empty lines,
 * GetValueLines picks the lines that carry a tag, and GetValues and GetValue split a line into
 * Int32, Double or quoted string values. Number parsing uses the current thread culture, which
 * ModifyCulture switches to a '.' decimal separator until RestoreCulture puts the saved culture
 * back.
 */
using System;
using System.Collections;
using System.Globalization;
using System.IO;
using System.Threading;

namespace Zennelia.MWLib.Helper
{
	internal static class TextHelper
	{
		#region CI

		/// <summary>
		/// Shared between ModifyCulture and RestoreCulture, so only one such pair can be active at
		/// a time; a second ModifyCulture overwrites the saved culture.
		/// </summary>
		static Thread thread;
		static CultureInfo ci;

		public static void ModifyCulture()
		{
			thread = Thread.CurrentThread;
			ci = (CultureInfo)thread.CurrentCulture.Clone();
			// Only the decimal separator is changed; every other setting of the current culture is
			// kept.
			CultureInfo invariant = (CultureInfo)ci.Clone();
			invariant.NumberFormat.NumberDecimalSeparator = ".";

			thread.CurrentCulture = invariant;
		}

		/// <summary>
		/// Precondition: ModifyCulture must have run first, otherwise thread is null and this call
		/// throws.
		/// </summary>
		public static void RestoreCulture()
		{
			thread.CurrentCulture = ci;
			thread = null;
			ci = null;
		}

		#endregion
		/// <summary>
		/// Reads to the end of the reader. Lines starting with '@' and empty lines are dropped, but
		/// lines containing only spaces are kept.
		/// </summary>
		public static string[] GetLines(TextReader tr)
		{
			string line;
			ArrayList arrlst = new ArrayList();
			while ((line = tr.ReadLine()) != null)
			{
				if (!line.StartsWith("@") && line != "")
				{
					arrlst.Add(line);
				}
			}
			return (string[])arrlst.ToArray(typeof(string));
		}
		
		public static bool ValidateFormat(string[] lines)
		{
			for (int i = lines.GetLowerBound(0); i <= lines.GetUpperBound(0); i++)
			{
				// True when any single line contains both "Programm" and "MWX".
				if (lines[i].Contains("Programm") && lines[i].Contains("MWX"))
				{
					return true;
				}
			}
			return false;
		}
		
		public static bool ValidateVersion(string[] lines, double AsciiVersion)
		{
			for (int i = lines.GetLowerBound(0); i <= lines.GetUpperBound(0); i++)
			{
				if (lines[i].Contains("Version"))
				{
					// True when some line contains "Version" together with "1.0" or "2.0".
					if (lines[i].Contains("1.0") || lines[i].Contains("2.0"))
					{
						return true;
					}
				}
			}
			return false;
		}

		public static bool GetValueLine(string[] lines, string Ctrl, ref string line)
		{
			for (int i = lines.GetLowerBound(0); i <= lines.GetUpperBound(0); i++)
			{
				if (lines[i].Contains(Ctrl))
				{
					// gefunden
					line = lines[i].Replace(Ctrl, "").Trim();
					return true;
				} 
			}
			return false;
		}

		
		/// <summary>
		/// The first pass counts matches so the array is sized exactly; the second pass fills it.
		/// With no match, ValueLines is null and the method returns false.
		/// </summary>
		public static bool GetValueLines(string[] lines, string Ctrl, out string[] ValueLines)
		{
			Int32 cnt = 0;
			for (int i = lines.GetLowerBound(0); i <= lines.GetUpperBound(0); i++)
			{
				if (lines[i].Contains(Ctrl))
				{
					// gefunden
					cnt = cnt + 1;
				}
			}
			if (cnt > 0)
			{
				ValueLines = new string[cnt];
				cnt = 0;
				for (int i = lines.GetLowerBound(0); i <= lines.GetUpperBound(0); i++)
				{
					if (lines[i].Contains(Ctrl))
					{
						// gefunden
						ValueLines[cnt] = lines[i].Replace(Ctrl, "").Trim();
						cnt = cnt + 1;
					}
				}
				return true;
			}
			ValueLines = null;
			return false;
		}

		/// <summary>
		/// Collects values in order until GetValue returns null. Fewer tokens than count leave
		/// trailing null entries, and more tokens than count throw IndexOutOfRangeException. A
		/// token that fails to parse ends the read early.
		/// </summary>
		public static object[] GetValues(string line, int count)
		{
			int i = 0;
			object val;
			object[] Values = new object[count];
			do
			{
				val = GetValue(ref line);

				if (val != null)
				{
					Values[i] = val;
					i = i + 1;
				}
			}
			while (val != null);
			return Values;
		}		
		/// <summary>
		/// Example: "3 2.5000 'Sand'" yields 3 as Int32, then 2.5 as Double, then "Sand" as string,
		/// leaving the line empty. An empty line returns null.
		/// </summary>
		public static object GetValue(ref string line)
		{
			 if (line != "")
			 {
				 object retval = null;
				 int pos = 0;
				 string s = "";
				 if (line.StartsWith("'"))
				 {
					 // A quoted token needs a closing quote; without one, IndexOf returns -1 and
					 // Substring throws.
					 pos = line.IndexOf("'", 1);
					 retval = line.Substring(1, pos - 1).Trim();
					 if (line.Length - (pos+1) > 0)
					 {
						 line = line.Substring(pos + 1, line.Length - (pos + 1)).TrimStart();
					 }
					 else
					 {
						 line = "";
					 }
				 }
				 else
				 {
					 // A token ends at the next space, searched from index 1. With no space, the
					 // whole rest of the line is the token.
					 pos = line.IndexOf(" ", 1);
					 if (pos > 0)
						 s = line.Substring(0, pos);
					 else
						 s = line;
					 // Int32 is tried first, so "0.5000" fails that parse and becomes a Double,
					 // while "1" stays an Int32.
					 try
					 {
						 try
						 {
							 retval = Convert.ToInt32(s);
						 }
						 catch
						 {
							 retval = Convert.ToDouble(s);
						 }
					 }
					 catch 
					 {
						 return null;
					 }
					 finally
					 {
						 // Runs on failure too, so the line advances past the token even when null
						 // is returned. A position of -1 means the last token was consumed, and
						 // the line becomes empty.
						 if (pos >= 0)
						 {
							 line = line.Substring(pos, line.Length - pos).TrimStart();
						 }
						 else
						 {
							 line = "";
						 }
					 }
				 }
				 return retval;
			 }
			 return null;
		}
	}
}
