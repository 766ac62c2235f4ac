/*
 * Enumerates the kinds of search entity with fixed integer codes; JNULL is -1, so
 * default(SearchEntityType) is PRODUCT, not JNULL.
 */
using DorroRo.Framework;

using DorroRo.Exception;

namespace DorroRo.Domain
{
    public enum SearchEntityType
    {
        SEARCHENTITYTYPE_JNULL = -1,
        SEARCHENTITYTYPE_PRODUCT = 0,
        SEARCHENTITYTYPE_ATCCLASS = 1,
        SEARCHENTITYTYPE_INDICATION = 2,
        SEARCHENTITYTYPE_INDICATIONGROUP = 3,
        SEARCHENTITYTYPE_MOLECULE = 4,
        SEARCHENTITYTYPE_COMMONNAMEGROUP = 5

	}
}
