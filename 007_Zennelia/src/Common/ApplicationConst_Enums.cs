/*
 * Declares a border-side enumeration whose named sides are single bits with Description texts, and
 * a flags enumeration of path options.
 */
namespace Zennelia.Common
{
	using System;
    using System.ComponentModel;

    public enum EnumBorderSide
    {
        [Description("Kein Rand")]
            None = 0,
        /// <summary>
        /// Empty is an alias of None, so both are 0 and compare equal.
        /// </summary>
        [Description("Kein Rand")]
            Empty = None,
        [Description("Linker Rand")]
            Left = 0x0001,// 1,
        [Description("Oberer Rand")]
            Top = 0x0002,// 2,
        [Description("Unterer Rand")]
            Bottom = 0x0004,//   4,
        [Description("Rechter Rand")]
        Right = 0x0008,// 8,
    };

    [Flags]
    public enum SLGP_FLAGS
    {
        SLGP_SHORTPATH = 0x0001,
        SLGP_UNCPRIORITY = 0x0002,
        SLGP_RAWPATH = 0x0004,
    };
}
