/*
 * Handler signature that takes a sender object and the two-integer notification event data.
 */
namespace AxJalriTia {
    
    
    public delegate void _DBrasaVelEvents_NotifyAllEventHandler(object sender, _DBrasaVelEvents_NotifyAllEvent e);
}
