/*
 * Declares a delegate taking one int error code, hidden from COM.
 */
namespace JalriTia
{
    using System.Runtime.InteropServices;
    
    
    [System.Runtime.InteropServices.ComVisibleAttribute(false)]
    public delegate void ErrorAllHandler(int lErrCode);
}
