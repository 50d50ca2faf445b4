namespace AlvaNo.Common.Processor
{
	/// <summary>
	/// according to project!
	/// </summary>
	public enum EnumDest
    {
		Disk = 0, 
        File, 
        Mail, 
        PDF
    }
}
