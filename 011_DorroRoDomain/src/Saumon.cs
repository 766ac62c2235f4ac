using System;
using System.Runtime.InteropServices;

namespace DorroRo.Domain 
{
    
    /// <summary>
    /// <p>
    /// 	Classe définissant le Sommaire Normé (Saumon).
    /// </p> 
    /// </summary>
    public class Saumon : DalverexBean
    {

        [DllImport("dorroro.dll", EntryPoint = "Saumon_getCode")]
        internal static extern IntPtr Saumon_getCode(int instance);

        [DllImport("dorroro.dll", EntryPoint = "Saumon_getId")]
        internal static extern int Saumon_getId(int instance);

        [DllImport("dorroro.dll", EntryPoint = "Saumon_getName")]
        internal static extern IntPtr Saumon_getName(int instance);

        [DllImport("dorroro.dll", EntryPoint = "Saumon_release")]
        internal static extern void Saumon_release(int list);

        /// <summary>
        /// The native handle lives in the base class; Dispose or the finalizer releases it.
        /// </summary>
        internal Saumon(int pointer) : base(pointer)
        {

        }

        /// <summary>
        /// Skips the release once Dispose has zeroed the pointer.
        /// </summary>
        ~Saumon()
        {
            if (_pointer != 0)
            {
                Saumon_release(_pointer);
            }
        }

        /// <summary>
        /// Libérer la mémoire.
        /// </summary>
        public new void Dispose()
        {
            // Zeroing the pointer after release prevents the finalizer from releasing it twice.
            Saumon_release(_pointer);
            _pointer = 0;
        }


         /// <summary>
        /// <p>
        /// 	Retourne le code du Saumon	
        /// </p>
        /// </summary>
        /// <returns>
        /// <ul>
        /// 	<li>Code du Saumon</li>
        ///     <li>null si l'élément n'est pas retourné</li>
        /// 	<li>L'exception DalverexException est levée en cas de problème - voir le code d'erreur.</li>
        /// </ul>
        ///	</returns>     
        public String Code
        {
            get
            {
                // ANSI decoding; a zero pointer returns null.
                return Marshal.PtrToStringAnsi(Saumon_getCode(_pointer));
            }
        }
        /// <summary>
        /// <p>
        /// 	Retourne l'identifiant du Saumon 
        /// </p>
        /// </summary>
        /// <returns>
        /// <ul>
        /// 	<li>Identifiant du Saumon</li> 
        ///     <li>null si l'élément n'est pas retourné</li>
        /// 	<li>L'exception DalverexException est levée en cas de problème - voir le code d'erreur.</li>
        /// </ul>
        ///	</returns>     
        public  int Id
        {
            get
            {
                return Saumon_getId(_pointer); 
            }
        }

        /// <summary>
        /// <p>
        /// 	Retourne le nom du Saumon	
        /// </p>
        /// </summary>
        /// <returns>
        /// <ul>
        /// 	<li>Le nom du Saumon</li>
        ///     <li>null si l'élément n'est pas retourné</li>
        /// 	<li>L'exception DalverexException est levée en cas de problème - voir le code d'erreur.</li>
        /// </ul>
        ///	</returns>     
        public String Name
        {
            get
            {
                return Marshal.PtrToStringAnsi(Saumon_getName(_pointer));
            }
        }



    }
}
