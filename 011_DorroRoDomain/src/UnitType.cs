/*
 * Time units from YEARS at 1 down to MINUTES at 6, so a larger code means a smaller unit;
 * UNDEFINED is 0.
 */
using DorroRo.Framework;

using DorroRo.Exception;

namespace DorroRo.Domain
{
    public enum UnitType
    {
        UNITTYPE_JNULL = -1,
        UNITTYPE_UNDEFINED = 0,
        UNITTYPE_YEARS = 1,
        UNITTYPE_MONTHS = 2,
        UNITTYPE_WEEKS = 3,
        UNITTYPE_DAYS = 4,
        UNITTYPE_HOURS = 5,
        UNITTYPE_MINUTES = 6

	}
}
