/*
 * Holds a single integer error code as event data, set by the constructor in a public, writable
 * field.
 */
namespace AxJalriTia {
    public class _DBrasaVelEvents_ErrorUnknownEvent {
        public int lErrCode;
        public _DBrasaVelEvents_ErrorUnknownEvent(int lErrCode) {
            this.lErrCode = lErrCode;
        }
    }
}
