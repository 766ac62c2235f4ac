/*
 * VAT rate kinds with codes NORMAL 0, REDUCED 1, SUPER_REDUCED 2, HIGH 3, and JNULL -1.
 */
using DorroRo.Framework;

using DorroRo.Exception;

namespace DorroRo.Domain
{
    public enum VatRate
    {
        VATRATE_JNULL = -1,
        VATRATE_NORMAL = 0,
        VATRATE_REDUCED = 1,
        VATRATE_SUPER_REDUCED = 2,
        VATRATE_HIGH = 3

	}
}
