/*
 * Writes UTF-8 text lines to a log file with AutoFlush, so each line reaches the file as it is
 * added. The constructor truncates the file. If opening fails there, or after close, the next Add
 * reopens it in append mode.
 */
using System;


namespace JALDERO.Install
{
	public class Logger
	{
		private string _logFile;
		private System.IO.StreamWriter sw; 
		public Logger(string filename)
		{
			_logFile = filename;
			try
			{
				// false truncates any existing file; an error is swallowed and leaves sw null for
				// Add to retry.
				sw = new System.IO.StreamWriter(Name,false,System.Text.Encoding.UTF8);
				sw.AutoFlush = true;
			}
			catch
			{}

		}

		public string Name
		{
			get{	return _logFile;}
			set{	_logFile = value;}
		}

		public void Header(string version)
		{
			SystemInfo.OSInfo os = new SystemInfo.OSInfo();
			System.DateTime tm;
			tm = System.DateTime.Now;
			Add("." + tm.ToShortDateString() + " , " + tm.ToShortTimeString());
			Add("." + JALDERO.Install.Properties.Resources.OS, os.GetVersionString());

			Add(".==========================================================");
		}

		public void Add(string text)
		{
			if (sw==null)
			{
				sw = new System.IO.StreamWriter(Name,true,System.Text.Encoding.UTF8);
				sw.AutoFlush = true;
			}
			sw.WriteLine(text);
		}	
		public void Add(string format, object text)
		{
			// text fills the single placeholder; for example ("{0} ok", 5) writes "5 ok".
			Add(String.Format(format, text));
		}

		public void close()
		{
			if (sw!=null)
			{
				sw.Close();
				sw=null;
			}
		}
	}
}
