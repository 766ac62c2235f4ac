/*
 * Substance type codes from -1 to 2; ActivePrinciple is a second name for value 0, so ToString of
 * that value may return either name.
 */
using DorroRo.Framework;

using DorroRo.Exception;

namespace DorroRo.Domain
{
    public enum SubstanceType
    {
        SUBSTANCETYPE_JNULL = -1,
        SUBSTANCETYPE_ACTIVE_PRINCIPLE = 0,
        SUBSTANCETYPE_EXCIPIENT = 1,
        SUBSTANCETYPE_ACTIVE_EXCIPIENT = 2,
        ActivePrinciple = SUBSTANCETYPE_ACTIVE_PRINCIPLE

	}
}
