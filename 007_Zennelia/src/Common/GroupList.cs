using System.Collections.Generic;
using System.ComponentModel;
using System.Windows.Forms;
using System.Drawing;
using Zennelia.Common.Helper;


namespace Zennelia.Common
{
    /// <summary>
    /// Liste mit allen ZENNELIA-Programmgruppen.
    /// </summary>
    public class GroupList : System.ComponentModel.Component
    {

        // ** Konstanten **
        internal static string CustomGroup = "Custom";


        // ** Felder **
        #region Interne Felder

        // Container für Komponenten.
        private System.ComponentModel.IContainer components;

        // Standardbilder.
        private System.Windows.Forms.ImageList _imageList;

        // Liste mit allen Programmgruppen.
        private Dictionary<string, PrgGroup> _groups;

		#endregion

		// ** Methoden **
		#region Interne Methoden

		// Dispose-Methode für Container-Komponenten.
		protected override void Dispose( bool disposing )
		{
			if (disposing)
			{
				if (components != null)
				{
					components.Dispose();
				}
			}
			base.Dispose( disposing );
		}

        // Komponenten initialisieren.
        private void InitializeComponent()
        {
            this.components = new System.ComponentModel.Container();
            System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(GroupList));
            this._imageList = new System.Windows.Forms.ImageList(this.components);
            // 
            // _imageList
            // 
            this._imageList.ImageStream = ((System.Windows.Forms.ImageListStreamer)(resources.GetObject("_imageList.ImageStream")));
            this._imageList.TransparentColor = System.Drawing.Color.Transparent;
            this._imageList.Images.SetKeyName(0, "Custom");
            this._imageList.Images.SetKeyName(1, "Zennelia");

        }

		#endregion

		// ** Konstruktoren **
		#region Konstruktoren

        /// <summary>
        /// Standardkonstruktor.
        /// </summary>
        public GroupList() 
        {
            _groups = new Dictionary<string, PrgGroup>(10);

            InitializeComponent();
        }

        /// <summary>
        /// Konstruktor mit Angabe eines Containers.
        /// </summary>
        /// <param name="container">Container für die Komponente.</param>
        public GroupList(IContainer container)
        {
            _groups = new Dictionary<string, PrgGroup>(10);

            // Erforderlich zur Unterstützung des Komponenten-Designer
            container.Add(this);

            //
            // Erforderlich zur Unterstützung des Codes im 
            // Komponenten-Designer.
            //
            InitializeComponent();

		}

		#endregion

		// ** Interne Methoden **
		#region Interne Methoden

        /// <summary>
        /// Erstellt die vollständige Programmliste mit den entsprechenden Parametern.
        /// </summary>
        internal void Create(FLKeysReader reader)
        {          
            _groups.Clear();
            PrgGroup group = reader.FirstGroup( _imageList );
            while(group != null)
            {
                _groups[group.Ident] = group;        
                group = reader.NextGroup();
            }              
        }

		#endregion

        // ** Eigenschaften **
        #region Eigenschaften

        /// <summary>
        /// Liste mit allen Programmgruppen.
        /// </summary>
        public Dictionary<string, PrgGroup> Groups
        {
            get { return _groups; }
        }

        /// <summary>
        /// Bildliste mit den Symbolen aller Programmgruppen.
        /// </summary>
        public ImageList ImageList
        {
            get
            {
                return _imageList;
            }
        }

        #endregion

		// ** Interface-Methoden **
		#region Interface-Methoden

        /// <summary>
        /// Liefer das passende Programmgruppensymbol.
        /// </summary>
        /// <param name="group">Programmgruppe.</param>
        /// <returns>Programmgruppen-Symbol.</returns>
        public Image GroupImage(PrgGroup group)
        {
            return group.Icon;
        }

		#endregion
    }
}
