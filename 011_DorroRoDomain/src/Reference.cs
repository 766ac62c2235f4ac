using System;
using System.Runtime.InteropServices;

namespace DorroRo.Domain 
{
    
    /// <summary>
    ///  <p>
    /// 	Une bibliographie permet de référencer des sources qi ont permi d'établir des données liées à un produit
    /// 	Une bibliographie est composée de :
    /// </p>
    /// <ul>
    /// 	<li>La date de publication</li>
    /// 	<li>Le titre</li>
    /// 	<li>Le type de support</li>
    /// 	<p>
    /// 		Il existe plusieurs type de supports :
    /// 	</p>
    /// 	<ul>
    /// 		<li>article scientifique</li>
    /// 		<li>internet</li>
    /// 		<li>livre</li>
    /// 		<li>revue</li>
    /// 		<li>etc</li>
    /// 	</ul>
    /// </ul>
    /// </summary> 
    public class Reference : DalverexBean
    {

        /// <summary>
        /// Returns the date as a 64-bit count of seconds since the Unix epoch, where zero means no
        /// date.
        /// </summary>
        [DllImport("dorroro.dll", EntryPoint = "Reference_getReferenceDate")]
        internal static extern Int64 Reference_getReferenceDate(int instance);

        [DllImport("dorroro.dll", EntryPoint = "Reference_getReferenceName")]
        internal static extern IntPtr Reference_getReferenceName(int instance);

        [DllImport("dorroro.dll", EntryPoint = "Reference_getReferenceType")]
        internal static extern IntPtr Reference_getReferenceType(int instance);

        [DllImport("dorroro.dll", EntryPoint = "Reference_release")]
        internal static extern void Reference_release(int list);

        /// <summary>
        /// The base class keeps the native handle; this object must release it, either through
        /// Dispose or in the finalizer.
        /// </summary>
        internal Reference(int pointer) : base(pointer)
        {

        }

        /// <summary>
        /// The finalizer releases the handle only if Dispose has not already set it to zero, which
        /// prevents a second release.
        /// </summary>
        ~Reference()
        {
            if (_pointer != 0)
            {
                Reference_release(_pointer);
            }
        }

        /// <summary>
        /// Libérer la mémoire.
        /// </summary>
        public new void Dispose()
        {
            // Releases without checking for zero and without suppressing finalization; after the
            // pointer is cleared, the finalizer skips its own release.
            Reference_release(_pointer);
            _pointer = 0;
        }


         /// <summary>
        /// <p>
        /// 	Retourne la date de la bibliographie 
        /// </p>
        /// </summary>
        ///	<returns>
        /// <ul>
        ///     <li>Date de publication de la bibliographie</li>
        ///     <li>null si l'élément n'est pas retourné</li>
        ///     <li>L'exception DalverexException est levée en cas de problème - voir le code d'erreur.</li>
        /// </ul>
        ///	</returns>     
        public DateTime ReferenceDate
        {
            get
            {
                var referenceDate = Reference_getReferenceDate(_pointer);
                // Zero is treated as no date, and default(DateTime) is returned because DateTime
                // cannot be null.
                if (referenceDate != 0)
                {
                    var epoch = new DateTime(1970, 1, 1, 0, 0, 0, DateTimeKind.Utc);
                    // For example, 86400 seconds gives 1970-01-02 00:00 UTC; the result is always
                    // of UTC kind.
                    return epoch + TimeSpan.FromSeconds(referenceDate);
                }

                return default(DateTime);
            }
        }

        /// <summary>
        /// <p>
        /// 	Retourne le titre de la bibliographie 
        /// </p>
        /// </summary>
        ///	<returns>
        /// <ul>
        ///     <li>Titre de la bibliographie</li>
        ///     <li>null si l'élément n'est pas retourné</li>
        ///     <li>L'exception DalverexException est levée en cas de problème - voir le code d'erreur.</li>
        /// </ul>
        ///	</returns>     
        public String ReferenceName
        {
            get
            {
                // Reads a null-terminated ANSI string; a zero pointer yields null.
                return Marshal.PtrToStringAnsi(Reference_getReferenceName(_pointer));
            }
        }

        /// <summary>
        /// <p>
        /// 	Retourne le type de la bibliographie 
        /// </p>
        /// </summary>
        ///	<returns>
        /// <ul>
        ///     <li>Type de la bibliographie</li>
        ///     <li>null si l'élément n'est pas retourné</li>
        ///     <li>L'exception DalverexException est levée en cas de problème - voir le code d'erreur.</li>
        /// </ul>
        ///	</returns>     
        public String ReferenceType
        {
            get
            {
                return Marshal.PtrToStringAnsi(Reference_getReferenceType(_pointer));
            }
        }





    }
}
