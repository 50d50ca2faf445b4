/*
 * Splash window kept as one static instance: DoShow creates and displays it only when none exists,
 * and DoHide or the closing handler close it and clear the reference so a later DoShow can open a
 * new one. The constructor fills the labels from the given login and client values and from the
 * title, description and version attributes of the assembly that called DoShow. DoClose uses the
 * _closed flag to skip a second close and marshals Close to the form's thread when needed.
 */
#pragma warning disable 1591
using System;
using System.ComponentModel;
using System.Windows.Forms;
using System.Reflection;

namespace Zennelia.UI.Dialogs
{
	/// <summary>
	/// Startbildschirmdialog für Windows-Programme
	/// </summary>
	public partial class Splash : Form
	{
		/// <summary>
		/// Shared by all static methods; null means no splash is currently shown.
		/// </summary>
		private static Splash _splash = null;
        private bool _closed;


        public static void DoShow(String loginName, String clientName, String clientNumber)
        {
            if (_splash == null)
            {
                // Read inside DoShow, so the calling program's assembly supplies title,
                // description and version rather than this library.
                Assembly asm = Assembly.GetCallingAssembly();
                _splash = new Splash(asm, loginName, clientName, clientNumber);
                _splash.Show();
                // Forces an immediate repaint so the splash is drawn before the caller continues
                // with startup work.
                _splash.Refresh();
            }
        }

        private static void mainForm_FormClosing(object sender, FormClosingEventArgs e)
        {
            if (_splash != null)
                _splash.DoClose();
            _splash = null;
        }

        public static void DoHide()
        {
            if (_splash != null)
            {
                _splash.DoClose();
                _splash = null;
            }
        }

        #region Constructor

		internal Splash(Assembly assembly, String loginName, String clientName, String clientNumber)
		{
			InitializeComponent();

            _labelLoginName.Text = loginName;
            _labelClientName.Text = clientName;
            // Appended, so the client number and, below, the version follow whatever prefix the
            // designer resources put in those labels.
            _labelClientNumber.Text += clientNumber;

            _closed = false;
            _labelSystem.Text = Environment.CurrentOSName(); 
            object[] objects = assembly.GetCustomAttributes(true);
       
            foreach (object obj in objects)
            {
                if (obj is AssemblyTitleAttribute)
                    _labelTitleShort.Text = ((AssemblyTitleAttribute)obj).Title;
                if (obj is AssemblyDescriptionAttribute)
                    _labelTitleLong.Text = ((AssemblyDescriptionAttribute)obj).Description;
            }
            AssemblyName assemblyName = assembly.GetName();
            Version version = assemblyName.Version;
            _labelVersion.Text += version.ToString();   

        }

        #endregion
        #region Dispose
        /// <summary>
		/// Bereinigungsablauf
		/// </summary>
        protected override void Dispose(bool disposing)
        {
            base.Dispose(disposing);
        }

        #region Invokers

        public void DoClose()
        {
            if (_closed)
                return;
            if (InvokeRequired)
            {
                CloseDelegate d = new CloseDelegate(Close);
                Invoke(d);
            }
            else
            {
                _closed = true;
                Close();
            }
        }

		#endregion
		#endregion
		#region Delegates
        /// <summary>
        /// Schließt den Dialog
        /// </summary>
        protected delegate void CloseDelegate();
		#endregion
	}
}
#pragma warning restore 1591
