/*
 * Physico-chemical alert summary codes, laid out like the allergy summary: HAS_ALERT 0, NO_ALERT
 * 1, UNKNOWN_ALERT 2, JNULL -1.
 */
using DorroRo.Framework;

using DorroRo.Exception;

namespace DorroRo.Domain
{
    public enum SummarizedPhysicoChemicalAlert
    {
        SUMMARIZEDPHYSICOCHEMICALALERT_JNULL = -1,
        SUMMARIZEDPHYSICOCHEMICALALERT_HAS_ALERT = 0,
        SUMMARIZEDPHYSICOCHEMICALALERT_NO_ALERT = 1,
        SUMMARIZEDPHYSICOCHEMICALALERT_UNKNOWN_ALERT = 2

	}
}
