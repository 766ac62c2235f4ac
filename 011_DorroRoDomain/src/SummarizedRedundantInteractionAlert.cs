/*
 * Redundant interaction alert summary codes; these follow the 0 to 2 layout of the allergy
 * summary, not the six-value interaction summary.
 */
using DorroRo.Framework;

using DorroRo.Exception;

namespace DorroRo.Domain
{
    public enum SummarizedRedundantInteractionAlert
    {
        SUMMARIZEDREDUNDANTINTERACTIONALERT_JNULL = -1,
        SUMMARIZEDREDUNDANTINTERACTIONALERT_HAS_ALERT = 0,
        SUMMARIZEDREDUNDANTINTERACTIONALERT_NO_ALERT = 1,
        SUMMARIZEDREDUNDANTINTERACTIONALERT_UNKNOWN_ALERT = 2

	}
}
