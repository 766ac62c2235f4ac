/*
 * Wraps a native apparatus handle, reading its Id as an int and its Name as an ANSI string from
 * dorroro.dll each time they are accessed.
 */
namespace DorroRo.Domain
{
    using System.Runtime.InteropServices;

    public class Apparatus : DalverexBean
    {
        [DllImport("dorroro.dll")] internal static extern int Apparatus_getId(int instance);
        [DllImport("dorroro.dll")] internal static extern System.IntPtr Apparatus_getName(int instance);
        
        [DllImport("dorroro.dll")] internal static extern void Apparatus_release(int list);

        internal Apparatus(int pointer) : base(pointer)
        {

        }

        ~Apparatus()
        {
            if(_pointer!=0)
            {
                Apparatus_release(_pointer);
            }
        }
        /// <summary>
        /// The release happens first, and then the handle is set to zero so that the finalizer sees
        /// nothing left to free.
        /// </summary>
        public void Dispose()
        {
            Apparatus_release(_pointer);
            _pointer = 0;
        }
        public int Id
        {
            get {
                return Apparatus_getId(_pointer);
            }
        }
        public string Name
        {
            get {
                return Marshal.PtrToStringAnsi(Apparatus_getName(_pointer));
            }
        }
    }
}
