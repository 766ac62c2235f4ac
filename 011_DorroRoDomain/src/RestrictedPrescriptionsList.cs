/*
 * Maps a native list of restriction groups to RestrictedPrescriptions objects. It gives the base
 * list the handle together with the RestrictedPrescriptionsList getItem, getCount and release
 * functions, and each element then exposes three nested native lists.
 */
using System.Runtime.InteropServices;

namespace DorroRo.Domain 
{
    /// <summary>
    /// <p>Classe définissant une liste de <a href="RestrictedPrescriptions.html"><code>RestrictedPrescriptions</code></a></p>
    /// </summary>
    public class RestrictedPrescriptionsList : AbstractDalverexList<RestrictedPrescriptions>
    {

        [DllImport("dorroro.dll", EntryPoint = "RestrictedPrescriptionsList_getItem")]
        internal static extern int RestrictedPrescriptionsList_getItem(int list, int index);

        [DllImport("dorroro.dll", EntryPoint = "RestrictedPrescriptionsList_getCount")]
        internal static extern int RestrictedPrescriptionsList_getCount(int list);

        [DllImport("dorroro.dll", EntryPoint = "RestrictedPrescriptionsList_release")]
        internal static extern void RestrictedPrescriptionsList_release(int list);


        internal RestrictedPrescriptionsList(int pointer) : base(pointer, RestrictedPrescriptionsList_getItem, RestrictedPrescriptionsList_getCount, RestrictedPrescriptionsList_release)
        {

        }

        /// <summary>
        /// The wrapper built here creates a new RestrictedPrescriptionList, SpecialistCenterList or
        /// SpecialistList each time one of its properties is read, so repeated reads produce
        /// separate list objects.
        /// </summary>
        internal override RestrictedPrescriptions GetInstance(int value)
        {
            return new RestrictedPrescriptions(value);
        }
    }
}
