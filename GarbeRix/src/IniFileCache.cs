/*
 * Static holder for one public switch shared across the process; it starts false and any caller
 * may change it.
 */
namespace GarbeRix
{
    using Microsoft.VisualBasic.CompilerServices;
    using System;
    using System.Runtime.InteropServices;

    [Serializable, StandardModule, ComVisible(true)]
    public sealed class IniFileCache
    {
        public static bool DoForceUniCode = false;
    }
}
