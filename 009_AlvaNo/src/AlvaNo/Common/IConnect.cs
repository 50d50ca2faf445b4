/*
 * Internal contract for objects that can be opened and closed.
 */
namespace AlvaNo.Common
{
	internal interface IConnect
	{
		void Open();
		void Close();
	}
}
