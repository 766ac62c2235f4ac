using System;
using System.Runtime.InteropServices;

namespace DorroRo.Domain 
{
    
    /// <summary>
    /// <p>
    /// 	Marque une voie d'administration 
    /// </p>
    /// <p>
    /// 	Une voie est composée de :
    /// </p>
    /// <ul>
    /// 	<li>de son nom</li>
    /// 	<li>de son identifiant</li>
    /// </ul>
    /// </summary>
    public class Route : DalverexBean
    {

        [DllImport("dorroro.dll", EntryPoint = "Route_getId")]
        internal static extern int Route_getId(int instance);

        [DllImport("dorroro.dll", EntryPoint = "Route_getName")]
        internal static extern IntPtr Route_getName(int instance);

        /// <summary>
        /// Returns a single native char used as a flag; OutOfSPC treats any non-zero value as true.
        /// </summary>
        [DllImport("dorroro.dll", EntryPoint = "Route_getOutOfSPC")]
        internal static extern char Route_getOutOfSPC(int instance);

        [DllImport("dorroro.dll", EntryPoint = "Route_getParentId")]
        internal static extern int Route_getParentId(int instance);

        [DllImport("dorroro.dll", EntryPoint = "Route_getRanking")]
        internal static extern int Route_getRanking(int instance);

        [DllImport("dorroro.dll", EntryPoint = "Route_release")]
        internal static extern void Route_release(int list);

        /// <summary>
        /// Stores the native handle in the base class; Dispose or the finalizer frees it.
        /// </summary>
        internal Route(int pointer) : base(pointer)
        {

        }

        /// <summary>
        /// The release is guarded by the pointer still being non-zero, so it does not run after
        /// Dispose.
        /// </summary>
        ~Route()
        {
            if (_pointer != 0)
            {
                Route_release(_pointer);
            }
        }

        /// <summary>
        /// Libérer la mémoire.
        /// </summary>
        public new void Dispose()
        {
            // Clearing the pointer afterwards is what the finalizer's check relies on.
            Route_release(_pointer);
            _pointer = 0;
        }


         /// <summary>
        /// <p>
        /// 	Retourne l'identifiant de la voie.	
        /// </p>
        ///	</summary>	
        ///	<returns>
        /// <ul>
        ///     <li>Id de la voie</li>
        ///     <li>null si l'élément n'est pas retourné</li>
        /// </ul>
        ///	</returns>
        public int Id
        {
            get
            {
                return Route_getId(_pointer);
            }
        }

        /// <summary>
        /// <p>
        /// 	Retourne le nom de la voie	
        /// </p>
        /// </summary>
        /// <returns>
        /// <ul>
        /// 	<li>Nom de la voie</li>
        ///     <li>null si l'élément n'est pas retourné</li>
        /// </ul>
        ///	</returns>
        public String Name
        {
            get
            {
                return Marshal.PtrToStringAnsi(Route_getName(_pointer));
            }
        }
        /// <summary>
        /// <p>
        /// 	Indique si la voie est hors RCP 
        /// </p>
        /// </summary>
        ///	<returns>
        /// <ul>
        ///     <li>true si la voie est hors RCP, false sinon</li>
        ///     <li>L'exception DalverexException est levée en cas de problème - voir le code d'erreur.</li>
        /// </ul>
        ///	</returns>     
        public bool OutOfSPC
        {
            get
            {
                // Any non-zero char counts as true, not only '1'; for example, a returned 'Y' also
                // gives true.
                return Route_getOutOfSPC(_pointer) > '\0';
            }
        }

         /// <summary>
        /// <p>
        /// 	Retourne l'identifiant du parent	
        /// </p>
        ///	</summary>	
        ///	<returns>
        /// <ul>
        ///     <li>Id du parent</li>
        ///     <li>null si l'élément n'est pas retourné</li>
        /// </ul>
        ///	</returns>
        public int ParentId
        {
            get
            {
                return Route_getParentId(_pointer);
            }
        }

         /// <summary>
        /// <p>
        /// 	Retourne l'id de ranking	
        /// </p>
        ///	</summary>	
        ///	<returns>
        /// <ul>
        ///     <li>Id de ranking</li>
        ///     <li>null si l'élément n'est pas retourné</li>
        /// </ul>
        ///	</returns>
        public int Ranking
        {
            get
            {
                return Route_getRanking(_pointer);
            }
        }
    }
}
