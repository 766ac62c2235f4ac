using System.Runtime.InteropServices;

namespace DorroRo.Domain
{
    /// <summary>
    /// <p>
    /// 	Marque la restriction de prescription d'un médicament.
    /// </p>
    /// </summary>
    public class RestrictedPrescriptions : DalverexBean
    {

        [DllImport("dorroro.dll", EntryPoint = "RestrictedPrescriptions_getPrescriptionsRestricted")]
        internal static extern int RestrictedPrescriptions_getPrescriptionsRestricted(int instance);

        [DllImport("dorroro.dll", EntryPoint = "RestrictedPrescriptions_getSpecialistCenters")]
        internal static extern int RestrictedPrescriptions_getSpecialistCenters(int instance);

        [DllImport("dorroro.dll", EntryPoint = "RestrictedPrescriptions_getSpecialists")]
        internal static extern int RestrictedPrescriptions_getSpecialists(int instance);

        [DllImport("dorroro.dll", EntryPoint = "RestrictedPrescriptions_release")]
        internal static extern void RestrictedPrescriptions_release(int list);

        /// <summary>
        /// Holds the native handle; it is freed by Dispose or by the finalizer.
        /// </summary>
        internal RestrictedPrescriptions(int pointer) : base(pointer)
        {

        }

        /// <summary>
        /// Skips the release when Dispose has already set the pointer to zero.
        /// </summary>
        ~RestrictedPrescriptions()
        {
            if (_pointer != 0)
            {
                RestrictedPrescriptions_release(_pointer);
            }
        }

        /// <summary>
        /// Libérer la mémoire.
        /// </summary>
        public new void Dispose()
        {
            // Clearing the pointer keeps the finalizer from releasing the handle again.
            RestrictedPrescriptions_release(_pointer);
            _pointer = 0;
        }


         /// <summary>
        /// <p>
        /// 	Retourne une liste d'objets de la classe <code> RestrictedPrescription <code>	
        /// </p>
        /// </summary>
        /// <returns>
        /// <ul>
        /// 	<li>Objet Liste <code> RestrictedPrescriptionList </code>contenant la liste d'objets  de la restriction de prescription </li>
        ///     <li>null si l'élément n'est pas retourné</li>
        /// 	<li>L'exception DalverexException est levée en cas de problème - voir le code d'erreur.</li>
        /// </ul>
        ///	</returns>     
        public RestrictedPrescriptionList PrescriptionsRestricted
        {
            get
            {
                // Wraps the handle without a zero check, unlike the services, so a zero handle
                // still produces a list object; each read creates a new list that owns its own
                // handle.
                return new RestrictedPrescriptionList(RestrictedPrescriptions_getPrescriptionsRestricted(_pointer));
            }
        }

        /// <summary>
        /// <p>
        /// 	Retourne une liste d'objets correspondant au centre de spécialiste en charge du traitement	
        /// </p>
        /// </summary>
        /// <returns>
        /// <ul>
        /// 	<li>Objet Liste <code> SpecialistCenterList </code> centre de spécialiste en charge du traitement </li>
        ///     <li>null si l'élément n'est pas retourné</li>
        /// 	<li>L'exception DalverexException est levée en cas de problème - voir le code d'erreur.</li>
        /// </ul>
        ///	</returns>     
        public SpecialistCenterList SpecialistCenters
        {
            get
            {
                // Also wrapped without a zero check; every access yields a separate list instance.
                return new SpecialistCenterList(RestrictedPrescriptions_getSpecialistCenters(_pointer));
            }
        }

         /// <summary>
        /// <p>
        /// 	Retourne une liste d'objets correspondant à la spécialité médicale du médecin	
        /// </p>
        /// </summary>
        /// <returns>
        /// <ul>
        /// 	<li>Objet Liste <code> SpecialistList </code> spécialité médicale du médecin </li>
        ///     <li>null si l'élément n'est pas retourné</li>
        /// 	<li>L'exception DalverexException est levée en cas de problème - voir le code d'erreur.</li>
        /// </ul>
        ///	</returns>     
        public SpecialistList Specialists
        {
            get
            {
                // No zero check here either; the caller owns each list this getter returns.
                return new SpecialistList(RestrictedPrescriptions_getSpecialists(_pointer));
            }
        }

    }
}
