/*
 * Holds two integers, lMsg and lParam, as event data; the constructor stores them in argument
 * order, and both fields stay public and writable.
 */
namespace AxJalriTia {
    public class _DBrasaVelEvents_NotifyAllEvent {
        public int lMsg;
        public int lParam;
        public _DBrasaVelEvents_NotifyAllEvent(int lMsg, int lParam) {
            this.lMsg = lMsg;
            this.lParam = lParam;
        }
    }
}
