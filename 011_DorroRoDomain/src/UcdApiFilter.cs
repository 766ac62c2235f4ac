/*
 * UcdApiFilter codes: ALL is 0, then HORSGHS 1 and RETROCESSION 2; JNULL is -1.
 */
using DorroRo.Framework;

using DorroRo.Exception;

namespace DorroRo.Domain
{
    public enum UcdApiFilter
    {
        UCDAPIFILTER_JNULL = -1,
        UCDAPIFILTER_ALL = 0,
        UCDAPIFILTER_HORSGHS = 1,
        UCDAPIFILTER_RETROCESSION = 2

	}
}
