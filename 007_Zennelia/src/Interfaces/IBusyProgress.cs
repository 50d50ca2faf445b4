namespace Zennelia.Interfaces
{
    using System;

    /// <summary>
    /// Verwaltung für Fortschrittsanzeige
    /// </summary>
    public interface IBusyCallback
    {
        void Begin();


        void End(bool success);


        string Title { get; set; }


        string InfoText { get; set; }


        bool IsAborting { get; }

        object UserData { get; set; }
    }

    /// <summary>
    /// Verwaltung für Fortschrittsanzeige
    /// </summary>
    public interface IProgressCallback
    {
        /// <summary>
        /// Fortschritt starten
        /// </summary>
        /// <param name="minimum">der minimale Wert</param>
        /// <param name="maximum">der maximale Wert</param>
        void Begin(int minimum, int maximum);


        /// <summary>
        /// Fortschritt starten (Range vorher festgelegt)
        /// </summary>
        void Begin();


        /// <summary>
        /// Bereich für partielle Ansicht festlegen
        /// </summary>
        /// <param name="minimum">der minimale Wert</param>
        /// <param name="maximum">der maximale Wert</param>
        void SetPartRange(int minimum, int maximum);


        /// <summary>
        /// Bereich für Ansicht festlegen
        /// </summary>
        /// <param name="minimum">der minimale Wert</param>
        /// <param name="maximum">der maximale Wert</param>
        void SetRange(int minimum, int maximum);


        /// <summary>
        /// Titel
        /// </summary>
        string Title { get; set; }


        string InfoText { get; set; }


        string PartInfoText { get; set; }


        /// <summary>
        /// partiellen Fortschritt bis <paramref name="val"/> ausgeführt
        /// </summary>
        void PartStepTo(int val);


        /// <summary>
        /// Fortschritt bis <paramref name="val"/> ausgeführt
        /// </summary>
        void StepTo(int val);


        void PartIncrement(int val);


        void Increment(int val);


        bool IsAborting { get; }


        bool DualProgress { get; set; }


        void End(bool success);


        object UserData { get; set; }
    }
}
