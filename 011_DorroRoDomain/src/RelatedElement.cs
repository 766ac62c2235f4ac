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
    public class RelatedElement : DalverexBean
    {

        [DllImport("dorroro.dll", EntryPoint = "RelatedElement_getId")]
        internal static extern int RelatedElement_getId(int instance);

        [DllImport("dorroro.dll", EntryPoint = "RelatedElement_getType")]
        internal static extern IntPtr RelatedElement_getType(int instance);

        [DllImport("dorroro.dll", EntryPoint = "RelatedElement_release")]
        internal static extern void RelatedElement_release(int list);

        /// <summary>
        /// The handle is held by the base; release happens in Dispose or in the finalizer.
        /// </summary>
        internal RelatedElement(int pointer) : base(pointer)
        {

        }

        /// <summary>
        /// Skipped once Dispose has set the pointer to zero, so the release never runs twice.
        /// </summary>
        ~RelatedElement()
        {
            if (_pointer != 0)
            {
                RelatedElement_release(_pointer);
            }
        }

        /// <summary>
        /// Libérer la mémoire.
        /// </summary>
        public new void Dispose()
        {
            // Clearing the pointer afterwards is what stops the finalizer from releasing the same
            // handle again.
            RelatedElement_release(_pointer);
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
                return RelatedElement_getId(_pointer);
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
                // A zero pointer from the native side gives null, not an empty string.
                return Marshal.PtrToStringAnsi(RelatedElement_getType(_pointer));
            }
        }



    }
}
