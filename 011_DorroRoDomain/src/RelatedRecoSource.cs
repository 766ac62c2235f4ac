using System;
using System.Runtime.InteropServices;

namespace DorroRo.Domain
{

    /// <summary>
    /// <p>
    /// 	Marque une relation avec un l'élément désigné par l'attribut type .
    /// </p>
    /// <p>
    /// 	Il peut s'agir :
    /// </p>
    /// <ul>
    /// 	<li>de Spécialité</li>
    /// 	<li>de POM (future version)</li>
    /// </ul>
    /// </summary>
    public class RelatedRecoSource : DalverexBean
    {

        [DllImport("dorroro.dll", EntryPoint = "RelatedRecoSource_getId")]
        internal static extern int RelatedRecoSource_getId(int instance);

        [DllImport("dorroro.dll", EntryPoint = "RelatedRecoSource_getType")]
        internal static extern IntPtr RelatedRecoSource_getType(int instance);

        [DllImport("dorroro.dll", EntryPoint = "RelatedRecoSource_release")]
        internal static extern void RelatedRecoSource_release(int list);

        /// <summary>
        /// The native handle is kept by the base class and freed by Dispose or by the finalizer.
        /// </summary>
        internal RelatedRecoSource(int pointer) : base(pointer)
        {

        }

        /// <summary>
        /// Releases only when the pointer is still set, which avoids releasing again after Dispose.
        /// </summary>
        ~RelatedRecoSource()
        {
            if (_pointer != 0)
            {
                RelatedRecoSource_release(_pointer);
            }
        }

        /// <summary>
        /// Libérer la mémoire.
        /// </summary>
        public new void Dispose()
        {
            // Setting the pointer to zero after release is the guard that the finalizer checks.
            RelatedRecoSource_release(_pointer);
            _pointer = 0;
        }

        /// <summary>
        /// <p>
        /// 	Retourne l'identifiant de l'élément en relation 	
        /// </p>
        ///	</summary>	
        ///	<returns>
        /// <ul>
        ///     <li>Id de l'élément en relation</li>
        ///     <li>null si l'élément n'est pas retourné</li>
        /// </ul>
        ///	</returns>
        public int Id
        {
            get
            {
                return RelatedRecoSource_getId(_pointer);
            }
        }


        /// <summary>
        /// <p>
        /// 	Retourne le type de l'élément en relation
        /// </p>
        /// </summary>
        /// <returns>
        /// <ul>
        ///     <li>Type de l'élément en relation</li>
        ///     <li>null si l'élément n'est pas retourné</li>
        /// </ul>
        ///	</returns>
        public String Type
        {
            get
            {
                // Decoded as ANSI; a zero pointer returns null.
                return Marshal.PtrToStringAnsi(RelatedRecoSource_getType(_pointer));
            }
        }




    }
}
