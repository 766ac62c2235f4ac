using System;
using System.Runtime.InteropServices;

namespace DorroRo.Domain
{

    /// <summary>
    /// <p>
    /// 	Marque la restriction de prescription d'un médicament.
    /// </p>
    /// </summary>
    public class RestrictedPrescription : DalverexBean
    {

        [DllImport("dorroro.dll", EntryPoint = "RestrictedPrescription_getCode")]
        internal static extern IntPtr RestrictedPrescription_getCode(int instance);

        [DllImport("dorroro.dll", EntryPoint = "RestrictedPrescription_getDuration")]
        internal static extern int RestrictedPrescription_getDuration(int instance);

        [DllImport("dorroro.dll", EntryPoint = "RestrictedPrescription_getDurationUnit")]
        internal static extern int RestrictedPrescription_getDurationUnit(int instance);

        [DllImport("dorroro.dll", EntryPoint = "RestrictedPrescription_getId")]
        internal static extern int RestrictedPrescription_getId(int instance);

        [DllImport("dorroro.dll", EntryPoint = "RestrictedPrescription_getName")]
        internal static extern IntPtr RestrictedPrescription_getName(int instance);

        [DllImport("dorroro.dll", EntryPoint = "RestrictedPrescription_release")]
        internal static extern void RestrictedPrescription_release(int list);

        /// <summary>
        /// Keeps the native handle through the base class; Dispose or the finalizer frees it.
        /// </summary>
        internal RestrictedPrescription(int pointer) : base(pointer)
        {

        }

        /// <summary>
        /// The finalizer skips the release when Dispose has already cleared the pointer.
        /// </summary>
        ~RestrictedPrescription()
        {
            if (_pointer != 0)
            {
                RestrictedPrescription_release(_pointer);
            }
        }

        /// <summary>
        /// Libérer la mémoire.
        /// </summary>
        public new void Dispose()
        {
            // Clearing the pointer after release prevents the finalizer from releasing it a second
            // time.
            RestrictedPrescription_release(_pointer);
            _pointer = 0;
        }


         /// <summary>
        /// <p>
        /// 	Retourne le code de la restriction de prescription	
        /// </p>
        /// </summary>
        /// <returns>
        /// <ul>
        /// 	<li>Code de la restriction</li>
        ///     <li>null si l'élément n'est pas retourné</li>
        /// 	<li>L'exception DalverexException est levée en cas de problème - voir le code d'erreur.</li>
        /// </ul>
        ///	</returns>     
        public String Code
        {
            get
            {
                // ANSI decoding; a zero pointer returns null.
                return Marshal.PtrToStringAnsi(RestrictedPrescription_getCode(_pointer));
            }
        }

        /// <summary>
        /// <p>
        /// 	Retourne la durée de  la restriction de prescription	
        /// </p>
        /// </summary>
        /// <returns>
        /// <ul>
        /// 	<li>Durée de la restriction</li>
        ///     <li>null si l'élément n'est pas retourné</li>
        /// 	<li>L'exception DalverexException est levée en cas de problème - voir le code d'erreur.</li>
        /// </ul>
        ///	</returns>     
        public int Duration
        {
            get
            {
                // Returned as a bare number; its unit is given separately by DurationUnit.
                return RestrictedPrescription_getDuration(_pointer);
            }
        }

        /// <summary>
        /// <p>
        /// 	Retourne l'unité de  la durée de  la restriction de prescription	
        /// </p>
        /// </summary>
        /// <returns>
        /// <ul>
        /// 	<li>Objet <code> PosologyUnit </code> unité de  la durée de  la restriction de prescription </li>
        ///     <li>null si l'élément n'est pas retourné</li>
        /// 	<li>L'exception DalverexException est levée en cas de problème - voir le code d'erreur.</li>
        /// </ul>
        ///	</returns>     
        public PosologyUnit DurationUnit
        {
            get
            {
                // The native call returns a PosologyUnit handle, where zero means no unit.
                var posoUnit = RestrictedPrescription_getDurationUnit(_pointer);

                if(posoUnit != 0)
                {
                    // Only a non-zero handle is wrapped, so a caller never gets a PosologyUnit
                    // built on a zero pointer.
                    return new PosologyUnit(posoUnit);
                }

                return null;
            }
        }

        /// <summary>
        /// <p>
        /// 	Retourne l'identifiant de  la restriction de prescription	
        /// </p>
        /// </summary>
        /// <returns>
        /// <ul>
        /// 	<li>Identifiant de la restriction</li>
        ///     <li>null si l'élément n'est pas retourné</li>
        /// 	<li>L'exception DalverexException est levée en cas de problème - voir le code d'erreur.</li>
        /// </ul>
        ///	</returns>     
        public int Id
        {
            get
            {
                return RestrictedPrescription_getId(_pointer);
            }
        }

        /// <summary>
        /// <p>
        /// 	Retourne le nom de la restriction de prescription	
        /// </p>
        /// </summary>
        /// <returns>
        /// <ul>
        /// 	<li>Nom de la restriction</li>
        ///     <li>null si l'élément n'est pas retourné</li>
        /// 	<li>L'exception DalverexException est levée en cas de problème - voir le code d'erreur.</li>
        /// </ul>
        ///	</returns>     
        public String Name
        {
            get
            {
                return Marshal.PtrToStringAnsi(RestrictedPrescription_getName(_pointer));
            }
        }




    }
}
