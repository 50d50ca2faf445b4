/*
 * Holds a model's action groups as an ordered list for COM clients. Besides add and insert, it can
 * clone the list, look groups up by ID, count them by action type and filter them by type.
 * AddRange and InsertRange put the same instances into this list. Clone, Copy and
 * ExtractCollection fill their result with a clone of each group instead. AsciiWrite prints an
 * @-prefixed legend and a column header, then lets each group write its own line.
 */
using System;
using System.IO;
using System.Collections;
using System.Runtime.InteropServices;

using Zennelia.MWLib;
using Zennelia.MWLib.Helper;
using Zennelia.MWLib.Interfaces;

namespace Zennelia.MWLib
{
	#region CMWEGrpCollection
	/// <summary>
	/// With ClassInterfaceType.None no class interface is generated, so COM clients reach this
	/// class only through IMWEGrpCollection, which is set as its default interface.
	/// </summary>
	[ClassInterface(ClassInterfaceType.None)]
	[ProgId("Zennelia.ColLib.CMWEGrpCollection")]
	[ComDefaultInterface(typeof(IMWEGrpCollection))]
	public sealed class CMWEGrpCollection: System.Collections.ObjectModel.Collection<CMWEGrp>, IMWEGrpCollection
	{
		#region Methoden
		public CMWEGrp Add(CMWEGrp item)
		{
			base.Add(item);
			return item;
		}

		/// <summary>
		/// Appends the groups of col in their order; the same instances end up in both collections,
		/// no clones are made.
		/// </summary>
		public void AddRange(CMWEGrpCollection col)
		{
			foreach (CMWEGrp EGrp in col)
			{
				this.Add(EGrp);
			}
		}

		public CMWEGrp Insert(int index, CMWEGrp item)
		{
			base.Insert(index, item);
			return item;
		}

		/// <summary>
		/// Each group goes in at index and index then moves up by one, so col keeps its order: with
		/// index 2 and col [x, y], x lands at 2 and y at 3.
		/// </summary>
		public void InsertRange(int index, CMWEGrpCollection col)
		{
			foreach (CMWEGrp EGrp in col)
			{
				this.Insert(index, EGrp);
				index += 1;
			}
		}

		public CMWEGrpCollection Clone()
		{
			return this.Copy(new CMWEGrpCollection());
		}

		/// <summary>
		/// Clears col first, then adds a clone of each group and returns col itself; Clone hands in
		/// a new empty collection.
		/// </summary>
		public CMWEGrpCollection Copy(CMWEGrpCollection col)
		{
			col.Clear();
			foreach (CMWEGrp EGrp in this)
			{
				col.Add(EGrp.Clone());
			}
			return col;
		}

		/// <summary>
		/// ist der aktuelle Wert von EWGrp in der Collection enthalten?
		/// </summary>
		public bool Contains(CMWEGrp EwGrp)
		{
			// Membership is decided by equal ID, not by reference, so a separate object carrying
			// the same ID counts as contained.
			foreach (CMWEGrp EGrp in this)
				if (EGrp.ID == EwGrp.ID)
					return true;
			return false;
		}

		/// <summary>
		/// Returns the first group with this ID in list order, or null when no group has it.
		/// </summary>
		public CMWEGrp ItemOfID(int ID)
		{
			foreach (CMWEGrp EGrp in this)
				if (EGrp.ID == ID)
					return EGrp;
			return null;
		}

		/// <summary>
		/// Counts the groups whose Typ equals the given type; an empty collection gives 0.
		/// </summary>
		public int GetCount(eMWActionType Typ)
		{
			int Count = 0;
			foreach (CMWEGrp EGrp in this)
			{
				if (EGrp.Typ == Typ) Count+=1;
			}
			return Count;
		}

		/// <summary>
		/// Liefert nur die Einwirkungen des gw Lastfalls aus der Einwirkungsgruppen-Collection
		/// </summary>
		public CMWEGrpCollection ExtractCollection(System.Boolean IsPerm, System.Boolean IsTemp, System.Boolean IsSoil, System.Boolean IsAcc, System.Boolean IsSeismic)
		{
			// The result is built type by type in a fixed order: permanent loads if IsPerm, then
			// the variable loads, then temperature, soil settlement, accidental and seismic loads
			// as their flags allow, each part in source order.
			CMWEGrpCollection col = new CMWEGrpCollection();
			if(IsPerm) {
				foreach (CMWEGrp EGrp in this)
				{
					if (EGrp.Typ == eMWActionType.PermanentLoad) col.Add(EGrp.Clone());
				}
			}
			// Imposed, snow, wind and miscellaneous variable loads are added on every call,
			// whatever the flags; with all flags false only these come back.
			foreach (CMWEGrp EGrp in this)
			{
				eMWActionType Typ = (eMWActionType)EGrp.Typ;
				switch(Typ)
				{
					case eMWActionType.ImposedLoad:
					case eMWActionType.SnowLoad:
					case eMWActionType.WindLoad:
					case eMWActionType.MiscVariableLoad:
						col.Add(EGrp.Clone());
						break;
				}
			}
			if(IsTemp) {
				foreach (CMWEGrp EGrp in this)
				{
					eMWActionType Typ = (eMWActionType)EGrp.Typ;
					if (Typ == eMWActionType.TemperatureLoad) col.Add(EGrp.Clone());
				}
			}
			if(IsSoil) {
				foreach (CMWEGrp EGrp in this)
				{
					eMWActionType Typ = (eMWActionType)EGrp.Typ;
					if (Typ == eMWActionType.SoilSettlement) col.Add(EGrp.Clone());
				}
			}
			if(IsAcc) {
				foreach (CMWEGrp EGrp in this)
				{
					if (EGrp.Typ == eMWActionType.AccidentalLoad) col.Add(EGrp.Clone());
				}
			}
			if(IsSeismic) {
				foreach (CMWEGrp EGrp in this)
				{
					if (EGrp.Typ == eMWActionType.SeismicLoad) col.Add(EGrp.Clone());
				}
			}
			return col;
		}

		public IEnumerator NewEnum()
		{
			return this.GetEnumerator();
		}

		internal bool AsciiWrite(TextWriter tw)
		{
			// Legend lines start with @ and write enum codes through {0:F0}, so each type number
			// shows as a plain integer; the last header line lists the column names before each
			// group writes its own line.
			tw.WriteLine("@MW_EWGRP - Einwirkungen");
			tw.WriteLine("@-----------------------------------------------------------------------------------------------");
			tw.WriteLine("@ID           : Identifier der Einwirkungsgruppe");
			tw.WriteLine("@Typ          : Typ der Einwirkungsgruppe");								
			tw.WriteLine("@             : {0:F0}=Ständige Last", (int)eMWActionType.PermanentLoad);
			tw.WriteLine("@             : {0:F0}=gewöhnlich veränderliche Last", (int)eMWActionType.ImposedLoad);
			tw.WriteLine("@             : {0:F0}=außergewöhnlich veränderliche Last", (int)eMWActionType.AccidentalLoad);
			tw.WriteLine("@             : {0:F0}=Erdbebenlast", (int)eMWActionType.SeismicLoad);
			tw.WriteLine("@GammaFInfPT  : Unterer Teilsicherheitsbeiwert für den Tragsicherheitsnachweis in der gewöhnlichen Bemessungssituation");
			tw.WriteLine("@GammaFSupPT  : Oberere Teilsicherheitsbeiwert für den Tragsicherheitsnachweis in der gewöhnlichen Bemessungssituation");
			tw.WriteLine("@GammaFInfA   : Unterer Teilsicherheitsbeiwert für den Tragsicherheitsnachweis in der außergewöhnlichen Bemessungssituation");
			tw.WriteLine("@GammaFSupA   : Oberere Teilsicherheitsbeiwert für den Tragsicherheitsnachweis in der außergewöhnlichen Bemessungssituation");
			tw.WriteLine("@Psi0         : Kombinationsbeiwert");
			tw.WriteLine("@Psi1         : quasi-ständiger Wert");
			tw.WriteLine("@Psi2         : seltener Wert");
			tw.WriteLine("@-----------------------------------------------------------------------------------------------");
			tw.WriteLine("@MW_EWGRP  ID Typ GammaFInfPT GammaFSupPT  GammaFInfA  GammaFSupA       psi0       psi1       psi2");
			foreach (CMWEGrp EGrp in this)
			{
				EGrp.AsciiWrite(tw);
			}
			// Returns true on every path that finishes the loop.
			return true;
		}
		#endregion
	}
	#endregion
}
