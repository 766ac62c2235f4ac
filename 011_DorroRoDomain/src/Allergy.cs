/*
 * Wraps a native allergy handle and reads its numeric Id and ANSI Name through dorroro.dll on each
 * access. Dispose frees the handle and zeroes it so the finalizer skips a second release.
 */
namespace DorroRo.Domain
{
    using System.Runtime.InteropServices;

    public class Allergy : DalverexBean
    {
        [DllImport("dorroro.dll")] internal static extern int Allergy_getId(int instance);
        [DllImport("dorroro.dll")] internal static extern System.IntPtr Allergy_getName(int instance);
        
        [DllImport("dorroro.dll")] internal static extern void Allergy_release(int list);

        internal Allergy(int pointer) : base(pointer)
        {

        }

        ~Allergy()
        {
            if(_pointer!=0)
            {
                Allergy_release(_pointer);
            }
        }
        public void Dispose()
        {
            Allergy_release(_pointer);
            _pointer = 0;
        }
        public int Id
        {
            get {
                return Allergy_getId(_pointer);
            }
        }
        public string Name
        {
            get {
                // Name is null when the native side returns a zero string pointer.
                return Marshal.PtrToStringAnsi(Allergy_getName(_pointer));
            }
        }
    }
}
