/*
 * Vigilance codes from JNULL at -1 up to UNSPECIFIED at 5.
 */
using DorroRo.Framework;

using DorroRo.Exception;

namespace DorroRo.Domain
{
    public enum Vigilance
    {
        VIGILANCE_JNULL = -1,
        VIGILANCE_VIGILANCE_0 = 0,
        VIGILANCE_VIGILANCE_1 = 1,
        VIGILANCE_VIGILANCE_2 = 2,
        VIGILANCE_VIGILANCE_3 = 3,
        /// <summary>
        /// Value is 4, not 5, so casting 5 gives VIGILANCE_UNSPECIFIED.
        /// </summary>
        VIGILANCE_VIGILANCE_5 = 4,
        VIGILANCE_UNSPECIFIED = 5

	}
}
