namespace AlvaNo.Common.Dialog
{
	/// <summary>
	/// ProcessorCallback bietet die Möglichkeit eines Fortschrittbalkens
	/// </summary>
	public interface IProgressCallbackDual
	{
		/// <summary>
		/// setzt den grünen Balken für beide, gleichzeitig verwenden sie [SetRange]
		/// </summary>
		/// <param name="minimum"></param>
		/// <param name="maximum"></param>
		void Begin(int minimum, int maximum);
        /// <summary>
        /// setzt das PretTitle zurück
        /// </summary>
        void Begin();
		/// <summary>
		/// passt den Balken an
		/// </summary>
		/// <param name="minimum"></param>
		/// <param name="maximum"></param>
		void SetPartRange(int minimum, int maximum);
		/// <summary>
		/// passt den Balken an
		/// </summary>
		/// <param name="minimum"></param>
		/// <param name="maximum"></param>
		void SetTotalRange(int minimum, int maximum);
        /// <summary>
        /// setzt den Haupttitel
        /// </summary>
        string Title { set; get; }
        /// <summary>
        /// setzt den Nebentitel
        /// </summary>
        string TitlePart { set; get; }
        /// <summary>
        /// setzt den Haupttitel
        /// </summary>
        string TitleTotal { set; get; }
		/// <summary>
		/// Erhöht den Balken auf die Position
		/// </summary>
		/// <param name="val"></param>
		void PartStepTo(int val);
		/// <summary>
		/// Erhöht den Balken auf die Position
		/// </summary>
		/// <param name="val"></param>
		void TotalStepTo(int val);
		/// <summary>
		/// Erhöht den Balken um den Wert
		/// </summary>
		/// <param name="val"></param>
		void PartIncrement(int val);
		/// <summary>
		/// Erhöht den Balken um den Wert
		/// </summary>
		/// <param name="val"></param>
		void TotalIncrement(int val);
		bool IsAborting {get;}

		/// <summary>
		/// beendet diesen Dialog
		/// </summary>
        void End();
	}
}
