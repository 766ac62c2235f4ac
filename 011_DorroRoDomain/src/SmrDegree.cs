/*
 * SmrDegree values run from UNDEFINED at 0 through INSUFFICIENT at 1 up to MAJOR at 5, with JNULL
 * at -1.
 */
using DorroRo.Framework;

using DorroRo.Exception;

namespace DorroRo.Domain
{
    public enum SmrDegree
    {
        SMRDEGREE_JNULL = -1,
        SMRDEGREE_UNDEFINED = 0,
        SMRDEGREE_INSUFFICIENT = 1,
        SMRDEGREE_LOW = 2,
        SMRDEGREE_MODERATE = 3,
        SMRDEGREE_IMPORTANT = 4,
        SMRDEGREE_MAJOR = 5

	}
}
