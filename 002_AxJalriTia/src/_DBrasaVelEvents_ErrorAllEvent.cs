/*
 * Holds a single integer error code as event data, set once by the constructor in a public,
 * writable field.
 */
namespace AxJalriTia {
    public class _DBrasaVelEvents_ErrorAllEvent {
        public int lErrCode;
        public _DBrasaVelEvents_ErrorAllEvent(int lErrCode) {
            this.lErrCode = lErrCode;
        }
    }
}
