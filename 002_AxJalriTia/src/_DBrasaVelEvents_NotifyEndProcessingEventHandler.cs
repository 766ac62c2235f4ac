/*
 * Handler signature that takes a sender object and the single-parameter end-processing event data.
 */
namespace AxJalriTia {
    
    
    public delegate void _DBrasaVelEvents_NotifyEndProcessingEventHandler(object sender, _DBrasaVelEvents_NotifyEndProcessingEvent e);
}
