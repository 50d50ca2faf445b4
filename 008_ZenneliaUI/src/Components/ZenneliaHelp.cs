/*
 * Locates and opens the help document for a program. GetHelpFile probes a fixed sequence of paths
 * and returns the first file that exists. HelpExist and ShowHelp both build on GetHelpFile, so the
 * lookup order is defined in one place. ShowHelp hands the found file to the shell and reports
 * failures, or a missing file, through message boxes.
 */
using System;
using System.ComponentModel;
using System.IO;
using System.Windows.Forms;
using Zennelia.Common;
using Zennelia.UI.Properties;

namespace Zennelia.UI.Components
{
	/// <summary>
	/// Zusammenfassung für ZenneliaHelp.
	/// </summary>
	public class ZenneliaHelp : Component
	{
        private System.ComponentModel.IContainer components;

        /// <summary>
        /// Window whose handle ShowHelp reads; it is null after the parameterless constructor, and
        /// PanelProgram's designer code sets it to the panel.
        /// </summary>
        private Control _owner;

        public ZenneliaHelp()
		{
			InitializeComponent();

			_owner = null;
		}
		/// <summary>
		/// The component is registered in the container before initializing, so disposing the
		/// container disposes this component too.
		/// </summary>
		public ZenneliaHelp(System.ComponentModel.IContainer container)
		{
			///
			/// Erforderlich für die Unterstützung des Windows.Forms-Klassenstruktur-Designer
			///
			container.Add(this);
			InitializeComponent();
		}
        public Control Owner
        {
            get { return _owner; }
            set { _owner = value; }
        }
        public bool HelpExist(FLProgram program)
        {
            return GetHelpFile(program) != null;
        }
        /// <summary>
        /// Probes three locations in order and returns the first that exists, or null when none
        /// does or program is null. Example: Name "Calc" and FileName "calc.exe" try
        /// LanguageShellPath\PDF\Calc.pdf, then ExePath\Deu\PDF\Calc.pdf, then ExePath\calc.hlp.
        /// </summary>
        public string GetHelpFile(FLProgram program)
        {
            if (program == null)
                return null;

            string helpFile = null;

            string sPdfFileName = program.Name + ".pdf";

            string languagePath = Environment.LanguageShellPath;

            string pdfDirectory = Path.Combine(languagePath, "PDF");
            string pdfFilePath = Path.Combine(pdfDirectory, sPdfFileName);
            if (!File.Exists(pdfFilePath))
            {
                // Im deutschen Verzeichnis suchen
                string germanPath = Path.Combine(Environment.ExePath, "Deu");
                pdfDirectory = Path.Combine(germanPath, "PDF");
                pdfFilePath = Path.Combine(pdfDirectory, sPdfFileName);
                if (File.Exists(pdfFilePath))
                {
                    helpFile = pdfFilePath;
                }
            }
            else
            {
                helpFile = pdfFilePath;
            }

            if (helpFile == null)
            {
                // The .hlp fallback is named after the program's file rather than its display
                // name, and lies directly in ExePath.
                string sHlpFileName = Path.GetFileNameWithoutExtension(program.FileName) + ".hlp";
                string sHlpFilePath = Path.Combine(Environment.ExePath, sHlpFileName);
                if (File.Exists(sHlpFilePath))
                {
                    helpFile = sHlpFilePath;
                }
            }
            return helpFile;
        }
        public void ShowHelp(FLProgram program)
        {
            string helpFile = GetHelpFile(program);

            if (helpFile != null)
            {
                try
                {
                    IntPtr owner = _owner == null ? IntPtr.Zero : _owner.Handle;
                    // Any exception from opening the file is shown as an error message and not
                    // rethrown.
                    Zennelia.Common.ShellExecute.ShowFile(helpFile, Environment.ExePath, false);
                }
                catch (Exception exc)
                {
                    Messages.ShowError(exc.Message);
                }
            }
            else
            {
                // Hilfe-Datei exisiert nicht
                string msg = string.Format(Zennelia.UI.Properties.Resources.MSG_NoHelpFile, program.Name);
                Messages.ShowMessage(msg, MessageBoxButtons.OK);
            }

        }

        #region Komponenten-Designer generierter Code

        /// <summary>
        /// Erforderliche Methode für die Designerunterstützung.
        /// Der Inhalt der Methode darf nicht mit dem Code-Editor geändert werden.
        /// </summary>
        private void InitializeComponent()
        {
            components = new System.ComponentModel.Container();
        }

        /// <summary> 
        /// Die verwendeten Ressourcen bereinigen.
        /// </summary>
        protected override void Dispose(bool disposing)
        {
            if (disposing)
            {
                if (components != null)
                {
                    components.Dispose();
                }
            }
            base.Dispose(disposing);
        }
        #endregion
    }
}
