/*
 * Stand-in for the FL calculation programs (the maker's engineering programs, which are not here).
 * The FL Manager starts a program as ExePath/<ExeName>.exe; a try or an installation copies this
 * FLProgram.exe there under that name. It finds itself in the program catalogue (FLKeys) by its file
 * name, which gives its program key and data name.
 *   FLProgram.exe                 shows its window without a position.
 *   FLProgram.exe /C "<ini>"      the hand-off file that Zennelia.Common.FLProgram.Execute writes:
 *       [Position1] ProName, DataPath (folder of the project folders), PosName (empty: a new position);
 *       [Options] Silent=True: no window, the position is saved at once; [OUTPUT] Format, FileName: an
 *       export of the position into that file.
 * Saving creates or changes the position record (key K_POSINFO, program key, position number) in the
 * project's database through the FL database engine, and writes the position's output beside it:
 * <Prg>_<number>.XML (the position document the FL Manager reads) and its page image
 * <Prg>_<number>_img1.png. There is no calculation: the page shows the position's name and a sketch.
 */
using System;
using System.Drawing;
using System.Drawing.Imaging;
using System.IO;
using System.Text;
using System.Windows.Forms;
using System.Xml;
using Zennelia.API;
using Zennelia.API.DB.Structs;
using Zennelia.Common;

namespace FLProgramStandIn
{
	public class Program
	{
		private Zennelia.Common.FLProgram _program;
		private string _projectName;
		private string _projectFile;
		private string _positionName;

		public Program(Zennelia.Common.FLProgram program, string projectName, string dataPath, string positionName)
		{
			_program = program;
			_projectName = projectName;
			_positionName = positionName;
			_projectFile = projectName != null ? FindProject(dataPath, projectName) : null;
		}

		public string ProjectFile { get { return _projectFile; } }
		public string PositionName { get { return _positionName; } }

		[STAThread]
		public static int Main(string[] args)
		{
			string iniPath = null;
			for (int i = 0; i < args.Length - 1; i++)
				if (string.Compare(args[i], "/C", true) == 0)
					iniPath = args[i + 1].Trim('"');

			Zennelia.Common.FLProgram program = new ProgramList(true).FromFile(Application.ExecutablePath);
			if (program == null)
			{
				Console.Error.WriteLine(Path.GetFileName(Application.ExecutablePath) + " steht nicht im Programmkatalog.");
				return 2;
			}
			Program position = null;
			bool silent = false;
			if (iniPath != null)
			{
				IniFile ini = new IniFile(iniPath);
				position = new Program(program, ini.ReadValue("Position1", "ProName", ""), ini.ReadValue("Position1", "DataPath", ""),
					ini.ReadValue("Position1", "PosName", ""));
				silent = string.Compare(ini.ReadValue("Options", "Silent", ""), "True", true) == 0;
				if (position.ProjectFile == null)
				{
					Console.Error.WriteLine("Projekt <" + position._projectName + "> nicht gefunden.");
					return 1;
				}
				string output = ini.ReadValue("OUTPUT", "FileName", "");
				if (silent && position.Save(position.PositionName, ini.ReadValue("OUTPUT", "Format", ""), output) != null)
					return 1;
			}
			if (!silent)
				Application.Run(new Window(program, position));
			return 0;
		}

		/// <summary>die Datenbankdatei des Projekts <paramref name="name"/> in einem der Verzeichnisse unter dataPath</summary>
		private static string FindProject(string dataPath, string name)
		{
			if (!Directory.Exists(dataPath))
				return null;
			foreach (string folder in Directory.GetDirectories(dataPath))
			{
				string file = Path.Combine(folder, "PROJECTDATA.FLDB");
				if (!File.Exists(file))
					continue;
				FLDB db = new FLDB();
				if (!db.Open(file, true))
					continue;
				db.Key1 = FLDB.K_PROINFO;
				db.Key2 = 0;
				PROINFO info = (PROINFO)db.Read(0, typeof(PROINFO));
				db.Close();
				db.Dispose();
				if (string.Compare(info.Name, name, true) == 0)
					return file;
			}
			return null;
		}

		/// <summary>
		/// speichert die Position unter dem Namen <paramref name="name"/> (leer: eine neue Position mit dem
		/// nächsten freien Namen); eine andere Position des Programms mit diesem Namen bleibt unberührt.
		/// Liefert die Fehlermeldung oder null.
		/// </summary>
		public string Save(string name, string format, string outputFile)
		{
			name = name == null ? "" : name.Trim();
			PositionReader db = new PositionReader();
			if (!db.Open(_projectFile))
				return "Die Projektdatei kann nicht geöffnet werden.";
			try
			{
				db.PrgKey = (short)_program.Key;
				int number = 0, found = -1;
				PositionRecord record = new PositionRecord();
				for (short result = db.Read(-1); result > 0; result = db.ReadNext())
				{
					number = Math.Max(number, db._record.Base.Id);
					string existing = db._record.Extend.Name;
					if (_positionName != null && _positionName.Length > 0 && string.Compare(existing, _positionName, true) == 0)
					{
						found = db._record.Base.Id;
						record = db._record;
					}
					else if (name.Length > 0 && string.Compare(existing, name, true) == 0)
						return "Die Position <" + name + "> gibt es in diesem Projekt schon.";
				}
				if (name.Length == 0)
					name = NewName(db);
				uint now = FLDB.UnixTimeFromDateTime(DateTime.Now);
				if (found < 0)
				{
					found = number + 1;
					record.Base.Id = (ushort)found;
					record.Base.CreateTime = now;
					record.Extend.Description = "";
					record.Base.Synopsis = "";
				}
				record.Base.ChangeTime = now;
				record.Base.ProgramVersion = _program.Version;
				record.Base.NameShort = name.Length > 9 ? name.Substring(0, 9) : name;
				record.Page.Count = 1;
				record.Extend.Name = name;
				string ident = _program.Name + "_" + found;
				string folder = Path.GetDirectoryName(_projectFile);
				WriteImage(Path.Combine(folder, ident + "_img1.png"), name);
				WriteXml(Path.Combine(folder, ident + ".XML"), name);
				if (outputFile != null && outputFile.Length > 0)
					File.WriteAllText(outputFile, string.Format("{0}\r\nProjekt: {1}\r\nPosition: {2}\r\nAusgabe: {3}\r\n",
						_program.Description, _projectName, name, format), Encoding.Default);
				db._record = record;
				if (db.Write(found) != 0)
					return "Die Position kann nicht gespeichert werden.";
				_positionName = name;
				return null;
			}
			finally
			{
				db.Close();
				db.Dispose();
			}
		}

		/// <summary>"Position n" mit dem kleinsten n, das im Programm noch frei ist</summary>
		private string NewName(PositionReader db)
		{
			for (int n = 1; ; n++)
			{
				string name = "Position " + n;
				bool exists = false;
				for (short result = db.Read(-1); result > 0 && !exists; result = db.ReadNext())
					exists = string.Compare(db._record.Extend.Name, name, true) == 0;
				if (!exists)
					return name;
			}
		}

		private void WriteXml(string file, string name)
		{
			XmlDocument doc = new XmlDocument();
			XmlElement position = doc.CreateElement("position");
			doc.AppendChild(position);
			XmlElement info = Append(position, "info", null);
			Append(info, "program", _program.Description + " " + _program.Version);
			Append(info, "program_short", _program.Name);
			Append(info, "name", name);
			XmlElement session = Append(position, "session", null);
			session.SetAttribute("Id", DateTime.Now.ToString("yyyyMMddHHmmss"));
			XmlElement input = Append(session, "content", null);
			input.SetAttribute("Id", "1");
			input.SetAttribute("Name", "Eingabe");
			Append(input, "line", "Projekt: " + _projectName);
			Append(input, "line", "Position: " + name);
			Append(input, "line", "Berechnet am " + DateTime.Now.ToString("dd.MM.yyyy HH:mm"));
			XmlElement sketch = Append(session, "content", null);
			sketch.SetAttribute("Id", "2");
			sketch.SetAttribute("Name", "Systemskizze");
			XmlElement graphic = Append(sketch, "graphic", null);
			Append(Append(graphic, "head_graphic", null), "line", "Systemskizze");
			Append(graphic, "image", "img1.png");
			doc.Save(file);
		}

		private static XmlElement Append(XmlElement parent, string name, string text)
		{
			XmlElement element = parent.OwnerDocument.CreateElement(name);
			if (text != null)
				element.InnerText = text;
			parent.AppendChild(element);
			return element;
		}

		/// <summary>das Seitenbild: ein Träger auf zwei Auflagern mit dem Namen der Position</summary>
		private void WriteImage(string file, string name)
		{
			using (Bitmap image = new Bitmap(600, 240))
			{
				image.SetResolution(150, 150);
				using (Graphics g = Graphics.FromImage(image))
				using (Font font = new Font(FontFamily.GenericSansSerif, 14, GraphicsUnit.Pixel))
				{
					g.Clear(Color.White);
					g.DrawString(_program.Description + ": " + name, font, Brushes.Black, 20, 20);
					g.FillRectangle(Brushes.SaddleBrown, 60, 120, 480, 16);
					foreach (int x in new int[] { 60, 540 })
						g.FillPolygon(Brushes.Black, new Point[] { new Point(x, 136), new Point(x - 14, 164), new Point(x + 14, 164) });
					for (int x = 80; x < 540; x += 40)
						g.DrawLine(Pens.Blue, x, 80, x, 118);
				}
				image.Save(file, ImageFormat.Png);
			}
		}
	}

	/// <summary>das Fenster des Programms: Name der Position, Speichern und Beenden</summary>
	public class Window : Form
	{
		private Program _position;
		private TextBox _textName;
		private Label _labelState;

		public Window(Zennelia.Common.FLProgram program, Program position)
		{
			_position = position;
			Text = program.Description + " " + program.Version + " (FL-Programm)";
			ClientSize = new Size(420, 130);
			FormBorderStyle = FormBorderStyle.FixedDialog;
			Label label = new Label();
			label.SetBounds(12, 14, 120, 20);
			label.Text = "Position:";
			_textName = new TextBox();
			_textName.SetBounds(130, 12, 276, 22);
			_labelState = new Label();
			_labelState.SetBounds(12, 46, 396, 36);
			Button save = new Button();
			save.SetBounds(222, 92, 90, 26);
			save.Text = "Speichern";
			save.Click += new EventHandler(OnSave);
			Button close = new Button();
			close.SetBounds(318, 92, 90, 26);
			close.Text = "Beenden";
			close.Click += delegate { Close(); };
			Controls.AddRange(new Control[] { label, _textName, _labelState, save, close });
			AcceptButton = save;
			if (position == null)
			{
				_textName.Enabled = save.Enabled = false;
				_labelState.Text = "Kein Projekt gewählt.";
			}
			else
			{
				_textName.Text = position.PositionName;
				_labelState.Text = position.PositionName.Length > 0 ? "Position aus der Datenbank" : "Neue Position";
			}
		}

		private void OnSave(object sender, EventArgs e)
		{
			if (_textName.Text.Trim().Length == 0)
			{
				MessageBox.Show(this, "Bitte geben Sie einen Namen für die Position ein.", Text);
				return;
			}
			string error = _position.Save(_textName.Text, null, null);
			if (error != null)
				MessageBox.Show(this, error, Text);
			else
				_labelState.Text = "Position <" + _position.PositionName + "> gespeichert.";
		}
	}
}
