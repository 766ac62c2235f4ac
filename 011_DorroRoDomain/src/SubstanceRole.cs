/*
 * Substance roles with fixed codes; 0 names both roles together, while 1 and 2 each name one role.
 */
using DorroRo.Framework;

using DorroRo.Exception;

namespace DorroRo.Domain
{
    public enum SubstanceRole
    {
        SUBSTANCEROLE_JNULL = -1,
        SUBSTANCEROLE_ACTIVE_PRINCIPLE_OR_EXCIPIENT = 0,
        SUBSTANCEROLE_EXCIPIENT = 1,
        SUBSTANCEROLE_ACTIVE_PRINCIPLE = 2

	}
}
