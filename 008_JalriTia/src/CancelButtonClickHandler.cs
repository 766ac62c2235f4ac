/*
 * Declares a parameterless void delegate type, hidden from COM callers.
 */
namespace JalriTia
{
    using System.Runtime.InteropServices;
    
    
    [System.Runtime.InteropServices.ComVisibleAttribute(false)]
    public delegate void CancelButtonClickHandler();
}
