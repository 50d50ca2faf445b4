/*
 * Internal enum listing union as 0 and intersection as 1.
 */
namespace Zennelia.MWLib.Helper
{
	internal enum eClippingType
	{
		union = 0,
		intersection = 1,
	}
}
