/*
 * Handler signature that pairs a sender object with the unknown-error event data.
 */
namespace AxJalriTia {
    
    
    public delegate void _DBrasaVelEvents_ErrorUnknownEventHandler(object sender, _DBrasaVelEvents_ErrorUnknownEvent e);
}
