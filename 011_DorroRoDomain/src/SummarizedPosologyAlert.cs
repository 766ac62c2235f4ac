/*
 * Posology alert summary codes from -1 to 2; casting 3 to this type yields an unnamed value, not
 * an error.
 */
using DorroRo.Framework;

using DorroRo.Exception;

namespace DorroRo.Domain
{
    public enum SummarizedPosologyAlert
    {
        SUMMARIZEDPOSOLOGYALERT_JNULL = -1,
        SUMMARIZEDPOSOLOGYALERT_HAS_ALERT = 0,
        SUMMARIZEDPOSOLOGYALERT_NO_ALERT = 1,
        SUMMARIZEDPOSOLOGYALERT_UNKNOWN_ALERT = 2

	}
}
