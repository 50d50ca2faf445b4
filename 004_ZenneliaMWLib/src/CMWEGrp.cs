/*
 * Holds the data of one action group: an ID, an action type, a name, four gamma factors and three
 * psi values, exposed to COM through the IMWEGrp interface. Clear, Clone and Copy pass straight to
 * the public OnClear, OnClone and OnCopy members. OnClone builds a default instance and fills it
 * through OnCopy, so both paths copy the same ten fields. AsciiWrite turns the current values into
 * one fixed-width text record.
 */
using System;
using System.Runtime.InteropServices;

using Zennelia.MWLib.Interfaces;


namespace Zennelia.MWLib
{
	/// <summary>
	/// Action group with partial safety and combination factors.
	/// </summary>
	[ClassInterface(ClassInterfaceType.None),ComDefaultInterface(typeof(Zennelia.MWLib.Interfaces.IMWEGrp))]
	[ProgId("Zennelia.ColLib.CMWEGrp")]
	public class CMWEGrp : IMWEGrp
	{
		int m_ID;
		eMWActionType m_Typ;
		string m_Name;
		double m_GammaFInfPT;
		double m_GammaFSupPT;
		double m_GammaFInfA;
		double m_GammaFSupA;
		double m_Psi0;
		double m_Psi1;
		double m_Psi2;

		/// <summary>
		/// Initialize a new instance.
		/// </summary>
		public CMWEGrp()
		{
			m_ID			= 0;
			m_Typ			= eMWActionType.Undefined;
			m_Name			= "";
			m_GammaFInfPT	= 0.0;
			m_GammaFSupPT	= 0.0;
			m_GammaFInfA	= 0.0;
			m_GammaFSupA	= 0.0;
			m_Psi0			= 0.0;
			m_Psi1			= 0.0;
			m_Psi2			= 0.0;
		}

		/// <summary>
		/// Initialize a new instance.
		/// </summary>
		public CMWEGrp(int ID, eMWActionType Typ, string Name) : this()
		{
			m_ID	= ID;
			m_Typ	= Typ;
			m_Name	= Name;
		}

		public int ID
		{
			get { return m_ID; }
			set { m_ID = value; }
		}


		public eMWActionType Typ
		{
			get { return m_Typ; }
			set { m_Typ = value; }
		}


		public string Name
		{
			get { return m_Name; }
			set { m_Name = value; }
		}


		public double GammaFInfPT
		{
			get { return m_GammaFInfPT; }
			set { m_GammaFInfPT = value; }
		}


		public double GammaFSupPT
		{
			get { return m_GammaFSupPT; }
			set { m_GammaFSupPT = value; }
		}


		public double GammaFInfA
		{
			get { return m_GammaFInfA; }
			set { m_GammaFInfA = value; }
		}


		public double GammaFSupA
		{
			get { return m_GammaFSupA; }
			set { m_GammaFSupA = value; }
		}


		public double Psi0
		{
			get { return m_Psi0; }
			set { m_Psi0 = value; }
		}


		public double Psi1
		{
			get { return m_Psi1; }
			set { m_Psi1 = value; }
		}


		public double Psi2
		{
			get { return m_Psi2; }
			set { m_Psi2 = value; }
		}


		public void Clear()
		{
			OnClear();
		}

		public CMWEGrp Clone()
		{
			return OnClone();
		}


		/// <summary>
		/// Writes into the given instance and returns that same object, not a new one; a null
		/// argument fails at the first assignment in OnCopy.
		/// </summary>
		public CMWEGrp Copy(CMWEGrp e)
		{
			return OnCopy(e);
		}



		internal bool AsciiWrite(System.IO.TextWriter tw)
		{
			string nr, typ, gfip, gfsp, gfia, gfsa, psi0, psi1, psi2;

			// ID and type are padded to width 3, the gammas to 11 and the psi values to 10; for
			// example, 1.35 becomes "1.3500" and then gets five leading spaces. PadLeft never
			// truncates, so longer values widen their column.
			nr		= this.ID.ToString().PadLeft(3);
			// The type is written as its underlying integer value, not its enum name.
			typ		= ((Int32)this.Typ).ToString().PadLeft(3);
			gfip	= this.GammaFInfPT.ToString("F4").PadLeft(11);
			gfsp	= this.GammaFSupPT.ToString("F4").PadLeft(11);
			gfia	= this.GammaFInfA.ToString("F4").PadLeft(11);
			gfsa	= this.GammaFSupA.ToString("F4").PadLeft(11);
			psi0	= this.Psi0.ToString("F4").PadLeft(10);
			psi1	= this.Psi1.ToString("F4").PadLeft(10);
			psi2	= this.Psi2.ToString("F4").PadLeft(10);

			// Name is not part of the record, and the method returns true in every case that gets
			// this far.
			tw.WriteLine(" MW_EWGRP {0} {1} {2} {3} {4} {5} {6} {7} {8}",
            nr, typ, gfip, gfsp, gfia, gfsa, psi0, psi1, psi2);
			return true;
		}

		#region OnEvents

		/// <summary>
		/// Resets every field to the same defaults the parameterless constructor sets.
		/// </summary>
		public void OnClear()
		{
			m_ID			= 0;
			m_Typ			= eMWActionType.Undefined;
			m_Name			= "";
			m_GammaFInfPT	= 0.0;
			m_GammaFSupPT	= 0.0;
			m_GammaFInfA	= 0.0;
			m_GammaFSupA	= 0.0;
			m_Psi0			= 0.0;
			m_Psi1			= 0.0;
			m_Psi2			= 0.0;
		}


		public CMWEGrp OnClone()
		{
			return OnCopy(new CMWEGrp());
		}

		public CMWEGrp OnCopy(CMWEGrp e)
		{
			e.ID			= m_ID;
			e.Typ			= m_Typ;
			e.Name			= m_Name;
			e.GammaFInfPT	= m_GammaFInfPT;
			e.GammaFSupPT	= m_GammaFSupPT;
			e.GammaFInfA	= m_GammaFInfA;
			e.GammaFSupA	= m_GammaFSupA;
			e.Psi0			= m_Psi0;
			e.Psi1			= m_Psi1;
			e.Psi2			= m_Psi2;
			return e;
		}


		protected virtual bool OnAsciiWrite(string FileName)
		{
			return true;
		}

		protected virtual bool OnAsciiRead(string FileName)
		{
			return true;
		}
		#endregion
	}
}
