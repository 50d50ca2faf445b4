/*
 * Gathers the loads of one load case into four collections (wall, ceiling, horizontal, shear)
 * together with its type, action type, group numbers and the Mvo and Mvu values. It also holds a
 * list of internal forces and a reaction record, which internal callers fill. Clone, Copy and
 * Clear go through virtual On methods. ExtractLoads lists the load numbers across all four
 * collections. SetIntForces replaces, accumulates into or appends list entries, and
 * GetSummaryOfReaction folds the 25 reaction segments into index 0.
 */
using System;
using System.Runtime.InteropServices;
using System.Collections;
using System.Collections.Generic;
using Zennelia.MWLib.Interfaces;
using Zennelia.MWLib.Calculation;


namespace Zennelia.MWLib
{
	[ProgId("Zennelia.MWLib.CMWLoadCase")]
	[ClassInterface(ClassInterfaceType.None)]
	[ComDefaultInterface(typeof(IMWLoadCase))]
	public class CMWLoadCase : IMWLoadCase
	{
		// internal
		private int m_ID;								// Identifizierung

		private eMWLoadCaseType m_Typ;
		private eMWActionType m_ActionType;
		private string m_Name;
		private int m_EwGrp;
		private int m_AltGrp;
		private CMWLoadCollection m_WallLoads;
		private CMWLoadCollection m_CeilingLoads;
		private CMWLoadCollection m_HorzLoads;
		private CMWLoadCollection m_ShearLoads;
		private ArrayList m_IntForces;
		private double m_Mvo;
		private double m_Mvu;

		private MWReaction m_Reac;

		/// <summary>
		/// The collections must exist before Clear runs, because OnClear calls Clear on each of
		/// them.
		/// </summary>
		public CMWLoadCase()
		{
			// Objekte instanziieren
			m_WallLoads = new CMWLoadCollection();
			m_CeilingLoads = new CMWLoadCollection();
			m_HorzLoads = new CMWLoadCollection();
			m_ShearLoads = new CMWLoadCollection();
			m_IntForces = new ArrayList();

			
			// Eigenschaften initialisieren
			Clear();
		}

		public CMWLoadCase(int ID) : this()
		{
			m_ID = ID;
		}

		public CMWLoadCase(int ID, eMWLoadCaseType Typ, eMWActionType ActionType, 
		                   string Name, int EWGrp, int AGrp)
			: this(ID)
		{
			m_Typ = Typ;
			m_ActionType = ActionType;
			m_Name = Name;
			m_EwGrp = EWGrp;
			m_AltGrp = AGrp;
		}



		
		internal int ID
		{
			get
			{
				return m_ID;
			}
			set
			{
				m_ID = value;
			}
		}

		public eMWLoadCaseType Typ
		{
			get
			{
				return m_Typ;
			}
			set
			{
				m_Typ = value;
			}
		}

		public eMWActionType ActionType
		{
			get 
			{
				return m_ActionType;
			}
			set 
			{
				m_ActionType = value;
			}
		}

		/// <summary>
		/// Inf and Sup variants share one abbreviation, e.g. GvInf and GvSup both give "Gv";
		/// Undefined and any unlisted type give an empty string.
		/// </summary>
		public string TypName
		{
			get
			{
				switch (Typ)
				{
					case eMWLoadCaseType.GvInf:
						return "Gv";
					case eMWLoadCaseType.GvSup:
						return "Gv";
					case eMWLoadCaseType.GhInf:
						return "Gh";
					case eMWLoadCaseType.GhSup:
						return "Gh";
					case eMWLoadCaseType.GSInf:
						return "Gs";
					case eMWLoadCaseType.GSSup:
						return "Gs";
					case eMWLoadCaseType.QG:
						return "QG";
					case eMWLoadCaseType.Qv:
						return "Qv";
					case eMWLoadCaseType.Qh:
						return "Qh";
					case eMWLoadCaseType.Qs:
						return "Qs";
					case eMWLoadCaseType.Ah:
						return "Ah";
					case eMWLoadCaseType.As:
						return "As";
					default: 
						return "";
				}
			}
		}

		public string Name
		{
			get
			{
				return m_Name;
			}
			set
			{
				m_Name = value;
			}
		}

		public int EWGrp
		{
			get
			{
				return m_EwGrp;
			}
			set
			{
				m_EwGrp = value;
			}
		}

		public int AltGrp
		{
			get
			{
				return m_AltGrp;
			}
			set
			{
				m_AltGrp = value;
			}
		}

		public CMWLoadCollection WallLoads
		{
			get
			{
				return m_WallLoads;
			}
			set
			{
				m_WallLoads = value;
			}
		}

		public CMWLoadCollection CeilingLoads
		{
			get
			{
				return m_CeilingLoads;
			}
			set
			{
				m_CeilingLoads = value;
			}
		}

		public CMWLoadCollection HorzLoads
		{
			get
			{
				return m_HorzLoads;
			}
			set
			{
				m_HorzLoads = value;
			}
		}

		public CMWLoadCollection ShearLoads
		{
			get
			{
				return m_ShearLoads;
			}
			set
			{
				m_ShearLoads = value;
			}
		}

		public double Mvo
		{
			get
			{
				return m_Mvo;
			}
			set
			{
				m_Mvo = value;
			}
		}

		public double Mvu
		{
			get
			{
				return m_Mvu;
			}
			set
			{
				m_Mvu = value;
			}
		}
		
		
		
		// Methoden
		public CMWLoadCase Clone()
		{
			return OnClone();
		}

		public CMWLoadCase Copy(CMWLoadCase lc)
		{
			return OnCopy(lc);
		}

		public void Clear()
		{
			OnClear();
		}

		public bool Verify(CMWErr err)
		{
			return OnVerify(err);
		}

		public bool AsciiWrite(string FileName)
		{
			return OnAsciiWrite(FileName);
		}

		
		public bool AsciiRead(string FileName)
		{
			return OnAsciiRead(FileName);
		}

		/// <summary>
		/// Collects the No of every load in the order wall, ceiling, horizontal, shear. Duplicate
		/// numbers are kept, and four empty collections give an empty array.
		/// </summary>
		public int[] ExtractLoads()
		{
		  ArrayList lastNos = new ArrayList();
		  int[] nos;

      foreach (CMWLoad load in m_WallLoads) {
        lastNos.Add(load.No);
      }
      foreach (CMWLoad load in m_CeilingLoads) {
        lastNos.Add(load.No);
      }
      foreach (CMWLoad load in m_HorzLoads) {
        lastNos.Add(load.No);
      }
      foreach(CMWLoad load in m_ShearLoads) {
        lastNos.Add(load.No);
      }

      nos = new int[lastNos.Count];
      lastNos.CopyTo(nos);

			return nos;
		}

		
		protected virtual CMWLoadCase OnClone()
		{
			return Copy(new CMWLoadCase());
		}

		/// <summary>
		/// The load collections are copied into lc's own collection objects. Internal forces are
		/// written by index with additional false, so existing entries in lc are replaced and
		/// missing ones appended.
		/// </summary>
		protected virtual CMWLoadCase OnCopy(CMWLoadCase lc)
		{
			lc.ID = m_ID;
			lc.Typ = m_Typ;
			lc.ActionType = m_ActionType;
			lc.Name = m_Name;
			lc.EWGrp = m_EwGrp;
			lc.AltGrp = m_AltGrp;
			this.m_WallLoads.Copy(lc.WallLoads);
			this.m_CeilingLoads.Copy(lc.CeilingLoads);
			this.m_HorzLoads.Copy(lc.HorzLoads);
			this.m_ShearLoads.Copy(lc.ShearLoads);

			for (int i = 0; i < m_IntForces.Count; i++)
			{
				lc.SetIntForces(i, (MWInternalForces)m_IntForces[i], false);
			}

			lc.Mvo = m_Mvo;
			lc.Mvu = m_Mvu;
			return lc;
		}
		
		
		/// <summary>
		/// Mvo, Mvu and Reac are left unchanged by a clear.
		/// </summary>
		protected virtual void OnClear()
		{
			m_ID = 0;
			m_Typ = eMWLoadCaseType.Undefined;
			m_ActionType = eMWActionType.Undefined;
			m_Name = "";
			m_EwGrp = 0;
			m_AltGrp = 0;
			m_WallLoads.Clear();
			m_CeilingLoads.Clear();
			m_HorzLoads.Clear();
			m_ShearLoads.Clear();

			m_IntForces.Clear();
		}

		protected virtual bool OnVerify(CMWErr err)
		{
			return true;
		}

		
		protected virtual bool OnAsciiWrite(string FileName)
		{
			return true;
		}

		
		protected virtual bool OnAsciiRead(string FileName)
		{
			return true;
		}




		internal MWReaction Reac
		{
			get
			{
				return m_Reac;
			}
			set
			{
				m_Reac = value;
			}
		}

		internal int GetIntForcesCount()
		{
			return m_IntForces.Count;
		}

		/// <summary>
		/// An out-of-range index returns a default-constructed MWInternalForces instead of
		/// throwing.
		/// </summary>
		internal MWInternalForces GetIntForces(int ID)
		{
			if (0 <= ID && ID < m_IntForces.Count)
				return (MWInternalForces)m_IntForces[ID];
			else
				return new MWInternalForces();
		}

		/// <summary>
		/// Returns a new array holding the entries in list order.
		/// </summary>
		internal MWInternalForces[] GetIntForces()
		{
			int n = 0;
			MWInternalForces[] iforces = new MWInternalForces[m_IntForces.Count];

			foreach (MWInternalForces iforce in m_IntForces) 
			{
				iforces[n] = iforce;
				n++;
			}

			return iforces;
		}

		/// <summary>
		/// For an existing index, additional true adds the eight N, V and M components onto the
		/// stored entry and writes the sum back, so the stored value changes even if the type is a
		/// value type; false replaces the entry. Any other index appends at the end, whatever ID
		/// was: with 3 entries, ID 7 lands at index 3.
		/// </summary>
		internal void SetIntForces(int ID, MWInternalForces iforces, bool additional)
		{
      if (0 <= ID && ID < m_IntForces.Count) {
        if (additional == true) {
          MWInternalForces iforcesOld;

          iforcesOld = (MWInternalForces)m_IntForces[ID];
          iforcesOld.NExd += iforces.NExd;
          iforcesOld.NEyd += iforces.NEyd;
          iforcesOld.NEzd += iforces.NEzd;
          iforcesOld.VExd += iforces.VExd;
          iforcesOld.VEyd += iforces.VEyd;
          iforcesOld.MExd += iforces.MExd;
          iforcesOld.MEyd += iforces.MEyd;
          iforcesOld.MEzd += iforces.MEzd;

          m_IntForces[ID] = iforcesOld;
        }
        else {
          m_IntForces[ID] = iforces;
        }
      }
      else {
        m_IntForces.Add(iforces);
      }
		}

		/// <summary>
		/// Sums Nz, My and Vx over the 25 segments, each weighted by its length xj − xi. The totals
		/// go into index 0 of the returned record only after the loop has read the old index 0.
		/// Example: lengths 1 and 2 with Nz 10 and 5, all other segments of zero length, give Nz[0]
		/// = 20.
		/// </summary>
		internal unsafe MWReaction GetSummaryOfReaction()
		{
			MWReaction reac;
			double lastNx;
			double lastMy;
			double lastVx;

			reac = m_Reac;

			// LastNx berechnen
			lastNx = 0d;
			lastMy = 0d;
			lastVx = 0d;
			for (int i = 0; i < 25; i++)
			{
        lastNx += (reac.xj[i] - reac.xi[i]) * reac.Nz[i];
        lastMy += (reac.xj[i] - reac.xi[i]) * reac.My[i];
				lastVx += (reac.xj[i] - reac.xi[i]) * reac.Vx[i];
			}

			reac.Nz[0] = lastNx;
			reac.My[0] = lastMy;
			reac.Vx[0] = lastVx;
			return reac;
		}
	}
}
