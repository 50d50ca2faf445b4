/*
 * A section content item whose body is an RTF file kept in the project's folder, named after its
 * ident. Every file operation goes through PathAndFile. SetRtfSource copies an outside file in,
 * OnDelete removes it, and Move carries it over to a new section. Render passes the file to the
 * section's builder on the UI thread. Save and Load keep an optional sibling name and its Next
 * flag.
 */
using System;
using System.Windows.Forms;

using AlvaNo.Document.Sections.Render;

namespace AlvaNo.Document.Sections.Content
{
	public class RTF : Base
	{
		private const string FILENAME = "File";
		private bool _next;
		private string _sibling;

		public RTF(Section section)
			: base(section, null)
		{
		}

		public RTF(Section section, string name)
			: base(section, section.CreateIdent())
		{
			_name = name;
		}

		/// <summary>
		/// Returns false only when an exception is thrown; a missing source leaves the target as it
		/// is and still returns true.
		/// </summary>
		public bool SetRtfSource(string source)
		{
			bool ret = true;
			try
			{
				string target = PathAndFile();
				if (System.IO.File.Exists(source))
				{
					System.IO.File.Copy(source, target, true);
				}
			}
			catch (Exception ex)
			{
				System.Windows.Forms.MessageBox.Show(ex.Message);
				ret = false;
			}
			return ret;
		}

		public override bool OnDelete()
		{
			string file = PathAndFile();
			if (System.IO.File.Exists(file))
			{
				try
				{
					System.IO.File.Delete(file);
				}
				catch (Exception e)
				{
					MessageBox.Show(e.Message);
				}
			}
			// Returns true even when the delete fails, after showing the error.
			return true;
		}

        public override global::Zennelia.Common.XmlSection Save(global::Zennelia.Common.XmlSection root)
		{
            global::Zennelia.Common.XmlSection contentSection = base.Save(root);
			// Next is written only when a sibling is set, which matches Load reading Next only if
			// Sibling exists.
			if (Sibling != null)
			{
				contentSection.AppendChild("Sibling", Sibling);
				contentSection.AppendChild("Next", NextSibling.ToString());
			}
			return contentSection;
		}

        public override void Load(global::Zennelia.Common.XmlSection contentSection)
		{
			base.Load(contentSection);
			string sibling = contentSection.ChildString("Sibling");
			if (sibling != null)
			{
				Sibling = sibling;
				// A missing Next child counts as "false".
				NextSibling = Boolean.Parse(contentSection.ChildString("Next", "false"));
			}
		}

		/// <summary>
		/// The source path is taken before base.Move and the target path after it, so the file
		/// moves to the path derived once base.Move has run. Returns false without calling
		/// base.Move if the file is missing.
		/// </summary>
		public override bool Move(Section section)
		{
			bool ret = false;
			string source = PathAndFile();
			if (System.IO.File.Exists(source))
			{
				if (base.Move(section))
				{
					string target = PathAndFile();
					System.IO.File.Copy(source, target, true);
					System.IO.File.Delete(source);
					ret = true;
				}
			}
			return ret;
		}

		private delegate int RenderDelegate();

		public override int Render()
		{
			System.Windows.Forms.Control control =
				this.Section.SyncControl;
			// When called off the UI thread, Render invokes itself on SyncControl's thread and
			// unboxes the returned int.
			if (control.InvokeRequired)
			{
				RenderDelegate render = new RenderDelegate(Render);
				return (int) control.Invoke(render);
			}
			else
			{
				AlvaNo.Document.Sections.Render.Base section = this._section.Builder;
				string file = PathAndFile();
				int id = section.RenderRTF(file);
				// Records where the content starts in the print document once it has been
				// rendered.
				_pagePosition = section.PrintDocument.ContentStart;
				return id;
			}
		}

		public string FileName()
		{
			return this.Ident + ".rtf";
		}

		public string PathAndFile()
		{
			return System.IO.Path.Combine(this.Section.Project.FilePath, FileName());
		}

		public string Sibling
		{
			get
			{
				return _sibling;
			}
			set
			{
				_sibling = value;
			}
		}

		public bool NextSibling
		{
			get
			{
				return _next;
			}
			set
			{
				_next = value;
			}
		}
	}
}
