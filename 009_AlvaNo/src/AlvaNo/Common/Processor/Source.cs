/*
 * Origin of the data: File is 0 and Disk is 1.
 */
namespace AlvaNo.Common.Processor
{
	public enum Source 
    {
        File, 
        Disk
    }
}
