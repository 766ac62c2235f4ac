/*
 * Precaution alert summary codes numbered like the posology summary, so
 * default(SummarizedPrecautionAlert) is HAS_ALERT.
 */
using DorroRo.Framework;

using DorroRo.Exception;

namespace DorroRo.Domain
{
    public enum SummarizedPrecautionAlert
    {
        SUMMARIZEDPRECAUTIONALERT_JNULL = -1,
        SUMMARIZEDPRECAUTIONALERT_HAS_ALERT = 0,
        SUMMARIZEDPRECAUTIONALERT_NO_ALERT = 1,
        SUMMARIZEDPRECAUTIONALERT_UNKNOWN_ALERT = 2

	}
}
