/*
 * Severity levels numbered -1 to 5; INFO is 0, LEVEL_1 to LEVEL_4 carry their own number as value,
 * and UNKNOWN is 5.
 */
using DorroRo.Framework;

using DorroRo.Exception;

namespace DorroRo.Domain
{
    public enum SeverityLevel
    {
        SEVERITYLEVEL_JNULL = -1,
        SEVERITYLEVEL_INFO = 0,
        SEVERITYLEVEL_LEVEL_1 = 1,
        SEVERITYLEVEL_LEVEL_2 = 2,
        SEVERITYLEVEL_LEVEL_3 = 3,
        SEVERITYLEVEL_LEVEL_4 = 4,
        SEVERITYLEVEL_UNKNOWN = 5

	}
}
