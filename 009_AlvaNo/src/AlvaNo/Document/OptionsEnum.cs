/*
 * Output options combined bitwise. Each value from 1 to 256, plus 4096 and 8192, takes one bit,
 * and None (0) means no option.
 */
using System;

using AlvaNo.Common;

namespace AlvaNo.Document
{
    [Flags]
    public enum OptionsEnum
    {
        None            = 0,
        Sections        = 1,
        Chapter         = 2,
        Notes           = 4,
        Label			= 8,
        IndexChapter    = 16,
        IndexSection    = 32,
        TitelHeader     = 64,
        FormFeed        = 128,
        Composite       = 256,
        Level1          = 4096,
        Level2          = 8192
    }
}
