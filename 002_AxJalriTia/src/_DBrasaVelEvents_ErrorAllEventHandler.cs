/*
 * Handler signature that takes a sender object and the event data holding one error code.
 */
namespace AxJalriTia {
    
    
    public delegate void _DBrasaVelEvents_ErrorAllEventHandler(object sender, _DBrasaVelEvents_ErrorAllEvent e);
}
