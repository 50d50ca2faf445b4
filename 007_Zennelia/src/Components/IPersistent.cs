namespace Zennelia.Components
{
    using System;
    using Zennelia.Common;

    /// <summary>
    /// What a persistent control is asked to do with its layout section.
    /// The callers name the same two actions in several ways; each pair has one value.
    /// </summary>
    public enum EnumStateAction
    {
        Restore,
        Save,
        Load = Restore,
        LoadState = Restore,
        Store = Save,
        SaveState = Save
    }

    /// <summary>
    /// Eventdaten beim Sichern/Restaurieren des Layouts
    /// </summary>
    public class LayoutEventArgs : EventArgs
    {
        public LayoutEventArgs(XmlSection section, EnumStateAction action)
        {
            XmlSection = section;
            Action = action;
        }

        public XmlSection XmlSection { get; private set; }
        public EnumStateAction Action { get; private set; }
    }

    public delegate void LayoutStateDelegate(object sender, LayoutEventArgs e);

    /// <summary>
    /// A control that saves and restores its own layout values in an XML section
    /// (called by the <see cref="LayoutManager"/>).
    /// </summary>
    public interface IPersistent
    {
        event LayoutStateDelegate LayoutState;
        void OnLayoutState(XmlSection section, EnumStateAction action);
    }
}
