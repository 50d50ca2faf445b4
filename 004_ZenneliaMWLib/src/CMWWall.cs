using System;
using System.Runtime.InteropServices;

using Zennelia.MWLib.Interfaces;
using Zennelia.MWLib.Calculation;
using Zennelia.MWLib.Helper;
using Zennelia.MWLib.Material;



namespace Zennelia.MWLib
{
	/// <summary>
	/// Enthält Daten einer Wand.
	/// </summary>
	[ClassInterface(ClassInterfaceType.None),ProgId("Zennelia.MWLib.CMWWall")]
	public class CMWWall : IMWWall
	{
		private PointXYZ	m_P1;
		private PointXYZ	m_P2;
		private int			m_MatID;
		private int			m_CrossID;
		private int			m_BeamID;
		private eMWWallType m_Typ;
		private CMWMaterial m_Material;
		private eMWWallSupportingType		m_Supporting;
		private double		m_l0;
		private double		m_d0;
		private double		m_h0;
		private double		m_ds;
		private double		m_d1;
		private double		m_d2;
		private double		m_gz;
		private string		m_Name;

		/// <summary>
		/// Initialisieren der Instanz.
		/// </summary>
		public CMWWall()
		{
			m_Material  = new CMWMaterial();
			m_P1.X			= 0.0;
			m_P1.Y			= 0.0;
			m_P1.Z			= 0.0;
			m_P2.X			= 0.0;
			m_P2.Y			= 0.0;
			m_P2.Z			= 0.0;
			m_MatID		= 0;
			m_CrossID	= 0;
			m_BeamID		= 0;
			m_Typ			= eMWWallType.Undefined;
			m_Supporting	= eMWWallSupportingType.Undefined;
			m_l0			= 0.0;
			m_d0			= 0.0;
			m_h0			= 0.0;
			m_ds			= 0.0;
			m_d1			= 0.0;
			m_d2			= 0.0;
			m_gz			= 0.0;
			m_Name			= "";
		}

		/// <summary>
		/// Initialisieren der Instanz.
		/// </summary>
		public CMWWall(eMWWallType Typ) : this()
		{
			this.Typ = Typ;
		}

		/// <summary>
		/// Initialisieren der Instanz.
		/// </summary>
		public CMWWall(eMWWallType Typ, CMWMaterial Material) : this(Typ)
		{
			Material.Copy(m_Material);
		}

		/// <summary>
		/// Initialisieren der Instanz.
		/// </summary>
		public CMWWall(eMWWallType Typ, CMWMaterial Material, eMWWallSupportingType Supporting) : this(Typ, Material)
		{
			m_Supporting	= Supporting;
		}

		/// <summary>
		/// Initialisieren der Instanz.
		/// </summary>
		public CMWWall(eMWWallType Typ, CMWMaterial Material, eMWWallSupportingType Supporting, double l0, double d0, double h0) : this(Typ, Material, Supporting)
		{
			m_l0	= l0;
			m_d0	= d0;
			m_h0	= h0;
		}

		#region Public Properties

	/// <summary>
	/// Typ der Wand.
	/// - Beton- oder Mauerwand.
	/// </summary>
		public eMWWallType Typ
		{
			get { return m_Typ; }
			set { m_Typ = value; }
		}

		/// <summary>
		/// Material der Wand.
		/// </summary>
		public CMWMaterial Material
		{
			get { return m_Material; }
			set { m_Material = value; }
		}

		/// <summary>
		/// Auskunft über die vorhandene Lagerung.
		/// - Insgesamt dreiseitig gelagert/vierseitig gelagert.
		/// </summary>
		public eMWWallSupportingType Supporting
		{
			get { return m_Supporting; }
			set { m_Supporting = value; }
		}

		/// <summary>
		/// Breite der Wand [cm].
		/// </summary>
		public double l0
		{
			get { return m_l0; }
			set { m_l0 = value; }
		}


		/// <summary>
		/// Dicke der Wand [cm].
		/// </summary>
		public double d0
		{
			get { return m_d0; }
			set { m_d0 = value; }
		}

		/// <summary>
		/// Höhe der Wand [cm].
		/// </summary>
		public double h0
		{
			get { return m_h0; }
			set { m_h0 = value; }
		}

		/// <summary>
		/// Statische Nutzhöhe der Wand [cm].
		/// Nur für Betonwände.
		/// </summary>
		public double ds
		{
			get { return m_ds; }
			set { m_ds = value; }
		}

		/// <summary>
		/// Gibt die effektive Wandbreite an.
		/// </summary>
		public double b
		{
			get
			{
				switch(Supporting)
				{
					case eMWWallSupportingType.ThreeSideSupported :	return l0 + 0.5 * d1;
					case eMWWallSupportingType.FourSideSupported  : return l0 + 0.5 * (d1 + d2);
				}
				return 0.0;
			}
		}

		/// <summary>
		/// Breite der seitlichen Auflagerung [cm].
		/// </summary>
		public double d1
		{
			get { return m_d1; }
			set { m_d1 = value; }
		}

		/// <summary>
		/// Breite der seitlichen Auflagerung [cm].
		/// </summary>
		public double d2
		{
			get { return m_d2; }
			set { m_d2 = value; }
		}

		/// <summary>
		/// Wichte der Wand [kN/m^3].
		/// </summary>
		public double g0
		{
			get
			{
				return (this.Material.Gamma * d0);
			}
		}


		/// <summary>
		/// Zusätzliche konstante Auflast [kN/m^2].
		/// </summary>
		public double gz
		{
			get { return m_gz; }
			set { m_gz = value; }
		}

		/// <summary>
		/// Wandgewicht [kN/m^2].
		/// </summary>
		public double gw
		{
			get { return g0 + gz; }
		}

		public string Name
		{
			get { return m_Name; }
			set { m_Name = value; }
		}
		#endregion

		#region Internal Properties
		internal PointXYZ P1
		{
			get { return m_P1; }
			set { m_P1 = value; }
		}

		internal PointXYZ P2
		{
			get { return m_P2; }
			set { m_P2 = value; }
		}

		internal int MatID
		{
			get { return m_MatID; }
			set { m_MatID = value; }
		}

		internal int CrossID
		{
			get { return m_CrossID; }
			set { m_CrossID = value; }
		}

		internal int BeamID
		{
			get { return m_BeamID; }
			set { m_BeamID = value; }
		}
		#endregion


		/// <summary>
		/// Erzeugt ein Duplikat der Instanz.
		/// </summary>
		public CMWWall Clone()
		{
			return OnCopy(new CMWWall());
		}

		/// <summary>
		/// Kopiert die instanz in eine bestehende Instanz.
		/// Kopierte Daten überschreiben bestehende Daten.
		/// </summary>
		public CMWWall Copy(CMWWall w)
		{
			return OnCopy(w);
		}

		/// <summary>
		/// Löscht alle verwaltete Daten.
		/// </summary>
		public void Clear()
		{
			OnClear();
		}


		/// <summary>
		/// Prüft die Instanz.
		/// </summary>
		public bool Verify(CMWErr err)
		{
			return OnVerify(err);
		}


		internal bool AsciiWrite(System.IO.TextWriter tw, int ID)
		{
			string nr, typ, supp, hs, ds, l, leff, nrw, d1, d2;

			nr = ID.ToString().PadLeft(3);
			typ = ((Int32)this.Typ).ToString().PadLeft(3);
			supp = ((Int32)this.Supporting).ToString().PadLeft(3);
			hs = this.h0.ToString("F4").PadLeft(10);
			ds = this.d0.ToString("F4").PadLeft(10);
			l = this.l0.ToString("F4").PadLeft(10);
			leff = this.b.ToString("F4").PadLeft(10);
			nrw = ID.ToString().PadLeft(5);
			d1 = this.d1.ToString("F4").PadLeft(10);
			d2 = this.d2.ToString("F4").PadLeft(10);

            tw.WriteLine(" MW_WALL_PARAM {0} {1} {2} {3} {4} {5} {6} {7} {8} {9} '{10}'",
               nr, typ, supp, hs, ds, l, leff, nrw, d1, d2, Name);
			return true;
		}

		
		public bool AsciiRead(string line)
		{
			object[] values;

			values = TextHelper.GetValues(line, 11);

			int nextValue = 0;
			nextValue++;
			Typ = (eMWWallType)((Int32)values[nextValue++]);
			Supporting = (eMWWallSupportingType)((Int32)values[nextValue++]);
			h0 = (double)values[nextValue++];
			d0 = (double)values[nextValue++];
			l0 = (double)values[nextValue++];
			nextValue++;
			nextValue++;
			d1 = (double)values[nextValue++];
			d2 = (double)values[nextValue++];
			Name = values[nextValue] != null ? values[nextValue].ToString() : "";
			return true;
		}

		/// <summary>
		/// Erzeugt die Eigengewichtslast der Wand.
		/// </summary>
		public CMWLoad GetWallDeathLoad(double a, int nw)
		{
			return OnGetWallDeathLoad(a, nw);
		}

		
		#region OnEvents

		/// <summary>
		/// Erzeugt ein Duplikat.
		/// </summary>
		protected  virtual CMWWall OnClone()
		{
			return OnCopy(new CMWWall());
		}

		/// <summary>
		/// Kopiert die Wand in eine bestehende Wand.
		/// </summary>
		protected  virtual CMWWall OnCopy(CMWWall w)
		{
			w.P1			= m_P1;
			w.P2			= m_P2;
			w.MatID			= m_MatID;
			w.CrossID		= m_CrossID;
			w.BeamID		= m_BeamID;
			w.Typ			= m_Typ;
			m_Material.Copy(w.Material);
			w.Supporting	= m_Supporting;
			w.l0			= m_l0;
			w.d0			= m_d0;
			w.h0			= m_h0;
			w.ds			= m_ds;
			w.d1			= m_d1;
			w.d2			= m_d2;
			w.gz			= m_gz;
			w.Name			= m_Name;
			return w;
		}

		/// <summary>
		/// Löscht die interne Daten der Instanz.
		/// </summary>
		protected  virtual void OnClear()
		{
			m_P1.X			= 0.0;
			m_P1.Y			= 0.0;
			m_P1.Z			= 0.0;
			m_P2.X			= 0.0;
			m_P2.Y			= 0.0;
			m_P2.Z			= 0.0;
			m_MatID		= 0;
			m_CrossID	= 0;
			m_BeamID		= 0;
			m_Typ			= eMWWallType.Undefined;
			m_Material.Clear();
			m_Supporting	= eMWWallSupportingType.Undefined;
			m_l0			= 0.0;
			m_d0			= 0.0;
			m_h0			= 0.0;
			m_ds			= 0.0;
			m_d1			= 0.0;
			m_d2			= 0.0;
			m_gz			= 0.0;
			m_Name			= "";
		}


		/// <summary>
		/// Prüft die Daten der Instanz.
		/// </summary>
		protected virtual bool OnVerify(CMWErr err)
		{
			err.ErrType		= eMWErrType.NoErr;
			err.TargetSite	= eMWTargetSite.NoError;
			err.ErrNumber	= eMWErrNumber.NoMessage;

			if(Typ == eMWWallType.Undefined)
			{
				err.ErrType		= eMWErrType.Error;
				err.TargetSite	= eMWTargetSite.Wall;
				err.ErrNumber	= eMWErrNumber.WallInvalidType;
				return false;
			}

			if(Supporting == eMWWallSupportingType.Undefined)
			{
				err.ErrType		= eMWErrType.Error;
				err.TargetSite	= eMWTargetSite.Wall;
				err.ErrNumber	= eMWErrNumber.WallInvalidSupporting;
				return false;
			}

			if(h0 < 24.0)
			{
				err.ErrType		= eMWErrType.Error;
				err.TargetSite	= eMWTargetSite.Wall;
				err.ErrNumber	= eMWErrNumber.WallInvalidMinH0;
				return false;
			}

			if(d0 < 11.5)
			{
				err.ErrType		= eMWErrType.Error;
				err.TargetSite	= eMWTargetSite.Wall;
				err.ErrNumber	= eMWErrNumber.WallInvalidMinD0;
				return false;
			}


			if(l0 < 24.0)
			{
				err.ErrType		= eMWErrType.Error;
				err.TargetSite	= eMWTargetSite.Wall;
				err.ErrNumber	= eMWErrNumber.WallInvalidMinL0;
				return false;
			}

			switch(Supporting)
			{
				case eMWWallSupportingType.ThreeSideSupported :
					if(d1 < 11.5)
					{
						err.ErrType		= eMWErrType.Error;
						err.TargetSite	= eMWTargetSite.Wall;
						err.ErrNumber	= eMWErrNumber.WallInvalidMinD1;
						return false;
					}
					break;

				case eMWWallSupportingType.FourSideSupported :
					if(d1 < 11.5)
					{
						err.ErrType		= eMWErrType.Error;
						err.TargetSite	= eMWTargetSite.Wall;
						err.ErrNumber	= eMWErrNumber.WallInvalidMinD1;
						return false;
					}

					if(d2 < 11.5)
					{
						err.ErrType		= eMWErrType.Error;
						err.TargetSite	= eMWTargetSite.Wall;
						err.ErrNumber	= eMWErrNumber.WallInvalidMinD2;
						return false;
					}
					break;
			}

			if(gz < 0.0)
			{
				err.ErrType		= eMWErrType.Error;
				err.TargetSite	= eMWTargetSite.Wall;
				err.ErrNumber	= eMWErrNumber.WallInvalidGz;
				return false;
			}
			return true;
		}

		/// <summary>
		/// Erzeugt die Lasten der Wand.
		/// </summary>
		protected  virtual CMWLoad OnGetWallDeathLoad(double a, int nw)
		{
			CMWLoad l;
			l = new CMWLoad(eMWLoadType.TangentialLoad, eMWAxis.AxisZ, gw, 0.0, a, 0.0, 0.0, h0);
			l.Ref = nw;
			return l;
		}
		#endregion
	}
}
