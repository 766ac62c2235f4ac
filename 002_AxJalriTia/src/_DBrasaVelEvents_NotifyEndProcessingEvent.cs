/*
 * Holds a single integer parameter as event data, set by the constructor in a public field.
 */
namespace AxJalriTia {
    public class _DBrasaVelEvents_NotifyEndProcessingEvent {
        public int lParam;
        public _DBrasaVelEvents_NotifyEndProcessingEvent(int lParam) {
            this.lParam = lParam;
        }
    }
}
