namespace JALDERO.Forms.Interfaces
{
    /// <summary>A page of a dialog that shows and takes over the data of an object.</summary>
    public interface IFLUserControl
    {
        bool UpdateData(bool Flag);
        bool ProcessTabKey();
        void Localize();
    }

    /// <summary>A modal dialog that shows (false) and takes over (true) its data through UpdateData.</summary>
    public interface IFLModalDialog
    {
        bool Abort { get; }
        bool Changed { get; }
        bool TabOnEnter { get; set; }
        bool UpdateData(bool Flag);
        void Show();
    }
}
