/*
 * Turns a native list of prescription restrictions into RestrictedPrescription objects.
 * RestrictedPrescriptions.PrescriptionsRestricted builds one from the handle its native getter
 * returns, and the base list receives that handle plus the item, count and release entry points.
 */
using System.Runtime.InteropServices;

namespace DorroRo.Domain
{
    /// <summary>
    /// <p>Classe définissant une liste de <a href="RestrictedPrescription.html"><code>RestrictedPrescription</code></a></p>
    /// </summary>
    public class RestrictedPrescriptionList : AbstractDalverexList<RestrictedPrescription>
    {

        [DllImport("dorroro.dll", EntryPoint = "RestrictedPrescriptionList_getItem")]
        internal static extern int RestrictedPrescriptionList_getItem(int list, int index);

        [DllImport("dorroro.dll", EntryPoint = "RestrictedPrescriptionList_getCount")]
        internal static extern int RestrictedPrescriptionList_getCount(int list);

        [DllImport("dorroro.dll", EntryPoint = "RestrictedPrescriptionList_release")]
        internal static extern void RestrictedPrescriptionList_release(int list);


        internal RestrictedPrescriptionList(int pointer) : base(pointer, RestrictedPrescriptionList_getItem, RestrictedPrescriptionList_getCount, RestrictedPrescriptionList_release)
        {

        }

        /// <summary>
        /// The object built here reads Code, Duration, DurationUnit, Id and Name through this
        /// handle, and DurationUnit yields null when the native unit handle is 0.
        /// </summary>
        internal override RestrictedPrescription GetInstance(int value)
        {
            return new RestrictedPrescription(value);
        }
    }
}
