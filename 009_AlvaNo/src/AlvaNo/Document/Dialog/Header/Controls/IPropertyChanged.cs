namespace AlvaNo.Document.Dialog.Header.Controls
{
	/// <summary>
	/// Informiert über Änderungingen
	/// </summary>
	public interface IPropertyChanged
	{
		/// <summary>
		/// Eigenschaft geändert kontext-abhängig
		/// </summary>
		/// <param name="propertyName"></param>
		void PropertyChanged(string propertyName);
	}
}
