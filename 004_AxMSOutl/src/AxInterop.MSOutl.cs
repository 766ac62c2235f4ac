/*
 * Receives the Outline control's callbacks through the OutlineEvents interface and forwards each
 * one to the AxOutline it was built with. Each callback packs its arguments into an event-argument
 * object and calls the matching Raise method on that parent, passing the parent as sender. For
 * by-ref arguments, the value is read back from the event object after the handlers run, so a
 * handler's change reaches the caller.
 */
using System;
using System.Runtime.InteropServices;
using System.Windows.Forms;
using AxHost = System.Windows.Forms.AxHost;
using Microsoft.Win32;
using System.Security.Permissions;
using MSOutl;

namespace AxMSOutl
{
    /// <summary>
    /// ClassInterfaceType.None generates no class interface, so COM sees this type only through the
    /// interfaces it implements, here OutlineEvents.
    /// </summary>
    [ClassInterface(ClassInterfaceType.None)]
    public class AxOutlineEventMulticaster : OutlineEvents
    {
        /// <summary>
        /// Set once in the constructor; every forwarded event goes to this control and names it as
        /// sender.
        /// </summary>
        AxOutline parent;

        public AxOutlineEventMulticaster(AxOutline parent)
        {
            this.parent = parent;
        }

        public virtual void Click()
        {
            EventArgs e = new EventArgs();
            parent.RaiseOnClickEvent(parent, e);
        }

        public virtual void Collapse(ref short listIndex)
        {
            OutlineEvents_CollapseEvent e = new OutlineEvents_CollapseEvent(listIndex);
            parent.RaiseOnCollapse(parent, e);
            // Copying e.listIndex back into the ref parameter returns any index a handler set; for
            // example, a handler changing 3 to 5 makes the caller see 5. Without this line,
            // handler edits would be dropped.
            listIndex = e.listIndex;
        }

        public virtual void DblClick()
        {
            EventArgs e = new EventArgs();
            parent.RaiseOnDblClick(parent, e);
        }

        public virtual void PictureClick(ref short listIndex)
        {
            OutlineEvents_PictureClickEvent e = new OutlineEvents_PictureClickEvent(listIndex);
            parent.RaiseOnPictureClick(parent, e);
            listIndex = e.listIndex;
        }

        public virtual void PictureDblClick(ref short listIndex)
        {
            OutlineEvents_PictureDblClickEvent e = new OutlineEvents_PictureDblClickEvent(listIndex);
            parent.RaiseOnPictureDblClick(parent, e);
            listIndex = e.listIndex;
        }

        public virtual void Expand(ref short listIndex)
        {
            OutlineEvents_ExpandEvent e = new OutlineEvents_ExpandEvent(listIndex);
            parent.RaiseOnExpandEvent(parent, e);
            listIndex = e.listIndex;
        }

        /// <summary>
        /// keyCode and shift arrive by value, so nothing is copied back after raising.
        /// </summary>
        public virtual void KeyDown(short keyCode, short shift)
        {
            OutlineEvents_KeyDownEvent e = new OutlineEvents_KeyDownEvent(keyCode, shift);
            parent.RaiseOnKeyDownEvent(parent, e);
        }

        public virtual void KeyPress(ref short keyAscii)
        {
            OutlineEvents_KeyPressEvent e = new OutlineEvents_KeyPressEvent(keyAscii);
            parent.RaiseOnKeyPressEvent(parent, e);
            // A handler can replace the key through e.keyAscii; the new value returns to the
            // caller the same way listIndex does.
            keyAscii = e.keyAscii;
        }

        public virtual void KeyUp(short keyCode, short shift)
        {
            OutlineEvents_KeyUpEvent e = new OutlineEvents_KeyUpEvent(keyCode, shift);
            parent.RaiseOnKeyUpEvent(parent, e);
        }

        /// <summary>
        /// button, shift, x and y are all by value, so this event only reports and returns nothing
        /// to the caller.
        /// </summary>
        public virtual void MouseDown(short button, short shift, int x, int y)
        {
            OutlineEvents_MouseDownEvent e = new OutlineEvents_MouseDownEvent(button, shift, x, y);
            parent.RaiseOnMouseDownEvent(parent, e);
        }

        public virtual void MouseMove(short button, short shift, int x, int y)
        {
            OutlineEvents_MouseMoveEvent e = new OutlineEvents_MouseMoveEvent(button, shift, x, y);
            parent.RaiseOnMouseMoveEvent(parent, e);
        }

        public virtual void MouseUp(short button, short shift, int x, int y)
        {
            OutlineEvents_MouseUpEvent e = new OutlineEvents_MouseUpEvent(button, shift, x, y);
            parent.RaiseOnMouseUpEvent(parent, e);
        }
    }
}
