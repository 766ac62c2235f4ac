/*
 * Allergy alert summary codes; HAS_ALERT is 0, so default(SummarizedAllergyAlert) reads as an
 * alert, not as JNULL.
 */
using DorroRo.Framework;

using DorroRo.Exception;

namespace DorroRo.Domain
{
    public enum SummarizedAllergyAlert
    {
        SUMMARIZEDALLERGYALERT_JNULL = -1,
        SUMMARIZEDALLERGYALERT_HAS_ALERT = 0,
        SUMMARIZEDALLERGYALERT_NO_ALERT = 1,
        SUMMARIZEDALLERGYALERT_UNKNOWN_ALERT = 2

	}
}
