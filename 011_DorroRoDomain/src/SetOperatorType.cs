/*
 * Two set operators, AND as 0 and OR as 1; JNULL is -1.
 */
using DorroRo.Framework;

using DorroRo.Exception;

namespace DorroRo.Domain
{
    public enum SetOperatorType
    {
        SETOPERATORTYPE_JNULL = -1,
        SETOPERATORTYPE_AND = 0,
        SETOPERATORTYPE_OR = 1

	}
}
