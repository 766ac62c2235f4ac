/*
 * Contra-indication alert summary codes; NO_ALERT is 3 here, not 1 as in the allergy summary, so
 * the same number means different things across these enums.
 */
using DorroRo.Framework;

using DorroRo.Exception;

namespace DorroRo.Domain
{
    public enum SummarizedContraIndicationAlert
    {
        SUMMARIZEDCONTRAINDICATIONALERT_JNULL = -1,
        SUMMARIZEDCONTRAINDICATIONALERT_RELATIVE_ALERT = 0,
        SUMMARIZEDCONTRAINDICATIONALERT_ABSOLUTE_ALERT = 1,
        SUMMARIZEDCONTRAINDICATIONALERT_UNKNOWN_ALERT = 2,
        SUMMARIZEDCONTRAINDICATIONALERT_NO_ALERT = 3

	}
}
