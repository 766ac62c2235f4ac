/*
 * Wraps a native record handle and exposes its Ald, Atc and HasOpinion values by calling exported
 * functions of dorroro.dll with that handle. No value is cached, so each property read goes back
 * into native code.
 */
namespace DorroRo.Domain
{
    using System.Runtime.InteropServices;

    public class AldAtc : DalverexBean
    {
        [DllImport("dorroro.dll")] internal static extern int AldAtc_getAld(int instance);
        [DllImport("dorroro.dll")] internal static extern int AldAtc_getAtc(int instance);
        [DllImport("dorroro.dll")] internal static extern System.IntPtr AldAtc_getHasOpinion(int instance);
        
        [DllImport("dorroro.dll")] internal static extern void AldAtc_release(int list);

        internal AldAtc(int pointer) : base(pointer)
        {

        }

        /// <summary>
        /// The finalizer frees the native record only if Dispose has not already run, because
        /// Dispose zeroes the handle after releasing it.
        /// </summary>
        ~AldAtc()
        {
            if(_pointer!=0)
            {
                AldAtc_release(_pointer);
            }
        }
        public void Dispose()
        {
            AldAtc_release(_pointer);
            _pointer = 0;
        }
        public DorroRo.Domain.Ald Ald
        {
            get {
                // A zero handle from native code becomes null here rather than a wrapper around
                // nothing; Atc below follows the same rule.
                var pointer = AldAtc_getAld(_pointer);
                if(pointer!=0)
                {
                    return new DorroRo.Domain.Ald(pointer);
                }
                return null;
            }
        }
        public DorroRo.Domain.Atc Atc
        {
            get {
                var pointer = AldAtc_getAtc(_pointer);
                if(pointer!=0)
                {
                    return new DorroRo.Domain.Atc(pointer);
                }
                return null;
            }
        }
        public string HasOpinion
        {
            get {
                return Marshal.PtrToStringAnsi(AldAtc_getHasOpinion(_pointer));
            }
        }
    }
}
