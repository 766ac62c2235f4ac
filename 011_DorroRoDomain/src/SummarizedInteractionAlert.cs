/*
 * Interaction alert summary codes; the four named alert kinds take 0 to 3, then NO_ALERT is 4 and
 * UNKNOWN_ALERT is 5, so default(SummarizedInteractionAlert) is TAKE_INTO_ACCOUNT.
 */
using DorroRo.Framework;

using DorroRo.Exception;

namespace DorroRo.Domain
{
    public enum SummarizedInteractionAlert
    {
        SUMMARIZEDINTERACTIONALERT_JNULL = -1,
        SUMMARIZEDINTERACTIONALERT_TAKE_INTO_ACCOUNT = 0,
        SUMMARIZEDINTERACTIONALERT_PRECAUTION_USE = 1,
        SUMMARIZEDINTERACTIONALERT_DISADVISES_ASSOCIATION = 2,
        SUMMARIZEDINTERACTIONALERT_CONTRAINDICATIONS = 3,
        SUMMARIZEDINTERACTIONALERT_NO_ALERT = 4,
        SUMMARIZEDINTERACTIONALERT_UNKNOWN_ALERT = 5

	}
}
