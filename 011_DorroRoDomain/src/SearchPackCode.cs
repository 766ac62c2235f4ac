/*
 * Lists the pack code kinds a search can use, numbered from -1 for JNULL up to 4 for ALL.
 */
using DorroRo.Framework;

using DorroRo.Exception;

namespace DorroRo.Domain
{
    public enum SearchPackCode
    {
        SEARCHPACKCODE_JNULL = -1,
        SEARCHPACKCODE_CIP7 = 0,
        SEARCHPACKCODE_CIP13 = 1,
        SEARCHPACKCODE_EAN = 2,
        SEARCHPACKCODE_NATIONAL_DRUG_CODE = 3,
        SEARCHPACKCODE_ALL = 4

	}
}
